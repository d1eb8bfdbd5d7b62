namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeDecryptionCFB8128
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize decryption for AES in CFB mode, block size 16 bytes, key length 128 bits
    /// </summary>
    /// <param name="Context">Context with saved ExpandedKey and Vector</param>
    /// <param name="Key">Key, size is 16 bytes</param>
    /// <param name="InitVector">IV, size is 16 bytes</param>
    /// <returns>True if success</returns>
    public static bool InitializeDecryptionCFB8128(ref TAESContext128 Context, byte[] Key, byte[] InitVector)
    {
      // Decryption in this feedback mode also uses the forward cipher, so the encryption setup is
      // used here.
      InitializeEncryptionCBC128(ref Context, Key, InitVector);

      // Encrypt initial block
      Encrypt128(InitVector, Context.ExpandedKey, out Context.Vector);
      // The vector holds one encrypted block, so 16 bytes can be taken from it before it is
      // encrypted again.
      Context.BytesLeft = 16;
      return true;
    }
  }
}

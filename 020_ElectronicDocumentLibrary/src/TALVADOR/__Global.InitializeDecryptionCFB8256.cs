namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeDecryptionCFB8256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize decryption for AES in CFB mode, block size 16 bytes, key length 256 bits
    /// </summary>
    /// <param name="Context">Context with saved ExpandedKey and Vector</param>
    /// <param name="Key">Key, size is 32 bytes</param>
    /// <param name="InitVector">IV, size is 16 bytes</param>
    /// <returns>True if success</returns>
    public static bool InitializeDecryptionCFB8256(ref TAESContext256 Context, byte[] Key, byte[] InitVector)
    {
      // Decryption in this feedback mode also uses the forward cipher, so only the encryption
      // schedule is built.
      ExpandKeyForEncryption256(Key, out Context.ExpandedKey);

      // Encrypt initial block
      Encrypt256(InitVector, Context.ExpandedKey, out Context.Vector);
      // The vector holds one encrypted block, so 16 bytes can be taken from it before it is
      // encrypted again.
      Context.BytesLeft = TAESBufferSize;
      return true;
    }
  }
}

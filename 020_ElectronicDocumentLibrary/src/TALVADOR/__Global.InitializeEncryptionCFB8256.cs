namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeEncryptionCFB8256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize encryption for AES in CFB mode, block size 16 bytes, key length 256 bits
    /// </summary>
    /// <param name="Context">Context with saved ExpandedKey and Vector</param>
    /// <param name="Key">Key, size is 32 bytes</param>
    /// <param name="InitVector">IV, size is 16 bytes</param>
    /// <returns>True if success</returns>
    public static bool InitializeEncryptionCFB8256(ref TAESContext256 Context, byte[] Key, byte[] InitVector)
    {
      // The CBC setup is reused to build the encryption key schedule.
      InitializeEncryptionCBC256(ref Context, Key, InitVector);

      // Encrypt initial block
      Encrypt256(InitVector, Context.ExpandedKey, out Context.Vector);
      // The vector now holds one encrypted block, so 16 bytes can be taken from it before it is
      // encrypted again.
      Context.BytesLeft = TAESBufferSize;
      return true; 
    }
  }
}

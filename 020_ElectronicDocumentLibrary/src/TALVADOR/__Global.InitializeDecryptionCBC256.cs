using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeDecryptionCBC256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize decryption for CBC mode, key length is 256 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, if all well, this context will filled with ExpandedKey and Vector variables</param>
    /// <param name="Key">Key must be 32 bytes long</param>
    /// <param name="InitVector">IV must be 16 bytes long</param>
    public static void InitializeDecryptionCBC256(ref TAESContext256 Context, byte[] Key, byte[] InitVector)
    {
      // The context is prepared before the key and vector are written into it.
      CorrectAESContext256(ref Context);
      ExpandKeyForEncryption256(Key, out Context.ExpandedKey);
      // This call converts the encryption schedule built just above, so the order of the two calls
      // matters.
      ExpandKeyForDecryption256(ref Context.ExpandedKey);
      System.Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, 16);
      // An empty tail makes the first chunk start on a block boundary.
      Context.TailLen = 0;
    }
  }
}

using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeEncryptionCBC256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize encryption for CBC mode, key length is 256 bits, with IV
    /// </summary>
    /// <param name="Context">Context for encryption, if all well, this context will filled with ExpandedKey and Vector variables</param>
    /// <param name="Key">Key must be 32 bytes long</param>
    /// <param name="InitVector">IV must be 16 bytes long</param>
    public static void InitializeEncryptionCBC256(ref TAESContext256 Context, byte[] Key, byte[] InitVector)
    {
      // The context is prepared before the key and vector are written into it.
      CorrectAESContext256(ref Context);
      ExpandKeyForEncryption256(Key, out Context.ExpandedKey);
      // The IV becomes the first chaining vector; only its first 16 bytes are used.
      System.Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, 16);
      // An empty tail makes the first chunk start on a block boundary.
      Context.TailLen = 0;
    }
  }
}

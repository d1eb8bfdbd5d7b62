using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand InitializeDecryptionCBC192
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Initialize decryption for CBC mode, key length is 192 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, if all well, this context will filled with ExpandedKey and Vector variables</param>
    /// <param name="Key">Key must be 24 bytes long</param>
    /// <param name="InitVector">IV must be 16 bytes long</param>
    public static void InitializeDecryptionCBC192(ref TAESContext192 Context, byte[] Key, byte[] InitVector)
    {
      // The context is prepared before the key and vector are written into it.
      CorrectAESContext192(ref Context);
      ExpandKeyForEncryption192(Key, out Context.ExpandedKey);
      // Decryption runs on the encryption schedule turned into its decryption form, so this call
      // must follow ExpandKeyForEncryption192.
      ExpandKeyForDecryption192(ref Context.ExpandedKey);
      System.Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, 16);
      // An empty tail makes the first chunk start on a block boundary.
      Context.TailLen = 0;
    }
  } 
}

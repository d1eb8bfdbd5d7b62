using System;


namespace TALVADOR
{
  /// <summary>
  /// Expand DecryptCFB8128
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Decrypt AES in CFB mode, block size 16 bytes, key length 128 bits
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized by InitializeDecryptionCFB8128 function before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="OutBuf">Output buffer</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success, on exit OutSize will contain decrypted size</returns>
    public static bool DecryptCFB8128(ref TAESContext128 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      uint SS = (Chunk == null) ? (uint)0 : (uint)Chunk.Length;
      // Output is the same size as the input; when OutBuf is too small the call fails and reports
      // 0.
      if (OutSize < SS)
      {
        OutSize = 0;
        return false;
      }

      bool Result = true;

      for (uint I = 0; I < SS; I++)
      {
        // The first byte of the vector is XORed with the input byte.
        OutBuf[I] = (byte)(Chunk[I] ^ Context.Vector[0]);
        for (int J = 0; J <= 14; J++)
          Context.Vector[J] = Context.Vector[J + 1];

        // The ciphertext byte, not the output byte, is shifted into the vector; this is what keeps
        // decryption in step with encryption.
        Context.Vector[15] = Chunk[I];

        Context.BytesLeft--;
        // After 16 bytes have been shifted through, the vector is encrypted again for the next 16
        // bytes.
        if (Context.BytesLeft == 0)
        {
          // Encrypt vector and reset bytes left
          Encrypt128(Context.Vector, Context.ExpandedKey, out DataBlock);
          System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);
          Context.BytesLeft = TAESBufferSize;
        }
      }

      // Get size of decrypted buffer
      OutSize = SS;
      return Result;
    }
  }
}

using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand DecryptCBC128
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Decrypt AES in CBC mode, block size 16 bytes, key length 128 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="InSize">Number of bytes of Chunk to process</param>
    /// <param name="OutBuf">Output data</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success</returns>
    /// <remarks>At end OutSize will contain required buffer size</remarks>
    public static bool DecryptCBC128(ref TAESContext128 Context, byte[] Chunk, uint InSize, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      byte[] DecryptedData = new byte[TAESBufferSize];
      uint SS = InSize;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Output size counts only whole blocks: with 5 bytes in the tail and 40 new bytes,
      // (5+40)/16*16 = 32, and the last 13 bytes wait in the tail.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // When the buffer is too small, nothing is consumed and the context is unchanged, so the
      // caller can grow OutBuf to OutSize and repeat the same call.
      if (T > OutSize)
      {
        OutSize = T;
        return false;
      }

      int DataOffset = 0; // Offset in Chunk array
      int BufferOffset = 0; // Offset in OutBuf array

      // Is already data in tail?
      if (Context.TailLen > 0)
      {
        // Left is the number of bytes still needed to fill the partial block in the tail.
        uint Left = (uint)TAESBufferSize - Context.TailLen;
        
        if (Left > SS)
        {
          // Not enough data, append it to tail and return
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)SS);
          Context.TailLen += SS;
          SS = 0;
        }
        else
        {
          // Copy Left bytes
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)Left);
          DataOffset += (int)Left;
          SS -= Left;

          // Process block
          System.Buffer.BlockCopy(Context.Tail, 0, DataBlock, 0, TAESBufferSize);

          // The ciphertext was copied to DataBlock first because in CBC it becomes the next
          // vector, and the decrypted output must not overwrite it.
          Decrypt128(Context.Tail, Context.ExpandedKey, out DecryptedData);
          for (int I = 0; I <= 15; I++)
            OutBuf[BufferOffset + I] = (byte)(DecryptedData[I] ^ Context.Vector[I]);

          BufferOffset += TAESBufferSize;

          // Move block to vector
          System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);
          // The tail was consumed as a full block, so the bytes that remain are handled from Chunk
          // alone.
          Context.TailLen = 0;
        }
      }

      // Process remaining data
      while (SS >= TAESBufferSize)
      {
        // Get next data
        SBUtils.__Global.Move(Chunk, DataOffset, DataBlock, 0, TAESBufferSize);

        // Process it
        Decrypt128(DataBlock, Context.ExpandedKey, out DecryptedData);
        for (int I = 0; I <= 15; I++)
          OutBuf[I + BufferOffset] = (byte)(DecryptedData[I] ^ Context.Vector[I]);

        // Move to next block
        BufferOffset += TAESBufferSize;

        // Move block to vector
        System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);

        // Go next block
        DataOffset += TAESBufferSize;
        SS -= (uint)TAESBufferSize;
      }

      // Store remaining data
      if (SS > 0)
      {
        // Fewer than 16 bytes remain here, so they always fit in the tail for the next call.
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        Context.TailLen = SS;
      }

      // Get size of decrypted buffer
      OutSize = T;
      return true;
    }
  }
}

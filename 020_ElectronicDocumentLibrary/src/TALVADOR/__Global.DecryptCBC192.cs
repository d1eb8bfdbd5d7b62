using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand DecryptCBC192 and DecryptCBC192alt
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Decrypt AES in CBC mode, block size 16 bytes, key length 192 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized by InitializeDecryptionCBC192 function before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="OutBuf">Output data</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success</returns>
    /// <remarks>OutSize will contain required buffer size</remarks>
    public static bool DecryptCBC192(ref TAESContext192 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      byte[] DecryptedData = new byte[TAESBufferSize];
      uint SS = (Chunk == null)?(uint)0:(uint)Chunk.Length;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Output size counts only whole blocks: with 10 bytes in the tail and 20 new bytes,
      // (10+20)/16*16 = 16.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // On failure no state changes, so the call can be repeated with a larger buffer.
      if (T > OutSize)
      {
        OutSize = T;
        return false;
      }

      int DataOffset = 0; // Offset in Chunk array
      int BufferOffset = 0; // Offset in OutBuf array

      // Do we have compatible buffer?
      if (OutBuf == null || T != OutBuf.Length)
        OutBuf = new byte[T];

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

          // The ciphertext copy in DataBlock becomes the next vector, as CBC chains on the
          // ciphertext and not on the plaintext.
          Decrypt192(Context.Tail, Context.ExpandedKey, out DecryptedData);
          for (int I = 0; I <= 15; I++)
            OutBuf[BufferOffset + I] = (byte)(DecryptedData[I] ^ Context.Vector[I]);

          BufferOffset += TAESBufferSize;

          // Move block to vector
          System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);
          // The tail has been turned into a full block; any later leftover is stored again from
          // offset 0.
          Context.TailLen = 0;
        }
      }

      // Process remaining data
      while (SS >= TAESBufferSize)
      {
        // Get next data
        SBUtils.__Global.Move(Chunk, DataOffset, DataBlock, 0, TAESBufferSize);

        // Process it
        Decrypt192(DataBlock, Context.ExpandedKey, out DecryptedData);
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
        // Fewer than 16 bytes remain, so they always fit in the tail.
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        Context.TailLen = SS;
      }

      // Get size of decrypted buffer
      OutSize = T;
      return true;
    }

    /// <summary>
    /// Decrypt AES in CBC mode, block size 16 bytes, key length 192 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized by InitializeDecryptionCBC192 function before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="InSize">Number of bytes of Chunk to process</param>
    /// <param name="OutBuf">Output buffer</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success</returns>
    /// <remarks>At end OutSize will contain required buffer size</remarks>
    public static bool DecryptCBC192(ref TAESContext192 Context, byte[] Chunk, uint InSize, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      byte[] DecryptedData = new byte[TAESBufferSize];
      uint SS = InSize;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Only whole blocks are written: with 3 tail bytes and 29 new bytes, (3+29)/16*16 = 32.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // No state changes before this check, so a repeated call with a larger buffer sees the same
      // tail.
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
        // Bytes needed to complete the block already held in the tail.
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

          // The ciphertext is kept in DataBlock because it becomes the next vector.
          Decrypt192(Context.Tail, Context.ExpandedKey, out DecryptedData);
          for (int I = 0; I <= 15; I++)
            OutBuf[BufferOffset + I] = (byte)(DecryptedData[I] ^ Context.Vector[I]);

          BufferOffset += TAESBufferSize;

          // Move block to vector
          System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);
          Context.TailLen = 0;
        }
      }

      // Process remaining data
      while (SS >= TAESBufferSize)
      {
        // Get next data
        SBUtils.__Global.Move(Chunk, DataOffset, DataBlock, 0, TAESBufferSize);

        // Process it
        Decrypt192(DataBlock, Context.ExpandedKey, out DecryptedData);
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
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        // The leftover is under 16 bytes and is decrypted when a later call completes the block.
        Context.TailLen = SS;
      }

      // Get size of decrypted buffer
      OutSize = T;
      return true;
    }
  }
}

using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand DecryptCBC256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Decryption AES() in CBC mode, block size 16 bytes, key length 256 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized by InitializeDecryptionCBC256 function before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="OutBuf">Output data</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success, on exit OutSize will contain required buffer size</returns>
    public static bool DecryptCBC256(ref TAESContext256 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      byte[] DecryptedData = new byte[TAESBufferSize];
      uint SS = (Chunk == null)?(uint)0:(uint)Chunk.Length;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Only whole blocks are written: with 15 tail bytes and 1 new byte, (15+1)/16*16 = 16.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // Nothing is consumed on failure, so the same call can be repeated with a larger buffer.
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
        // Bytes needed to complete the partial block held in the tail.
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

          // The ciphertext copy in DataBlock becomes the next vector once the output has been
          // written.
          Decrypt256(Context.Tail, Context.ExpandedKey, out DecryptedData);
          for (int I = 0; I <= 15; I++)
            OutBuf[BufferOffset + I] = (byte)(DecryptedData[I] ^ Context.Vector[I]);

          BufferOffset += TAESBufferSize;

          // Move block to vector
          System.Buffer.BlockCopy(DataBlock, 0, Context.Vector, 0, TAESBufferSize);
          // The tail has been consumed as a full block.
          Context.TailLen = 0;
        }
      }

      // Process remaining data
      while (SS >= TAESBufferSize)
      {
        // Get next data
        SBUtils.__Global.Move(Chunk, DataOffset, DataBlock, 0, TAESBufferSize);


        // Process it

        Decrypt256(DataBlock, Context.ExpandedKey, out DecryptedData);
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
        // The leftover is under 16 bytes and stays in the tail until a later call.
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        Context.TailLen = SS;
      }

      // Get size of decrypted buffer
      OutSize = T;
      return true;
    }

    /// <summary>
    /// Decrypt AES in CBC mode, block size 16 bytes, key length 256 bits, with IV
    /// </summary>
    /// <param name="Context">Context for decryption, must be initialized by InitializeDecryptionCBC256 function before operation can start</param>
    /// <param name="Chunk">Input data</param>
    /// <param name="InSize">Input size of Chunk</param>
    /// <param name="OutBuf">Output data</param>
    /// <param name="OutSize">Size of OutBuf buffer</param>
    /// <returns>True if success</returns>
    /// <remarks>At end OutSize will contain required buffer size</remarks>
    public static bool DecryptCBC256(ref TAESContext256 Context, byte[] Chunk, int InSize, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] DataBlock = new byte[TAESBufferSize];
      byte[] DecryptedData = new byte[TAESBufferSize];
      uint SS = (uint)InSize;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Only whole blocks are written: with 8 tail bytes and 24 new bytes, (8+24)/16*16 = 32.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // On failure the context is unchanged, so the call can be retried with a larger buffer.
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
        // Bytes needed to complete the partial block held in the tail.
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

          // The ciphertext is kept in DataBlock so it can become the next vector.
          Decrypt256(Context.Tail, Context.ExpandedKey, out DecryptedData);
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
        Decrypt256(DataBlock, Context.ExpandedKey, out DecryptedData);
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
        // The leftover is under 16 bytes and is decrypted when later data completes the block.
        Context.TailLen = SS;
      }

      // Get size of decrypted buffer
      OutSize = T;
      return true;
    }
  }
}

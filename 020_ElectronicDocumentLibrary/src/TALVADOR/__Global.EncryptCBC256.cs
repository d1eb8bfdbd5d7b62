using System;

namespace TALVADOR
{
  /// <summary>
  /// Expand EncryptCBC256
  /// </summary>
  public partial class __Global
  {
    /// <summary>
    /// Encrypt AES in CBC mode, block size 16 bytes, key length 256 bits
    /// </summary>
    /// <param name="Context">Context with initialized IV</param>
    /// <param name="Chunk">Input data, any length</param>
    /// <param name="OutBuf">Output buffer</param>
    /// <param name="OutSize">Size of OutBuf</param>
    /// <returns>True if operation success, OutSize contains required size of output buffer</returns>
    public static bool EncryptCBC256(ref TAESContext256 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] ExpandedData = new byte[TAESBufferSize];
      byte[] EncryptedData = new byte[TAESBufferSize];
      uint SS = (Chunk == null)?(uint)0:(uint)Chunk.Length;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Only whole blocks are encrypted: with 1 tail byte and 47 new bytes, (1+47)/16*16 = 48.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // Nothing is consumed on failure, so the call can be repeated with a larger buffer.
      if (T > OutSize)
      {
        OutSize = T;
        return false;
      }

      int DataOffset = 0;  // Start offset in Chunk array
      int BufferOffset = 0;  // Start offset in OutBuf array

      // Do we have compatible buffer?
      if (OutBuf == null || T != OutBuf.Length)
        OutBuf = new byte[T];

      // Is already data in tail?
      if (Context.TailLen > 0)
      {
        // Bytes needed to complete the block already held in the tail.
        uint Left = (uint)TAESBufferSize - Context.TailLen;

        if (Left > SS)
        {
          // Move all data to tail
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)SS);

          // Adjust bytes left
          Context.TailLen += SS;

          // Zero left
          SS = 0;
        }
        else
        {
          // Copy Left bytes
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)Left);

          // Adjust bytes left
          SS -= Left;

          // Encode it
          for (int I = 0; I <= 15; I++)
            ExpandedData[I] = (byte)(Context.Tail[I] ^ Context.Vector[I]);
          // The plaintext is XORed with the previous ciphertext before it is encrypted.
          Encrypt256(ExpandedData, Context.ExpandedKey, out EncryptedData);

          // Move result block to vector
          System.Buffer.BlockCopy(EncryptedData, 0, Context.Vector, 0, TAESBufferSize);

          // Move encoded block to buffer
          SBUtils.__Global.Move(EncryptedData, 0, OutBuf, BufferOffset, TAESBufferSize);
          BufferOffset += TAESBufferSize;

          // Move position in array
          DataOffset += (int)Left;

          // Zero counter
          Context.TailLen = 0;
        }
      }

      // Each block chains on the ciphertext just written, so blocks must be handled in order.
      while (SS >= TAESBufferSize)
      {
        for (int I = 0; I <= 15; I++)
          ExpandedData[I] = (byte)(Chunk[I + DataOffset] ^ Context.Vector[I]);

        // Go to next block
        DataOffset += TAESBufferSize;

        Encrypt256(ExpandedData, Context.ExpandedKey, out EncryptedData);

        // Move result block to vector
        System.Buffer.BlockCopy(EncryptedData, 0, Context.Vector, 0, TAESBufferSize);

        // Move encoded block to buffer
        SBUtils.__Global.Move(EncryptedData, 0, OutBuf, BufferOffset, TAESBufferSize);
        BufferOffset += TAESBufferSize;

        SS -= (uint)TAESBufferSize;
      }

      // Move tail
      if (SS > 0)
      {
        // The leftover is under 16 bytes and waits in the tail.
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        Context.TailLen = SS;
      }

      OutSize = T;
      return true;
    }

    /// <summary>
    /// Encrypt AES in CBC mode, block size 16 bytes, key length 256 bits
    /// </summary>
    /// <param name="Context">Context with initialized IV</param>
    /// <param name="Chunk">Input data, any length</param>
    /// <param name="InSize">Number of bytes of Chunk to process</param>
    /// <param name="OutBuf">Output buffer</param>
    /// <param name="OutSize">Size of OutBuf</param>
    /// <returns>True if operation success, OutSize contains required size of output buffer</returns>
    public static bool EncryptCBC256(ref TAESContext256 Context, byte[] Chunk, uint InSize, ref byte[] OutBuf, ref uint OutSize)
    {
      byte[] ExpandedData = new byte[TAESBufferSize];
      byte[] EncryptedData = new byte[TAESBufferSize];
      uint SS = InSize;

      if (SS == 0)
      {
        OutSize = 0;
        return true;
      }

      // Only whole blocks are encrypted: with 0 tail bytes and 17 new bytes, 17/16*16 = 16.
      uint T = ((Context.TailLen + SS) / TAESBufferSize) * TAESBufferSize;
      // The context is unchanged on failure, so the call can be retried with a larger buffer.
      if (T > OutSize)
      {
        OutSize = T;
        return false;
      }

      int DataOffset = 0;  // Start offset in Chunk array
      int BufferOffset = 0;  // Start offset in OutBuf array

      // Is already data in tail?
      if (Context.TailLen > 0)
      {
        // Bytes needed to complete the block already held in the tail.
        uint Left = (uint)TAESBufferSize - Context.TailLen;

        if (Left > SS)
        {
          // Move all data to tail
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)SS);

          // Adjust bytes left
          Context.TailLen += SS;

          // Zero left
          SS = 0;
        }
        else
        {
          // Copy Left bytes
          SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, (int)Context.TailLen, (int)Left);

          // Adjust bytes left
          SS -= Left;

          // Encode it
          for (int I = 0; I <= 15; I++)
            ExpandedData[I] = (byte)(Context.Tail[I] ^ Context.Vector[I]);
          // The plaintext is XORed with the previous ciphertext before it is encrypted.
          Encrypt256(ExpandedData, Context.ExpandedKey, out EncryptedData);

          // Move result block to vector
          System.Buffer.BlockCopy(EncryptedData, 0, Context.Vector, 0, TAESBufferSize);

          // Move encoded block to buffer
          SBUtils.__Global.Move(EncryptedData, 0, OutBuf, BufferOffset, TAESBufferSize);
          BufferOffset += TAESBufferSize;

          // Move position in array
          DataOffset += (int)Left;

          // Zero counter
          Context.TailLen = 0;
        }
      }

      // Each block chains on the ciphertext just written, so blocks must be handled in order.
      while (SS >= TAESBufferSize)
      {
        for (int I = 0; I <= 15; I++)
          ExpandedData[I] = (byte)(Chunk[I + DataOffset] ^ Context.Vector[I]);

        // Go to next block
        DataOffset += TAESBufferSize;

        Encrypt256(ExpandedData, Context.ExpandedKey, out EncryptedData);

        // Move result block to vector
        System.Buffer.BlockCopy(EncryptedData, 0, Context.Vector, 0, TAESBufferSize);

        // Move encoded block to buffer
        SBUtils.__Global.Move(EncryptedData, 0, OutBuf, BufferOffset, TAESBufferSize);
        BufferOffset += TAESBufferSize;

        SS -= (uint)TAESBufferSize;
      }

      // Move tail
      if (SS > 0)
      {
        // The leftover is under 16 bytes and waits in the tail.
        SBUtils.__Global.Move(Chunk, DataOffset, Context.Tail, 0, (int)SS);
        Context.TailLen = SS;
      }

      OutSize = T;
      return true;
    }
  }
}

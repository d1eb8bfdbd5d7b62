/*
 * Runs an AES-based cipher feedback mode one byte at a time for 128-, 192- and 256-bit key
 * contexts. Each encrypt or decrypt call XORs input bytes with the front byte of the context's
 * Vector and shifts the ciphertext byte into the back. Whenever BytesLeft counts down to zero, it
 * re-encrypts the Vector with the block cipher, so Vector and BytesLeft carry state between
 * successive calls on the same context. The finalize methods have nothing buffered to flush. The
 * CorrectAESContext methods resize a context's ExpandedKey, Vector and Tail arrays to the lengths
 * the cipher code expects.
 */
using System;

namespace TALVADOR
{
    public partial class __Global
    {
        /// <summary>
        /// OutSize works both ways: on entry it is the capacity the caller claims for OutBuf, and
        /// on return it is the number of bytes written, which is the chunk length. If that capacity
        /// is too small, the method returns false with OutSize set to 0 and Context untouched. A
        /// null Chunk counts as length 0 and succeeds with nothing written. The check uses OutSize,
        /// not OutBuf.Length, so OutBuf must really hold that many bytes.
        /// </summary>
        public static bool DecryptCFB8192(ref TAESContext192 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            bool Result;

            byte[] EncryptedVector = new byte[TAESBufferSize];
            byte[] Array1 = Chunk;
            uint SelfSize;
            SelfSize = (uint)((Array1 == null) ? 0 : Array1.Length);
            if (OutSize < SelfSize)
            {
                Result = false;
                OutSize = 0;
                return Result;
            }
            Result = true;
            for (uint chunkPtr = 0; chunkPtr < (uint)SelfSize; chunkPtr += 1)
            {
                // The plaintext byte is the ciphertext byte XOR Vector[0]; for example, 0x5A ^
                // 0x0F gives 0x55.
                OutBuf[chunkPtr] = (byte)((int)Chunk[chunkPtr] ^ (int)Context.Vector[0]);
                // Shifts Vector left by one byte and drops Vector[0]. The indices 0 to 15 are
                // hard-coded, so this shift is written for a 16-byte Vector.
                int loopTo = 14;
                for (int counter = 0; counter <= loopTo; counter++)
                    Context.Vector[counter] = Context.Vector[counter + 1];
                // Decryption feeds back the incoming ciphertext byte, the same byte the encrypt
                // methods take from their output, which keeps both sides' Vectors in step.
                Context.Vector[15] = Chunk[chunkPtr];
                Context.BytesLeft -= 1;
                // Over one full count, the XOR bytes are the encrypted block's bytes in order,
                // because each shift brings the next one to index 0. Afterwards Vector holds
                // exactly the last 16 ciphertext bytes, and these are encrypted to make the next
                // keystream block.
                if (Context.BytesLeft == 0)
                {
                    // Decryption also calls the forward cipher, because the block output is used
                    // only as keystream.
                    TALVADOR.__Global.Encrypt192(Context.Vector, Context.ExpandedKey, out EncryptedVector);
                    // Copies into the existing Vector array instead of replacing it, and BytesLeft
                    // restarts at the block size for the next round of byte-wise use.
                    Buffer.BlockCopy(EncryptedVector, 0, Context.Vector, 0, TAESBufferSize);
                    Context.BytesLeft = TAESBufferSize;
                }
            }
            OutSize = (uint)SelfSize;
            return Result;

        }
        
        /// <summary>
        /// Same steps and OutSize contract as DecryptCFB8192, but with the 256-bit context and
        /// Encrypt256 for the keystream refresh.
        /// </summary>
        public static bool DecryptCFB8256(ref TAESContext256 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            bool Result;
            byte[] EncryptedVector = new byte[TAESBufferSize];
            byte[] Array1 = Chunk;
            int SelfSize;
            SelfSize = (int)((Array1 == null) ? 0 : Array1.Length);
            if (OutSize < (uint)SelfSize)
            {
                Result = false;
                OutSize = 0;
                return Result;
            }
            Result = true;
            for (uint chunkPtr = 0; chunkPtr < (uint)SelfSize; chunkPtr += 1)
            {
                // Vector[0] is the keystream byte for this position, taken before the shift below
                // removes it.
                OutBuf[chunkPtr] = (byte)((int)Chunk[chunkPtr] ^ (int)Context.Vector[0]);
                int loopTo = 14;
                for (int counter = 0; counter <= loopTo; counter++)
                    Context.Vector[counter] = Context.Vector[counter + 1];
                Context.Vector[15] = Chunk[chunkPtr];
                Context.BytesLeft -= 1;
                if (Context.BytesLeft == 0)
                {
                    TALVADOR.__Global.Encrypt256(Context.Vector, Context.ExpandedKey, out EncryptedVector);
                    Buffer.BlockCopy(EncryptedVector, 0, Context.Vector, 0, TAESBufferSize);
                    Context.BytesLeft = TAESBufferSize;
                }
            }
            OutSize = (uint)SelfSize;
            return Result;
        }

        /// <summary>
        /// Mirrors the decrypt methods: each output byte is made the same way, but the byte fed
        /// back into Vector is the ciphertext just written to OutBuf. A capacity failure again
        /// returns false with OutSize 0.
        /// </summary>
        public static bool EncryptCFB8128(ref TAESContext128 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            bool Result;
            byte[] EncryptedVector = new byte[TAESBufferSize];
            byte[] Array1 = Chunk;
            int SelfSize;
            SelfSize = (int)((Array1 == null) ? 0 : Array1.Length);
            if (OutSize < (uint)SelfSize)
            {
                Result = false;
                OutSize = 0;
                return Result;
            }
            Result = true;

            for (uint chunkPtr = 0; chunkPtr < (uint)SelfSize; chunkPtr += 1)
            {
                // The ciphertext byte is the plaintext byte XOR the current front keystream byte.
                OutBuf[chunkPtr] = (byte)((int)Chunk[chunkPtr] ^ (int)Context.Vector[0]);
                int loopTo = 14;
                for (int counter = 0; counter <= loopTo; counter++)
                    Context.Vector[counter] = Context.Vector[counter + 1];
                // This must come after the OutBuf write above, because it reads the ciphertext
                // byte just produced there.
                Context.Vector[15] = OutBuf[chunkPtr];
                Context.BytesLeft -= 1;
                if (Context.BytesLeft == 0)
                {
                    // After 16 fed-back ciphertext bytes, the whole Vector is encrypted to give
                    // the next block of keystream.
                    TALVADOR.__Global.Encrypt128(Context.Vector, Context.ExpandedKey, out EncryptedVector);
                    Buffer.BlockCopy(EncryptedVector, 0, Context.Vector, 0, TAESBufferSize);
                    Context.BytesLeft = TAESBufferSize;
                }
            }
            OutSize = (uint)SelfSize;
            return Result;

        }
        
        /// <summary>
        /// Same encryption steps as EncryptCFB8128, using the 192-bit context and Encrypt192.
        /// </summary>
        public static bool EncryptCFB8192(ref TAESContext192 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            bool Result;
            byte[] EncryptedVector = new byte[TAESBufferSize];
            byte[] Array1 = Chunk;
            uint SelfSize;
            SelfSize = (uint)((Array1 == null) ? 0 : Array1.Length);
            if (OutSize < SelfSize)
            {
                Result = false;
                OutSize = 0;
                return Result;
            }
            Result = true;
            for (uint chunkPtr = 0; chunkPtr < (uint)SelfSize; chunkPtr += 1)
            {
                OutBuf[chunkPtr] = (byte)((int)Chunk[chunkPtr] ^ (int)Context.Vector[0]);
                int loopTo = 14;
                for (int counter = 0; counter <= loopTo; counter++)
                    Context.Vector[counter] = Context.Vector[counter + 1];
                // Feeds back the output ciphertext, as in EncryptCFB8128.
                Context.Vector[15] = OutBuf[chunkPtr];
                Context.BytesLeft -= 1;
                if (Context.BytesLeft == 0)
                {
                    TALVADOR.__Global.Encrypt192(Context.Vector, Context.ExpandedKey, out EncryptedVector);
                    Buffer.BlockCopy(EncryptedVector, 0, Context.Vector, 0, TAESBufferSize);
                    Context.BytesLeft = TAESBufferSize;
                }
            }
            OutSize = (uint)SelfSize;
            return Result;
        }
        
        /// <summary>
        /// Same encryption steps as EncryptCFB8128, using the 256-bit context and Encrypt256.
        /// </summary>
        public static bool EncryptCFB8256(ref TAESContext256 Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            bool Result;
            byte[] EncryptedVector = new byte[TAESBufferSize];
            byte[] Array1 = Chunk;
            uint SelfSize;
            SelfSize = (uint)((Array1 == null) ? 0 : Array1.Length);
            if (OutSize < SelfSize)
            {
                Result = false;
                OutSize = 0;
                return Result;
            }
            Result = true;
            for (uint chunkPtr = 0; chunkPtr < (uint)SelfSize; chunkPtr += 1)
            {
                OutBuf[chunkPtr] = (byte)((int)Chunk[chunkPtr] ^ (int)Context.Vector[0]);
                int loopTo = 14;
                for (int counter = 0; counter <= loopTo; counter++)
                    Context.Vector[counter] = Context.Vector[counter + 1];
                // Feeds back the output ciphertext so the next keystream block depends on it.
                Context.Vector[15] = OutBuf[chunkPtr];
                Context.BytesLeft -= 1;
                if (Context.BytesLeft == 0)
                {
                    TALVADOR.__Global.Encrypt256(Context.Vector, Context.ExpandedKey, out EncryptedVector);
                    Buffer.BlockCopy(EncryptedVector, 0, Context.Vector, 0, TAESBufferSize);
                    Context.BytesLeft = TAESBufferSize;
                }
            }
            OutSize = (uint)SelfSize;
            return Result;
           
        }
        
        /// <summary>
        /// Every byte is written out as soon as it is processed, so no data is pending; this only
        /// reports success and leaves Context as it is.
        /// </summary>
        public static bool FinalizeCFB8128(ref TAESContext128 Context)
        {
            bool Result;
            Result = true;
            return Result;
        }
        
        /// <summary>
        /// Nothing is pending here either, so it returns true without touching Context.
        /// </summary>
        public static bool FinalizeCFB8192(ref TAESContext192 Context)
        {
            bool Result;
            Result = true;
            return Result;
        }
        
        /// <summary>
        /// Returns true without touching Context, like the other finalize methods.
        /// </summary>
        public static bool FinalizeCFB8256(ref TAESContext256 Context)
        {
            bool Result;
            Result = true;
            return Result;
        }

        /// <summary>
        /// Gives the context's arrays the lengths the cipher code indexes. A null or wrong-length
        /// array is replaced by a new zero-filled one, which discards its contents, while a
        /// correctly sized array keeps its data.
        /// </summary>
        internal static void CorrectAESContext128(ref TALVADOR.TAESContext128 Context)
        {
            var exp = Context.ExpandedKey;
            // The expected ExpandedKey length is 44 words, written as 11 groups of 4.
            if (((exp != null) ? exp.Length : 0) != 11 * 4)
            {
                Context.ExpandedKey = new uint[11 * 4];
            }

            byte[] vec = Context.Vector;
            // Vector must match TAESBufferSize because the CFB methods shift it and copy whole
            // blocks into it.
            if (((vec == null) ? 0 : vec.Length) != TAESBufferSize)
            {
                Context.Vector = (byte[])new byte[TAESBufferSize];
            }

            byte[] tail = Context.Tail;
            if (((tail == null) ? 0 : tail.Length) != TAESBufferSize)
            {
                Context.Tail = (byte[])new byte[TAESBufferSize];
            }
        }
        
        /// <summary>
        /// Same repair as CorrectAESContext128, except that ExpandedKey must be 54 words.
        /// </summary>
        internal static void CorrectAESContext192(ref TALVADOR.TAESContext192 Context)
        {
            var exp = Context.ExpandedKey;
            if (((exp != null) ? exp.Length : 0) != 54)
            {
                Context.ExpandedKey = new uint[54];
            }

            byte[] vec = Context.Vector;
            if (((vec == null) ? 0 : vec.Length) != TAESBufferSize)
            {
                Context.Vector = (byte[])new byte[TAESBufferSize];
            }

            byte[] tail = Context.Tail;
            if (((tail == null) ? 0 : tail.Length) != TAESBufferSize)
            {
                Context.Tail = (byte[])new byte[TAESBufferSize];
            }
        }
        
        /// <summary>
        /// Same repair as CorrectAESContext128, except that ExpandedKey must be 64 words.
        /// </summary>
        internal static void CorrectAESContext256(ref TALVADOR.TAESContext256 Context)
        {
            var exp = Context.ExpandedKey;
            if (((exp != null) ? exp.Length : 0) != 64)
            {
                Context.ExpandedKey = new uint[64];
            }

            byte[] vec = Context.Vector;
            if (((vec == null) ? 0 : vec.Length) != TAESBufferSize)
            {
                Context.Vector = (byte[])new byte[TAESBufferSize];
            }

            byte[] tail = Context.Tail;
            if (((tail == null) ? 0 : tail.Length) != TAESBufferSize)
            {
                Context.Tail = (byte[])new byte[TAESBufferSize];
            }
        }
    }
}

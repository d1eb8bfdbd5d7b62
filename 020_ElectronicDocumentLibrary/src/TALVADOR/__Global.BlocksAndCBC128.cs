/*
 * Decrypts single 16-byte blocks with a table-driven 14-round inverse cipher, wraps the per-size
 * block routines in out-array helpers, and runs cipher block chaining over byte streams of any
 * chunk size for the 128-bit context. The CBC path keeps all its state in a TAESContext128: the
 * expanded key, the chaining vector (the initial vector, then the last ciphertext block), and a
 * tail buffer of bytes that have not yet filled a block. An Initialize call must come first to set
 * the key, the vector and TailLen. Each later EncryptCBC128 or DecryptCBC128 call consumes its
 * chunk, emits only whole blocks and carries the remainder to the next call. A call whose OutSize
 * is too small reports the needed size and changes nothing, so the caller can grow the buffer and
 * retry.
 */
using System;
using System.Security.Cryptography; 
namespace TALVADOR
{
    public partial class __Global
    {
        /// <summary>
        /// Decrypts the 16 bytes at InBuf[InIndex..] into OutBuf[OutIndex..] with a 60-word key
        /// schedule used from the top down. Words 56-59 whiten the input, 13 rounds combine the
        /// four FInv tables with four key words each (52-55 down to 4-7), and a last round built
        /// from LFInv alone uses words 0-3. Every input byte is read into XY before any output byte
        /// is written, so InBuf and OutBuf may be the same array at the same offset.
        /// </summary>
        public static void Decrypt256(byte[] InBuf, int InIndex, UInt32[] Key, ref byte[] OutBuf, int OutIndex)
        {
            // Two four-word states: rounds alternate between XY and BlockBuf, so each round's
            // input stays intact while its output is built.
            UInt32[] XY = new UInt32[4];
            UInt32[] BlockBuf = new UInt32[4];

            // Load the block as four little-endian words (byte 0 in the low bits) and apply the
            // highest round key first, since decryption walks the schedule backwards.
            XY[0] = ((UInt32)InBuf[3 + InIndex] << 24 | (UInt32)InBuf[2 + InIndex] << 16 | (UInt32)InBuf[1 + InIndex] << 8 | InBuf[0 + InIndex]) ^ Key[56];
            XY[1] = ((UInt32)InBuf[7 + InIndex] << 24 | (UInt32)InBuf[6 + InIndex] << 16 | (UInt32)InBuf[5 + InIndex] << 8 | InBuf[4 + InIndex]) ^ Key[57];
            XY[2] = ((UInt32)InBuf[11 + InIndex] << 24 | (UInt32)InBuf[10 + InIndex] << 16 | (UInt32)InBuf[9 + InIndex] << 8 | InBuf[8 + InIndex]) ^ Key[58];
            XY[3] = ((UInt32)InBuf[15 + InIndex] << 24 | (UInt32)InBuf[14 + InIndex] << 16 | (UInt32)InBuf[13 + InIndex] << 8 | InBuf[12 + InIndex]) ^ Key[59];

            // Each output word takes its low byte from the same column and its higher bytes from
            // the columns 3, 2 and 1 places over; for example, BlockBuf[0] uses XY[0], XY[3],
            // XY[2] and XY[1]. The top byte needs no cast because >> 24 already leaves a value
            // below 256.
            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[52];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[53];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[54];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[55];

            // The next round reads only BlockBuf and writes XY, so no word is overwritten while it
            // is still needed in the same round.
            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[48];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[49];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[50];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[51];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[44];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[45];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[46];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[47];

            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[40];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[41];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[42];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[43];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[36];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[37];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[38];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[39];

            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[32];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[33];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[34];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[35];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[28];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[29];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[30];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[31];

            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[24];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[25];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[26];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[27];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[20];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[21];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[22];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[23];

            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[16];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[17];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[18];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[19];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[12];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[13];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[14];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[15];

            XY[0] = FInv0[(System.Byte)(BlockBuf[0])] ^ FInv1[(System.Byte)(BlockBuf[3] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[2] >> 16)] ^ FInv3[BlockBuf[1] >> 24] ^ Key[8];
            XY[1] = FInv0[(System.Byte)(BlockBuf[1])] ^ FInv1[(System.Byte)(BlockBuf[0] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[3] >> 16)] ^ FInv3[BlockBuf[2] >> 24] ^ Key[9];
            XY[2] = FInv0[(System.Byte)(BlockBuf[2])] ^ FInv1[(System.Byte)(BlockBuf[1] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[0] >> 16)] ^ FInv3[BlockBuf[3] >> 24] ^ Key[10];
            XY[3] = FInv0[(System.Byte)(BlockBuf[3])] ^ FInv1[(System.Byte)(BlockBuf[2] >> 8)] ^ FInv2[(System.Byte)(BlockBuf[1] >> 16)] ^ FInv3[BlockBuf[0] >> 24] ^ Key[11];

            BlockBuf[0] = FInv0[(System.Byte)(XY[0])] ^ FInv1[(System.Byte)(XY[3] >> 8)] ^ FInv2[(System.Byte)(XY[2] >> 16)] ^ FInv3[XY[1] >> 24] ^ Key[4];
            BlockBuf[1] = FInv0[(System.Byte)(XY[1])] ^ FInv1[(System.Byte)(XY[0] >> 8)] ^ FInv2[(System.Byte)(XY[3] >> 16)] ^ FInv3[XY[2] >> 24] ^ Key[5];
            BlockBuf[2] = FInv0[(System.Byte)(XY[2])] ^ FInv1[(System.Byte)(XY[1] >> 8)] ^ FInv2[(System.Byte)(XY[0] >> 16)] ^ FInv3[XY[3] >> 24] ^ Key[6];
            BlockBuf[3] = FInv0[(System.Byte)(XY[3])] ^ FInv1[(System.Byte)(XY[2] >> 8)] ^ FInv2[(System.Byte)(XY[1] >> 16)] ^ FInv3[XY[0] >> 24] ^ Key[7];

            // Final round: each LFInv lookup yields a single byte, which is shifted back into its
            // lane with no FInv column mixing, and then key words 0-3 are applied.
            XY[0] = LFInv[(System.Byte)(BlockBuf[0])] ^ (LFInv[(System.Byte)(BlockBuf[3] >> 8)] << 8) ^ (LFInv[(System.Byte)(BlockBuf[2] >> 16)] << 16) ^ (LFInv[BlockBuf[1] >> 24] << 24) ^ Key[0];
            XY[1] = LFInv[(System.Byte)(BlockBuf[1])] ^ (LFInv[(System.Byte)(BlockBuf[0] >> 8)] << 8) ^ (LFInv[(System.Byte)(BlockBuf[3] >> 16)] << 16) ^ (LFInv[BlockBuf[2] >> 24] << 24) ^ Key[1];
            XY[2] = LFInv[(System.Byte)(BlockBuf[2])] ^ (LFInv[(System.Byte)(BlockBuf[1] >> 8)] << 8) ^ (LFInv[(System.Byte)(BlockBuf[0] >> 16)] << 16) ^ (LFInv[BlockBuf[3] >> 24] << 24) ^ Key[2];
            XY[3] = LFInv[(System.Byte)(BlockBuf[3])] ^ (LFInv[(System.Byte)(BlockBuf[2] >> 8)] << 8) ^ (LFInv[(System.Byte)(BlockBuf[1] >> 16)] << 16) ^ (LFInv[BlockBuf[0] >> 24] << 24) ^ Key[3];
            // The words are stored little-endian, mirroring the load, so OutBuf must have room for
            // OutIndex + 16 bytes.
            OutBuf[0 + OutIndex] = (System.Byte)(XY[0]);
            OutBuf[1 + OutIndex] = (System.Byte)(XY[0] >> 8);
            OutBuf[2 + OutIndex] = (System.Byte)(XY[0] >> 16);
            OutBuf[3 + OutIndex] = (System.Byte)(XY[0] >> 24);
            OutBuf[4 + OutIndex] = (System.Byte)(XY[1]);
            OutBuf[5 + OutIndex] = (System.Byte)(XY[1] >> 8);
            OutBuf[6 + OutIndex] = (System.Byte)(XY[1] >> 16);
            OutBuf[7 + OutIndex] = (System.Byte)(XY[1] >> 24);
            OutBuf[8 + OutIndex] = (System.Byte)(XY[2]);
            OutBuf[9 + OutIndex] = (System.Byte)(XY[2] >> 8);
            OutBuf[10 + OutIndex] = (System.Byte)(XY[2] >> 16);
            OutBuf[11 + OutIndex] = (System.Byte)(XY[2] >> 24);
            OutBuf[12 + OutIndex] = (System.Byte)(XY[3]);
            OutBuf[13 + OutIndex] = (System.Byte)(XY[3] >> 8);
            OutBuf[14 + OutIndex] = (System.Byte)(XY[3] >> 16);
            OutBuf[15 + OutIndex] = (System.Byte)(XY[3] >> 24);
        }

        /// <summary>
        /// These six helpers only forward to the Encrypt and Decrypt overloads that return the
        /// block through an out parameter; OutBuf receives the array produced by that overload, and
        /// Key must be the schedule for the matching key size.
        /// </summary>
        public static void EncryptBlock128(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Encrypt128(InBuf, Key, out Block); OutBuf = Block; }
        public static void EncryptBlock192(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Encrypt192(InBuf, Key, out Block); OutBuf = Block; }
        public static void EncryptBlock256(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Encrypt256(InBuf, Key, out Block); OutBuf = Block; }
        public static void DecryptBlock128(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Decrypt128(InBuf, Key, out Block); OutBuf = Block; }
        public static void DecryptBlock192(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Decrypt192(InBuf, Key, out Block); OutBuf = Block; }
        public static void DecryptBlock256(Byte[] InBuf, UInt32[] Key, out Byte[] OutBuf)
        { Byte[] Block; Decrypt256(InBuf, Key, out Block); OutBuf = Block; }


        // CBC 128-bit functions
        // =====================

        public static void InitializeEncryptionCBC128(ref TAESContext128 Context, Byte[] Key, Byte[] InitVector)
        {
            // This runs before anything touches the context's fields, because the following lines
            // write into Context.ExpandedKey and Context.Vector.
            CorrectAESContext128(ref Context);
            ExpandKeyForEncryption128(Key, out Context.ExpandedKey);
            // The initial vector becomes the first chaining value, so InitVector must hold at
            // least TAESBufferSize bytes.
            Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, TAESBufferSize);
            // Clears any partial block left over from earlier use of the same context.
            Context.TailLen = 0;
        }

        public static void InitializeDecryptionCBC128(ref TAESContext128 Context, Byte[] Key, Byte[] InitVector)
        {
            CorrectAESContext128(ref Context);
            // Decryption needs the encryption schedule first; ExpandKeyForDecryption128 then
            // reworks that same array through ref, so these two calls must stay in this order.
            ExpandKeyForEncryption128(Key, out Context.ExpandedKey);
            ExpandKeyForDecryption128(ref Context.ExpandedKey);
            Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, TAESBufferSize);
            Context.TailLen = 0;
        }

        /// <summary>
        /// Encrypts a chunk in CBC mode, continuing from the state left by earlier calls. On entry
        /// OutSize is the caller's capacity, and on exit it is the number of bytes produced. OutBuf
        /// is replaced with a new array whenever its length differs from that count. Returns false,
        /// with OutSize set to the needed size and the context untouched, when the capacity is too
        /// small.
        /// </summary>
        public static Boolean EncryptCBC128(ref TAESContext128 Context, Byte[] Chunk, ref Byte[] OutBuf, ref UInt32 OutSize)
        {
            Byte[] TempBuf = new Byte[TAESBufferSize];
            Byte[] TempOutBuf;
            Int32 InIndex;
            Int32 OutIndex;

            // A null chunk is treated like an empty one.
            UInt32 Bytes2Proc = (UInt32)((Chunk != null) ? Chunk.Length : 0);

            // Nothing to add: the tail and the vector stay as they are and no bytes are produced.
            if (Bytes2Proc < 0x1)
            {
                OutSize = 0;
                return true;
            }

            // Only whole blocks are written. If TAESBufferSize is 16, a tail of 5 plus a 30-byte
            // chunk gives 35 / 16 = 2 blocks, so 32 bytes go out and 3 bytes remain for the tail.
            UInt32 TotalSize = ((Context.TailLen + Bytes2Proc) / TAESBufferSize) * TAESBufferSize;

            // This check comes before any state changes, so after a false return the caller can
            // resize and call again with the same chunk.
            if (OutSize < TotalSize)
            {
                OutSize = TotalSize;
                return false;
            }

            InIndex = 0;
            TempOutBuf = new Byte[TAESBufferSize];
            OutIndex = 0;
            // The length must match exactly, so a larger array is also replaced. When TotalSize is
            // 0 (the chunk is too short to finish a block), OutBuf becomes an empty array.
            if ((OutBuf == null ? 0 : OutBuf.Length) != TotalSize)
                OutBuf = new Byte[TotalSize];

            UInt32 BytesNeeded;
            if (Context.TailLen > 0)
            {
                // Try to complete tail buffer
                BytesNeeded = TAESBufferSize - Context.TailLen;
                // The chunk cannot fill the pending block, so it is only appended to the tail and
                // no output is produced.
                if (BytesNeeded > Bytes2Proc)
                {
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)Bytes2Proc);
                    Context.TailLen = Context.TailLen + Bytes2Proc;
                    Bytes2Proc = 0;
                }
                else
                {	// We have enough data to process tail
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)BytesNeeded);
                    Bytes2Proc = Bytes2Proc - BytesNeeded;
                    // CBC step: the plaintext block is XORed with the previous ciphertext block,
                    // or with the initial vector for the first block, before encryption.
                    for (Int32 i = 0; i <= TAESBufferSize - 1; i++)
                        TempBuf[i] = (Byte)(Context.Tail[i] ^ Context.Vector[i]);
                    // The ciphertext is both the output and the next chaining value, so it is
                    // copied into Vector before the next block is mixed.
                    Encrypt128(TempBuf, Context.ExpandedKey, out TempOutBuf);
                    Buffer.BlockCopy(TempOutBuf, 0, Context.Vector, 0, TAESBufferSize); // Save encoded last block to use in CBC
                    SBUtils.__Global.Move(TempOutBuf, 0, OutBuf, OutIndex, TAESBufferSize);
                    OutIndex = OutIndex + TAESBufferSize;
                    // InIndex advances only by the bytes used to fill the tail, so the loop below
                    // starts at the first unused chunk byte.
                    InIndex = InIndex + (Int32)BytesNeeded;
                    Context.TailLen = 0;
                }	// Bytes2Proc >= BytesNeeded
            }

            // The remaining full blocks come straight from Chunk, each chained to the ciphertext
            // just produced.
            while (Bytes2Proc >= TAESBufferSize)
            {
                for (Int32 i = 0; i <= TAESBufferSize - 1; i++)
                    TempBuf[i] = (Byte)(Chunk[i + InIndex] ^ Context.Vector[i]);
                InIndex = InIndex + TAESBufferSize;
                Encrypt128(TempBuf, Context.ExpandedKey, out TempOutBuf);
                Buffer.BlockCopy(TempOutBuf, 0, Context.Vector, 0, TAESBufferSize); // Save encoded last block to use in CBC
                SBUtils.__Global.Move(TempOutBuf, 0, OutBuf, OutIndex, TAESBufferSize);
                OutIndex = OutIndex + TAESBufferSize;
                Bytes2Proc = Bytes2Proc - TAESBufferSize;
            }

            // Leftover bytes start a new tail at offset 0 and stay there until a later call
            // supplies enough to fill a block; nothing here pads or emits a short block.
            if (Bytes2Proc > 0)
            {
                SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, 0, (Int32)Bytes2Proc);
                Context.TailLen = Bytes2Proc; // Save how many bytes left to process
            }

            OutSize = TotalSize;
            return true;
        }

        /// <summary>
        /// Works like the overload above, but processes only the first InSize bytes of Chunk and
        /// never allocates: OutBuf must already hold at least TotalSize bytes from offset 0.
        /// </summary>
        public static Boolean EncryptCBC128(ref TAESContext128 Context, Byte[] Chunk, UInt32 InSize, ref Byte[] OutBuf, ref UInt32 OutSize)
        {
            Byte[] TempOutBuf;
            Int32 InIndex;
            Int32 OutIndex;

            Byte[] TempBuf = new Byte[TAESBufferSize];
            UInt32 Bytes2Proc = InSize;

            // An InSize of zero returns at once, even when Chunk is null.
            if (Bytes2Proc < 0x1)
            {
                OutSize = 0;
                return true;
            }

            // Same whole-block count as above, using InSize in place of the array length.
            UInt32 TotalSize = ((Context.TailLen + Bytes2Proc) / TAESBufferSize) * TAESBufferSize;

            // As above, a short OutSize leaves the context and OutBuf unchanged.
            if (OutSize < TotalSize)
            {
                OutSize = TotalSize;
                return false;
            }

            InIndex = 0;
            TempOutBuf = new Byte[TAESBufferSize];
            OutIndex = 0;

            UInt32 BytesNeeded;
            if (Context.TailLen > 0)
            {
                // Try to complete tail buffer
                BytesNeeded = TAESBufferSize - Context.TailLen;
                if (BytesNeeded > Bytes2Proc)
                {
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)Bytes2Proc);
                    Context.TailLen = Context.TailLen + Bytes2Proc;
                    Bytes2Proc = 0;
                }
                else
                {	// We have enough data to process tail
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)BytesNeeded);
                    Bytes2Proc = Bytes2Proc - BytesNeeded;
                    for (Int32 i = 0; i <= TAESBufferSize - 1; i++)
                        TempBuf[i] = (Byte)(Context.Tail[i] ^ Context.Vector[i]);
                    Encrypt128(TempBuf, Context.ExpandedKey, out TempOutBuf);
                    Buffer.BlockCopy(TempOutBuf, 0, Context.Vector, 0, TAESBufferSize);
                    SBUtils.__Global.Move(TempOutBuf, 0, OutBuf, OutIndex, TAESBufferSize);
                    OutIndex = OutIndex + TAESBufferSize;
                    InIndex = InIndex + (Int32)BytesNeeded;
                    Context.TailLen = 0;
                }	// Bytes2Proc >= BytesNeeded
            }

            while (Bytes2Proc >= TAESBufferSize)
            {
                for (Int32 i = 0; i <= TAESBufferSize - 1; i++)
                    TempBuf[i] = (Byte)(Chunk[i + InIndex] ^ Context.Vector[i]);
                InIndex = InIndex + TAESBufferSize;
                Encrypt128(TempBuf, Context.ExpandedKey, out TempOutBuf);
                Buffer.BlockCopy(TempOutBuf, 0, Context.Vector, 0, TAESBufferSize); // Save encoded last block to use in CBC
                SBUtils.__Global.Move(TempOutBuf, 0, OutBuf, OutIndex, TAESBufferSize);
                OutIndex = OutIndex + TAESBufferSize;
                Bytes2Proc = Bytes2Proc - TAESBufferSize;
            }

            if (Bytes2Proc > 0)
            {
                SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, 0, (Int32)Bytes2Proc);
                Context.TailLen = Bytes2Proc; // Save how many bytes left to process
            }

            OutSize = TotalSize;
            return true;
        }

        /// <summary>
        /// Decrypts a chunk in CBC mode with the same buffering, capacity check and OutBuf handling
        /// as EncryptCBC128. The context must come from InitializeDecryptionCBC128, so that
        /// ExpandedKey holds the decryption schedule.
        /// </summary>
        public static Boolean DecryptCBC128(ref TAESContext128 Context, Byte[] Chunk, ref Byte[] OutBuf, ref UInt32 OutSize)
        {
            Int32 InIndex;
            Int32 OutIndex;

            Byte[] TempPrevOutBuf = new Byte[TAESBufferSize];
            Byte[] TempOutBuf;

            // No sense to decode tail which is bigger than 0 and can be less than block size (16)
            // That is in CBC mode which  operates with blocks of the same size
            UInt32 Bytes2Proc = (UInt32)((Chunk != null) ? Chunk.Length : 0);

            if (Bytes2Proc < 0x1)
            {
                OutSize = 0;
                return true;
            }

            // Only whole ciphertext blocks are decrypted; partial bytes wait in the tail for the
            // next call.
            UInt32 TotalSize = ((Context.TailLen + Bytes2Proc) / TAESBufferSize) * TAESBufferSize;

            if (OutSize < TotalSize)
            {
                OutSize = TotalSize;
                return false;
            }

            InIndex = 0;

            OutIndex = 0;
            // OutBuf is replaced unless its length equals TotalSize exactly.
            if ((OutBuf == null ? 0 : OutBuf.Length) != TotalSize)
                OutBuf = new Byte[TotalSize];

            UInt32 BytesNeeded;

            TempOutBuf = new Byte[TAESBufferSize];
            if (Context.TailLen > 0)
            {
                // Try to complete tail buffer
                BytesNeeded = TAESBufferSize - Context.TailLen;
                // There is not enough data to finish the pending ciphertext block, so it is only
                // buffered.
                if (BytesNeeded > Bytes2Proc)
                {
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)Bytes2Proc);
                    Context.TailLen = Context.TailLen + Bytes2Proc;
                    Bytes2Proc = 0;
                }
                else
                {	// We have enough data to process tail
                    SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, (Int32)Context.TailLen, (Int32)BytesNeeded);
                    InIndex = InIndex + (Int32)BytesNeeded;
                    Bytes2Proc = Bytes2Proc - BytesNeeded;

                    // Decode tail data which NeedBytes in size
                    Buffer.BlockCopy(Context.Tail, 0, TempPrevOutBuf, 0, TAESBufferSize); // Save tail - it is next block Vector for CBC
                    // The tail was copied above because the chaining value may become this
                    // ciphertext block only after its plaintext has been XORed with the old
                    // vector.
                    Decrypt128(Context.Tail, Context.ExpandedKey, out TempOutBuf);
                    for (Int32 i = 0; i <= (TAESBufferSize - 1); i++)
                        OutBuf[i + OutIndex] = (Byte)(TempOutBuf[i] ^ Context.Vector[i]);
                    OutIndex = OutIndex + TAESBufferSize;
                    Buffer.BlockCopy(TempPrevOutBuf, 0, Context.Vector, 0, TAESBufferSize); // Copy old tail as it is for next block CBC using
                    Context.TailLen = 0;
                }	// Bytes2Proc >= BytesNeeded
            }

            // Each ciphertext block is copied to TempPrevOutBuf first: it is decrypted from there
            // and then becomes the next vector, but only after the old vector has been used for
            // the XOR. Reversing the XOR and the vector update would XOR each block with its own
            // ciphertext.
            while (Bytes2Proc >= TAESBufferSize)
            {
                SBUtils.__Global.Move(Chunk, InIndex, TempPrevOutBuf, 0, TAESBufferSize);
                Decrypt128(TempPrevOutBuf, Context.ExpandedKey, out TempOutBuf);
                for (Int32 i = 0; i <= (TAESBufferSize - 1); i++)
                    OutBuf[i + OutIndex] = (Byte)(TempOutBuf[i] ^ Context.Vector[i]);
                OutIndex = OutIndex + TAESBufferSize;
                Buffer.BlockCopy(TempPrevOutBuf, 0, Context.Vector, 0, TAESBufferSize); // Copy old tail as it is for next block CBC using
                InIndex = InIndex + TAESBufferSize;
                Bytes2Proc = Bytes2Proc - TAESBufferSize;
            }
            // A trailing partial block is kept for the next call, as in encryption.
            if (Bytes2Proc > 0)
            {
                SBUtils.__Global.Move(Chunk, InIndex, Context.Tail, 0, (Int32)Bytes2Proc);
                Context.TailLen = Bytes2Proc; // Save how many bytes left to process
            }
            // OutSize reports the bytes written, which is always a multiple of TAESBufferSize.
            OutSize = TotalSize;
            return true;
        }
    }
}

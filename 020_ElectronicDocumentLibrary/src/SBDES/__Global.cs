/*
 * Implements DES key expansion and CBC mode on top of an Encrypt routine, with bit-swap helpers
 * for the initial and final permutations. Key expansion turns an 8-byte key into 32 packed subkey
 * words, stored in a 16x48 byte array. The decryption variant builds the same schedule and
 * reverses its round order, so Decrypt can call Encrypt. The CBC functions share state through a
 * TDESContext. An Initialize call sets the key copies, the chaining Vector and an empty Tail.
 * EncryptCBC and DecryptCBC then consume chunks of any length, emit only whole 8-byte blocks and
 * keep leftover bytes in Tail until FinalizeEncryptionCBC pads and emits them.
 */
using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using SBUtils;

namespace SBDES
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public partial class __Global
    {
        /// <summary>
        /// One-based bit positions into the 8-byte key; entries 0..55 are read, one per bit of the
        /// permuted key.
        /// </summary>
        internal static readonly byte[] PC1;

        /// <summary>
        /// One-based positions into the 56 rotated key bits; entries 0..47 are read each round to
        /// pick that round's 48 bits.
        /// </summary>
        internal static readonly byte[] PC2;

        /// <summary>
        /// Single-bit masks indexed 0..7 by a bit's position within a byte; key expansion also uses
        /// them, shifted right by 2, to set bits within 6-bit groups.
        /// </summary>
        internal static readonly uint[] bytebit;

        /// <summary>
        /// Rotation amount for each of the 16 rounds, indexed 0..15. Every round rotates from the
        /// unrotated permuted bits, so each entry must be the running total of the shifts up to
        /// that round.
        /// </summary>
        internal static readonly byte[] totrot;

        internal static readonly uint[][] SpBox;

        public const int TDESBufferSize = 8;

        public const int TDESKeySize = 8;

        /// <summary>
        /// 16 rounds times 48 bytes, the element count of the byte[16, 48] expanded key.
        /// </summary>
        public const int TDESExpandedKeySize = 768;

        public const int T3DESBufferSize = 8;

        /// <summary>
        /// Three 8-byte keys.
        /// </summary>
        public const int T3DESKeySize = 24;

        /// <summary>
        /// Three 768-byte expanded keys.
        /// </summary>
        public const int T3DESExpandedKeySize = 2304;

        /// <summary>
        /// Applies the initial permutation in place to a block split into two 32-bit halves. Each
        /// step computes num = (left ^ right) &amp; mask and XORs num into both halves, which swaps
        /// the masked bits between them. The rotations between steps line up the next group of
        /// bits. FPERM undoes these steps in reverse order.
        /// </summary>
        public static void IPERM(ref uint left, ref uint right)
        {
            right = rotlFixed(right, 4);
            uint num = (left ^ right) & 0xF0F0F0F0u;
            left ^= num;
            right = rotrFixed(right ^ num, 20);
            num = (left ^ right) & 0xFFFF0000u;
            left ^= num;
            right = rotrFixed(right ^ num, 18);
            num = (left ^ right) & 0x33333333u;
            left ^= num;
            right = rotrFixed(right ^ num, 6);
            num = (left ^ right) & 0xFF00FFu;
            left ^= num;
            right = rotlFixed(right ^ num, 9);
            num = (left ^ right) & 0xAAAAAAAAu;
            left = rotlFixed(left ^ num, 1);
            right ^= num;
        }

        /// <summary>
        /// Inverse of IPERM: runs the same mask swaps in reverse order with each rotation reversed,
        /// so FPERM(IPERM(x)) returns the original halves.
        /// </summary>
        public static void FPERM(ref uint left, ref uint right)
        {
            right = rotrFixed(right, 1);
            uint num = (left ^ right) & 0xAAAAAAAAu;
            right ^= num;
            left = rotrFixed(left ^ num, 9);
            num = (left ^ right) & 0xFF00FFu;
            right ^= num;
            left = rotlFixed(left ^ num, 6);
            num = (left ^ right) & 0x33333333u;
            right ^= num;
            left = rotlFixed(left ^ num, 18);
            num = (left ^ right) & 0xFFFF0000u;
            right ^= num;
            left = rotlFixed(left ^ num, 20);
            num = (left ^ right) & 0xF0F0F0F0u;
            right ^= num;
            left = rotrFixed(left ^ num, 4);
        }

        /// <summary>
        /// Builds the 16-round subkey schedule from Key. ExpandedKey is a new 16x48 array and
        /// receives the 32 subkey words.
        /// </summary>
        public static void ExpandKeyForEncryption(byte[] Key, out byte[,] ExpandedKey)
        {
            var subKeys = new uint[32];
            // Scratch space in three regions: permuted key bits at 0..55, rotated bits at 56..111
            // and the eight 6-bit groups of the current subkey at 112..119, one bit or group per
            // byte.
            var buffer = new byte[120];
            ExpandedKey = new byte[16, 48];
            global::SBUtils.__Global.ZeroMemory(buffer, 0, buffer != null ? buffer.Length : 0);
            global::SBUtils.__Global.ZeroMemory(subKeys, 0, subKeys != null ? subKeys.Length : 0);
            uint permutedOffset = 0U;
            var rotatedOffset = permutedOffset + 56U;
            var scheduleOffset = rotatedOffset + 56U;
            uint lastBit = 55U;
            // Spreads the 56 key bits chosen by PC1 into one byte each. For example, a PC1 entry
            // of 10 gives position 9, which tests byte 9 >> 3 = 1 with mask bytebit[9 & 7] =
            // bytebit[1].
            for (var bit = 0U; bit <= lastBit; bit += 1U)
            {
                var position = (uint) (PC1[bit] - 1);
                var bitIndex = position & 7U;
                if ((Key[position >> 3] & bytebit[bitIndex]) > 0U)
                {
                    buffer[permutedOffset + bit] = 1;
                }
                else
                {
                    buffer[permutedOffset + bit] = 0;
                }
            }
            uint lastRound = 15U;
            uint round = 0U;
            while (round <= lastRound)
            {
                uint lastByte = 7U;
                for (var index = 0U; index <= lastByte; index += 1U)
                {
                    // The schedule bytes are built with |=, so they must be cleared before each
                    // round.
                    buffer[scheduleOffset + index] = 0;
                }
                uint lastShiftBit = 55U;
                // Rotates the two 28-bit halves separately, wrapping within each half. With a
                // rotation of 2, index 27 gives shifted 29, which is not below 28, so it reads bit
                // 1. Index 55 gives 57, which is not below 56, so it reads bit 29.
                for (var index = 0U; index <= lastShiftBit; index += 1U)
                {
                    uint limit;
                    if (index < 28U)
                    {
                        limit = 28U;
                    }
                    else
                    {
                        limit = 56U;
                    }
                    var shifted = index + totrot[round];
                    uint source;
                    if (shifted < limit)
                    {
                        source = shifted;
                    }
                    else
                    {
                        source = shifted - 28U;
                    }
                    buffer[rotatedOffset + index] = buffer[permutedOffset + source];
                }
                uint lastKeyBit = 47U;
                // Packs the 48 PC2-selected bits into eight bytes of 6 bits each: index / 6 picks
                // the byte and index % 6 picks the mask. For example, index 13 sets bytebit[1] >>
                // 2 in byte 2.
                for (var index = 0U; index <= lastKeyBit; index += 1U)
                {
                    if (buffer[rotatedOffset + (uint) (PC2[index] - 1)] > 0)
                    {
                        var bitIndex = index % 6U;
                        buffer[scheduleOffset + index / 6U] |= (byte) (bytebit[bitIndex] >> 2);
                    }
                }
                // Even-numbered groups 0, 2, 4 and 6 go into the first word of the round's pair,
                // one per byte, most significant first.
                subKeys[2U * round] =
                    (uint) buffer[scheduleOffset + 0U] << 24 |
                    (uint) buffer[scheduleOffset + 2U] << 16 |
                    (uint) buffer[scheduleOffset + 4U] << 8 | buffer[scheduleOffset + 6U];
                // Odd-numbered groups 1, 3, 5 and 7 form the second word of the pair.
                subKeys[2U * round + 1U] =
                    (uint) buffer[scheduleOffset + 1U] << 24 |
                    (uint) buffer[scheduleOffset + 3U] << 16 |
                    (uint) buffer[scheduleOffset + 5U] << 8 | buffer[scheduleOffset + 7U];
                round += 1U;
            }
            // The count passed is 32 * 4 = 128, the byte size of the subkey words, so only the
            // start of the 768-byte ExpandedKey is filled.
            global::SBUtils.__Global.Move(subKeys, 0,
                ExpandedKey, 0,
                (subKeys != null ? subKeys.Length : 0) * 4);
        }

        /// <summary>
        /// Produces the same schedule as ExpandKeyForEncryption, then reverses the order of the
        /// round pairs so that Decrypt, which calls Encrypt, applies the rounds backwards.
        /// </summary>
        public static void ExpandKeyForDecryption(byte[] Key, out byte[,] ExpandedKey)
        {
            var subKeys = new uint[32];
            var buffer = new byte[120];
            ExpandedKey = new byte[16, 48];
            global::SBUtils.__Global.ZeroMemory(buffer, 0, buffer != null ? buffer.Length : 0);
            global::SBUtils.__Global.ZeroMemory(subKeys, 0, subKeys != null ? subKeys.Length : 0);
            uint permutedOffset = 0U;
            var rotatedOffset = permutedOffset + 56U;
            var scheduleOffset = rotatedOffset + 56U;
            uint lastBit = 55U;
            for (var bit = 0U; bit <= lastBit; bit += 1U)
            {
                var position = (uint) (PC1[bit] - 1);
                var bitIndex = position & 7U;
                if ((Key[position >> 3] & bytebit[bitIndex]) > 0U)
                {
                    buffer[permutedOffset + bit] = 1;
                }
                else
                {
                    buffer[permutedOffset + bit] = 0;
                }
            }
            uint lastRound = 15U;
            uint round = 0U;
            while (round <= lastRound)
            {
                uint lastByte = 7U;
                for (var index = 0U; index <= lastByte; index += 1U)
                {
                    buffer[scheduleOffset + index] = 0;
                }
                uint lastShiftBit = 55U;
                for (var index = 0U; index <= lastShiftBit; index += 1U)
                {
                    uint limit;
                    if (index < 28U)
                    {
                        limit = 28U;
                    }
                    else
                    {
                        limit = 56U;
                    }
                    var shifted = index + totrot[round];
                    uint source;
                    if (shifted < limit)
                    {
                        source = shifted;
                    }
                    else
                    {
                        source = shifted - 28U;
                    }
                    buffer[rotatedOffset + index] = buffer[permutedOffset + source];
                }
                uint lastKeyBit = 47U;
                for (var index = 0U; index <= lastKeyBit; index += 1U)
                {
                    if (buffer[rotatedOffset + (uint) (PC2[index] - 1)] > 0)
                    {
                        var bitIndex = index % 6U;
                        buffer[scheduleOffset + index / 6U] |= (byte) (bytebit[bitIndex] >> 2);
                    }
                }
                subKeys[2U * round] =
                    (uint) buffer[scheduleOffset + 0U] << 24 |
                    (uint) buffer[scheduleOffset + 2U] << 16 |
                    (uint) buffer[scheduleOffset + 4U] << 8 | buffer[scheduleOffset + 6U];
                subKeys[2U * round + 1U] =
                    (uint) buffer[scheduleOffset + 1U] << 24 |
                    (uint) buffer[scheduleOffset + 3U] << 16 |
                    (uint) buffer[scheduleOffset + 5U] << 8 | buffer[scheduleOffset + 7U];
                round += 1U;
            }
            var lastPair = 7U;
            var pair = 0U;
            // Swaps the word pair for round r with the pair for round 15 - r. Pair 0 trades words
            // 0 and 1 with 30 and 31, and pair 7 trades 14 and 15 with 16 and 17. Eight swaps
            // cover all 16 rounds exactly once.
            while (pair <= lastPair)
            {
                var offset = pair * 2U;
                var swap = subKeys[offset];
                subKeys[offset] = subKeys[30U - offset];
                subKeys[30U - offset] = swap;
                swap = subKeys[offset + 1U];
                subKeys[offset + 1U] = subKeys[31U - offset];
                subKeys[31U - offset] = swap;
                pair += 1U;
            }
            global::SBUtils.__Global.Move(subKeys, 0, ExpandedKey, 0,
                (subKeys != null ? subKeys.Length : 0) * 4);
        }

        /// <summary>
        /// Decryption is Encrypt run with a schedule from ExpandKeyForDecryption. With an
        /// encryption schedule it would encrypt instead.
        /// </summary>
        public static void Decrypt(byte[] InBuf, byte[,] ExpandedKey, out byte[] OutBuf)
        {
            OutBuf = new byte[8];
            Encrypt(InBuf, ExpandedKey, out OutBuf);
        }

        public static void Decrypt(byte[] InBuf, uint[] ExpandedKey, out byte[] OutBuf)
        {
            OutBuf = new byte[8];
            Encrypt(InBuf, ExpandedKey, out OutBuf);
        }

        /// <summary>
        /// Adapts Encrypt to a ref output parameter; OutBuf ends up as whatever array Encrypt
        /// returns.
        /// </summary>
        public static void EncryptBlock(byte[] InBuf, byte[,] ExpandedKey, ref byte[] OutBuf)
        {
            byte[] result = OutBuf;
            Encrypt(InBuf, ExpandedKey, out result);
            OutBuf = result;
        }

        public static void DecryptBlock(byte[] InBuf, byte[,] ExpandedKey, ref byte[] OutBuf)
        {
            byte[] result = OutBuf;
            Decrypt(InBuf, ExpandedKey, out result);
            OutBuf = result;
        }

        /// <summary>
        /// Overload for a schedule held as 32-bit words, such as a context's ExpandedKeyEx.
        /// </summary>
        public static void EncryptBlock(byte[] InBuf, uint[] ExpandedKey, out byte[] OutBuf)
        {
            byte[] result;
            Encrypt(InBuf, ExpandedKey, out result);
            OutBuf = result;
        }

        public static void DecryptBlock(byte[] InBuf, uint[] ExpandedKey, out byte[] OutBuf)
        {
            byte[] result;
            Decrypt(InBuf, ExpandedKey, out result);
            OutBuf = result;
        }

        /// <summary>
        /// Prepares Context for EncryptCBC. CorrectDESContext runs first so that Vector and
        /// ExpandedKeyEx exist before anything is copied into them.
        /// </summary>
        public static void InitializeEncryptionCBC(ref TDESContext Context, byte[] Key, byte[] InitVector)
        {
            CorrectDESContext(ref Context);
            ExpandKeyForEncryption(Key, out Context.ExpandedKey);
            // Keeps a second copy of the 768-byte schedule in the uint array; EncryptCBC reads
            // both copies.
            global::SBUtils.__Global.Move(Context.ExpandedKey, 0, Context.ExpandedKeyEx, 0, 768);
            // InitVector must hold at least 8 bytes, or Buffer.BlockCopy throws.
            Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, 8);
            // Resetting TailLen drops any bytes buffered from an earlier message.
            Context.TailLen = 0U;
        }

        /// <summary>
        /// Same as InitializeEncryptionCBC, but with the reversed schedule for DecryptCBC.
        /// </summary>
        public static void InitializeDecryptionCBC(ref TDESContext Context, byte[] Key, byte[] InitVector)
        {
            CorrectDESContext(ref Context);
            ExpandKeyForDecryption(Key, out Context.ExpandedKey);
            global::SBUtils.__Global.Move(Context.ExpandedKey, 0, Context.ExpandedKeyEx, 0, 768);
            Buffer.BlockCopy(InitVector, 0, Context.Vector, 0, 8);
            Context.TailLen = 0U;
        }

        /// <summary>
        /// Encrypts the next chunk of a stream in CBC mode. OutSize is the caller's capacity on
        /// entry and the number of bytes written on return. The call outputs only whole blocks: the
        /// Tail bytes plus the chunk, rounded down to a multiple of 8. Bytes left over are kept in
        /// Tail for the next call or for FinalizeEncryptionCBC.
        /// </summary>
        public static bool EncryptCBC(ref TDESContext Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            var block = new byte[8];
            var encrypted = new byte[8];
            var remaining = (uint) ((Chunk != null) ? Chunk.Length : 0);
            // An empty or null chunk writes nothing and leaves Context unchanged.
            if (remaining == 0U)
            {
                OutSize = 0U;
                return true;
            }
            // For example, TailLen 3 and a 20-byte chunk give 23 / 8 * 8 = 16. The tail block is
            // completed with 5 bytes and one more block comes from the chunk, which leaves 7 bytes
            // in Tail.
            var total = (Context.TailLen + remaining) / 8U * 8U;
            // The buffer is too small: report the needed size and return false without consuming
            // the input, so the caller can retry with a larger buffer.
            if (total > OutSize)
            {
                OutSize = total;
                return false;
            }
            var inputOffset = 0;
            var outputOffset = 0;
            var outBuf = OutBuf;
            // OutBuf is resized to exactly total bytes, even 0, when the chunk only tops up Tail.
            if (((outBuf != null) ? outBuf.Length : 0) != total)
            {
                OutBuf = new byte[total];
            }
            if (Context.TailLen > 0U)
            {
                var needed = 8U - Context.TailLen;
                // Too few bytes to fill a block: append them to Tail and emit nothing.
                if (needed > remaining)
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) remaining);
                    Context.TailLen = Context.TailLen + remaining;
                    remaining = 0U;
                }
                else
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) needed);
                    remaining -= needed;
                    var lastIndex = 7;
                    for (var index = 0; index <= lastIndex; index++)
                    {
                        // CBC chaining: the plaintext is XORed with the previous ciphertext block,
                        // or with the IV for the first block.
                        block[index] = (byte) (Context.Tail[index] ^ Context.Vector[index]);
                    }
                    Encrypt(block, Context.ExpandedKey, out encrypted);
                    // The new ciphertext becomes the Vector for the next block.
                    Buffer.BlockCopy(encrypted, 0, Context.Vector, 0, 8);
                    global::SBUtils.__Global.Move(encrypted, 0, OutBuf, outputOffset, 8);
                    outputOffset += 8;
                    inputOffset += (int) needed;
                    Context.TailLen = 0U;
                }
            }
            while (remaining >= 8U)
            {
                var lastIndex = 7;
                for (var index = 0; index <= lastIndex; index++)
                {
                    block[index] = (byte) (Chunk[index + inputOffset] ^ Context.Vector[index]);
                }
                // Together with the next line, this moves one 8-byte block forward.
                inputOffset += 4;
                inputOffset += 4;
                // ExpandedKeyEx holds the copy of the schedule made by the Initialize call.
                Encrypt(block, Context.ExpandedKeyEx, out encrypted);
                Buffer.BlockCopy(encrypted, 0, Context.Vector, 0, 8);
                global::SBUtils.__Global.Move(encrypted, 0, OutBuf, outputOffset, 8);
                outputOffset += 8;
                remaining -= 8U;
            }
            if (remaining > 0U)
            {
                // Leftover bytes, always fewer than 8, start a fresh Tail.
                global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, 0, (int) remaining);
                Context.TailLen = remaining;
            }
            OutSize = total;
            return true;
        }

        /// <summary>
        /// Same as the other EncryptCBC overload, but it encrypts only the first ChunkSize bytes of
        /// Chunk. ChunkSize must not exceed Chunk.Length.
        /// </summary>
        public static bool EncryptCBC(ref TDESContext Context, byte[] Chunk, uint ChunkSize, ref byte[] OutBuf,
            ref uint OutSize)
        {
            var block = new byte[8];
            var encrypted = new byte[8];
            if (ChunkSize == 0U)
            {
                OutSize = 0U;
                return true;
            }
            var total = (Context.TailLen + ChunkSize) / 8U * 8U;
            if (total > OutSize)
            {
                OutSize = total;
                return false;
            }
            var inputOffset = 0;
            var outputOffset = 0;
            var outBuf = OutBuf;
            if (((outBuf != null) ? outBuf.Length : 0) != total)
            {
                OutBuf = new byte[total];
            }
            if (Context.TailLen > 0U)
            {
                var needed = 8U - Context.TailLen;
                if (needed > ChunkSize)
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) ChunkSize);
                    Context.TailLen = Context.TailLen + ChunkSize;
                    ChunkSize = 0U;
                }
                else
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) needed);
                    ChunkSize -= needed;
                    var lastIndex = 7;
                    for (var index = 0; index <= lastIndex; index++)
                    {
                        block[index] = (byte) (Context.Tail[index] ^ Context.Vector[index]);
                    }
                    Encrypt(block, Context.ExpandedKey, out encrypted);
                    Buffer.BlockCopy(encrypted, 0, Context.Vector, 0, 8);
                    global::SBUtils.__Global.Move(encrypted, 0, OutBuf, outputOffset, 8);
                    outputOffset += 8;
                    inputOffset += (int) needed;
                    Context.TailLen = 0U;
                }
            }
            while (ChunkSize >= 8U)
            {
                var lastIndex = 7;
                for (var index = 0; index <= lastIndex; index++)
                {
                    block[index] = (byte) (Chunk[index + inputOffset] ^ Context.Vector[index]);
                }
                inputOffset += 8;
                Encrypt(block, Context.ExpandedKeyEx, out encrypted);
                Buffer.BlockCopy(encrypted, 0, Context.Vector, 0, 8);
                global::SBUtils.__Global.Move(encrypted, 0, OutBuf, outputOffset, 8);
                outputOffset += 8;
                ChunkSize -= 8U;
            }
            if (ChunkSize > 0U)
            {
                global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, 0, (int) ChunkSize);
                Context.TailLen = ChunkSize;
            }
            OutSize = total;
            return true;
        }

        /// <summary>
        /// Decrypts the next chunk of a CBC stream. It follows the same OutSize convention and
        /// whole-block rounding as EncryptCBC and buffers leftover ciphertext in Tail.
        /// </summary>
        public static bool DecryptCBC(ref TDESContext Context, byte[] Chunk, ref byte[] OutBuf, ref uint OutSize)
        {
            var block = new byte[8];
            var decrypted = new byte[8];
            var remaining = (uint) ((Chunk != null) ? Chunk.Length : 0);
            if (remaining == 0U)
            {
                OutSize = 0U;
                return true;
            }
            var total = (Context.TailLen + remaining) / 8U * 8U;
            if (total > OutSize)
            {
                OutSize = total;
                return false;
            }
            var inputOffset = 0;
            var outputOffset = 0;
            var outBuf = OutBuf;
            if (((outBuf != null) ? outBuf.Length : 0) != total)
            {
                OutBuf = new byte[total];
            }
            if (Context.TailLen > 0U)
            {
                var needed = 8U - Context.TailLen;
                if (needed > remaining)
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) remaining);
                    Context.TailLen = Context.TailLen + remaining;
                    remaining = 0U;
                }
                else
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) needed);
                    inputOffset += (int) needed;
                    remaining -= needed;
                    // The ciphertext is saved before decrypting because it becomes the next Vector
                    // once the current Vector has been XORed in.
                    Buffer.BlockCopy(Context.Tail, 0, block, 0, 8);
                    Decrypt(Context.Tail, Context.ExpandedKeyEx, out decrypted);
                    var lastIndex = 7;
                    for (var index = 0; index <= lastIndex; index++)
                    {
                        // Undoes the chaining by XORing the raw block decryption with the previous
                        // ciphertext, or with the IV.
                        decrypted[index] ^= Context.Vector[index];
                    }
                    global::SBUtils.__Global.Move(decrypted, 0, OutBuf, outputOffset, 8);
                    outputOffset += 8;
                    Buffer.BlockCopy(block, 0, Context.Vector, 0, 8);
                    Context.TailLen = 0U;
                }
            }
            while (remaining >= 8U)
            {
                // A copy of the ciphertext block is kept in block until it replaces Vector after
                // the XOR.
                global::SBUtils.__Global.Move(Chunk, inputOffset, block, 0, 8);
                Decrypt(block, Context.ExpandedKey, out decrypted);
                var lastIndex = 7;
                for (var index = 0; index <= lastIndex; index++)
                {
                    decrypted[index] ^= Context.Vector[index];
                }
                global::SBUtils.__Global.Move(decrypted, 0, OutBuf, outputOffset, 8);
                outputOffset += 8;
                Buffer.BlockCopy(block, 0, Context.Vector, 0, 8);
                inputOffset += 8;
                remaining -= 8U;
            }
            if (remaining > 0U)
            {
                global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, 0, (int) remaining);
                Context.TailLen = remaining;
            }
            OutSize = total;
            return true;
        }

        /// <summary>
        /// Same as the other DecryptCBC overload, limited to the first ChunkSize bytes of Chunk.
        /// </summary>
        public static bool DecryptCBC(ref TDESContext Context, byte[] Chunk, uint ChunkSize, ref byte[] OutBuf,
            ref uint OutSize)
        {
            var block = new byte[8];
            var decrypted = new byte[8];
            if (ChunkSize == 0U)
            {
                OutSize = 0U;
                return true;
            }
            var total = (Context.TailLen + ChunkSize) / 8U * 8U;
            if (total > OutSize)
            {
                OutSize = total;
                return false;
            }
            var inputOffset = 0;
            var outputOffset = 0;
            var outBuf = OutBuf;
            if (((outBuf != null) ? outBuf.Length : 0) != total)
            {
                OutBuf = new byte[total];
            }
            if (Context.TailLen > 0U)
            {
                var needed = 8U - Context.TailLen;
                if (needed > ChunkSize)
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) ChunkSize);
                    Context.TailLen = Context.TailLen + ChunkSize;
                    ChunkSize = 0U;
                }
                else
                {
                    global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, (int) Context.TailLen, (int) needed);
                    inputOffset += (int) needed;
                    ChunkSize -= needed;
                    // Saves the completed ciphertext block for use as the next Vector.
                    Buffer.BlockCopy(Context.Tail, 0, block, 0, 8);
                    Decrypt(Context.Tail, Context.ExpandedKeyEx, out decrypted);
                    var lastIndex = 7;
                    for (var index = 0; index <= lastIndex; index++)
                    {
                        decrypted[index] ^= Context.Vector[index];
                    }
                    global::SBUtils.__Global.Move(decrypted, 0, OutBuf, outputOffset, 8);
                    outputOffset += 8;
                    Buffer.BlockCopy(block, 0, Context.Vector, 0, 8);
                    Context.TailLen = 0U;
                }
            }
            while (ChunkSize >= 8U)
            {
                global::SBUtils.__Global.Move(Chunk, inputOffset, block, 0, 8);
                Decrypt(block, Context.ExpandedKey, out decrypted);
                var lastIndex = 7;
                for (var index = 0; index <= lastIndex; index++)
                {
                    decrypted[index] ^= Context.Vector[index];
                }
                global::SBUtils.__Global.Move(decrypted, 0, OutBuf, outputOffset, 8);
                outputOffset += 8;
                // Vector is updated only after the XOR, because that step still needs the previous
                // ciphertext.
                Buffer.BlockCopy(block, 0, Context.Vector, 0, 8);
                inputOffset += 8;
                ChunkSize -= 8U;
            }
            if (ChunkSize > 0U)
            {
                global::SBUtils.__Global.Move(Chunk, inputOffset, Context.Tail, 0, (int) ChunkSize);
                Context.TailLen = ChunkSize;
            }
            OutSize = total;
            return true;
        }

        /// <summary>
        /// Emits the last partial block of an encryption. If Tail holds no bytes, nothing is
        /// written and OutSize becomes 0, so a message whose length is a multiple of 8 gains no
        /// padding block. TailLen and Vector are not cleared here.
        /// </summary>
        public static bool FinalizeEncryptionCBC(ref TDESContext Context, ref byte[] OutBuf, ref uint OutSize)
        {
            var encrypted = new byte[8];
            if (Context.TailLen > 0U)
            {
                // One output block is needed: return false with the required size, as EncryptCBC
                // does.
                if (OutSize < 8U)
                {
                    OutSize = 8U;
                    return false;
                }
                var end = 7;
                var index = (int) Context.TailLen;
                // Pads Tail with zero bytes up to 8. With TailLen 5, bytes 5, 6 and 7 are zeroed.
                if (index <= end)
                {
                    end++;
                    do
                    {
                        Context.Tail[index] = 0;
                        index++;
                    } while (index != end);
                }
                // XORs Tail with Vector as two 32-bit words. GetBytes and ToUInt32 use the same
                // byte order, so this equals a byte-by-byte XOR.
                global::SBUtils.__Global.Move(
                    BitConverter.GetBytes(BitConverter.ToUInt32(Context.Tail, 0) ^
                                          BitConverter.ToUInt32(Context.Vector, 0)), 0, Context.Tail, 0, 4);
                global::SBUtils.__Global.Move(
                    BitConverter.GetBytes(BitConverter.ToUInt32(Context.Tail, 4) ^
                                          BitConverter.ToUInt32(Context.Vector, 4)), 0, Context.Tail, 4, 4);
                Encrypt(Context.Tail, Context.ExpandedKey, out encrypted);
                OutSize = 8U;
                var outBuf = OutBuf;
                if (((outBuf != null) ? outBuf.Length : 0) != (int) OutSize)
                {
                    OutBuf = new byte[(int) OutSize];
                }
                global::SBUtils.__Global.Move(encrypted, 0, OutBuf, 0, 8);
            }
            else
            {
                OutSize = 0U;
            }
            return true;
        }

        /// <summary>
        /// Makes the context's arrays the sizes the CBC code indexes: 16x48 = 768 key bytes, 192
        /// key words, an 8-byte Vector and an 8-byte Tail. Null or wrongly sized arrays are
        /// replaced with new zeroed ones; correctly sized arrays are kept with their contents.
        /// </summary>
        internal static void CorrectDESContext(ref TDESContext Context)
        {
            var expandedKey = Context.ExpandedKey;
            if (((expandedKey != null) ? expandedKey.Length : 0) != 768)
            {
                Context.ExpandedKey = new byte[16, 48];
            }
            var expandedKeyEx = Context.ExpandedKeyEx;
            if (((expandedKeyEx != null) ? expandedKeyEx.Length : 0) != 192)
            {
                Context.ExpandedKeyEx = new uint[192];
            }
            var vector = Context.Vector;
            if (((vector != null) ? vector.Length : 0) != 8)
            {
                Context.Vector = new byte[8];
            }
            var tail = Context.Tail;
            if (((tail != null) ? tail.Length : 0) != 8)
            {
                Context.Tail = new byte[8];
            }
        }

        /// <summary>
        /// Rotates x left by y. C# masks a uint shift count to 5 bits, so y = 0 gives 32 - 0 = 32 →
        /// 0 and returns x unchanged.
        /// </summary>
        internal static uint rotlFixed(uint x, ushort y)
        {
            return x << y | x >> 32 - y;
        }

        internal static uint rotrFixed(uint x, ushort y)
        {
            return x >> y | x << 32 - y;
        }

        /// <summary>
        /// Reverses the byte order of a word. For 0x11223344, the right rotation masked with
        /// 0xFF00FF00 gives 0x44002200 and the left rotation masked with 0x00FF00FF gives
        /// 0x00330011; OR-ing them yields 0x44332211.
        /// </summary>
        internal static uint byteReverse(uint value)
        {
            return rotrFixed(value, 8) & 4278255360U | rotlFixed(value, 8) & 16711935U;
        }
    }
}

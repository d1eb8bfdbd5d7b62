/*
 * Builds AES round-key schedules for 128-, 192- and 256-bit keys as arrays of 32-bit words, and
 * converts such a schedule in place into the form used for decryption. Each ExpandKeyForEncryption
 * method packs the raw key bytes into the first words, then derives every later word from earlier
 * ones using LastForwardTable lookups, Rcon values and XOR chains. Each ExpandKeyForDecryption
 * method takes an array of the matching size and rewrites the inner round keys with a byte-wise
 * multiply, XOR and rotate mix, leaving the first four words and the words from the final round
 * key on unchanged. The encryption expansion therefore runs first, and its array is then passed by
 * ref to the decryption method of the same key size.
 */
namespace TALVADOR
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public partial class __Global
    {

        /// <summary>
        /// Block size in bytes; the 128-bit schedule below also reads exactly this many key bytes.
        /// </summary>
        public const int TAESBufferSize = 16;

        /// <summary>
        /// Expands a 128-Bit key for encryption purposes.
        /// </summary>
        /// <param name="Key">The Key.</param>
        public static void ExpandKeyForEncryption128(byte[] Key, out uint[] ExpandedKey)
        {

            // i is the index of the first word of the previous four-word group; each pass writes
            // the next group at i+4 to i+7.
            int i;
            uint SupportRegister;

            // 44 words hold eleven four-word round keys, the key itself plus ten derived ones; Key
            // needs at least 16 bytes or the indexing throws.
            ExpandedKey = new uint[44];

            // Each word packs four consecutive key bytes with the first byte in the high-order
            // position, then passes the value through SBUtils.__Global.SwapUInt32 before storing
            // it.
            ExpandedKey[0] = SBUtils.__Global.SwapUInt32((uint)Key[0] << 24 | (uint)Key[1] << 16 | (uint)Key[2] << 8 | (uint)Key[3]);
            ExpandedKey[1] = SBUtils.__Global.SwapUInt32((uint)Key[4] << 24 | (uint)Key[5] << 16 | (uint)Key[6] << 8 | (uint)Key[7]);
            ExpandedKey[2] = SBUtils.__Global.SwapUInt32((uint)Key[8] << 24 | (uint)Key[9] << 16 | (uint)Key[10] << 8 | (uint)Key[11]);
            ExpandedKey[3] = SBUtils.__Global.SwapUInt32((uint)Key[12] << 24 | (uint)Key[13] << 16 | (uint)Key[14] << 8 | (uint)Key[15]);

            i = 0;

            do
            {

                // The last word of the previous group is rotated right by 8 bits before its bytes
                // are substituted.
                SupportRegister = (ExpandedKey[i + 3] << 24 | ExpandedKey[i + 3] >> 8);

                // Each of the four bytes of the rotated word, lowest first, is used as an index
                // into LastForwardTable.
                uint Temp1 = __Global.LastForwardTable[(byte)SupportRegister], 
                     Temp2 = __Global.LastForwardTable[(byte)((SupportRegister) >> 8)], 
                     Temp3 = __Global.LastForwardTable[(byte)((SupportRegister) >> 16)], 
                     Temp4 = __Global.LastForwardTable[(byte)((SupportRegister) >> 24)];

                // The looked-up values are rotated left by 0, 8, 16 and 24 bits, matching the
                // shift that selected their index, XORed together, then XORed with the word four
                // places back and with Rcon. Since i runs 0, 4, ..., 36, i >> 2 gives Rcon indices
                // 0 to 9.
                ExpandedKey[i + 4] = (ExpandedKey[i] ^ (Temp1
                    ^ (Temp2 << 8 | Temp2 >> 24)
                    ^ (Temp3 << 16 | Temp3 >> 16)
                    ^ (Temp4 << 24 | Temp4 >> 8)) ^ Rcon[i >> 2]);

                // The other three words of the group form a running XOR chain: each is the word
                // four places back XORed with the word just written, so they must be filled in
                // this order.
                ExpandedKey[i + 5] = (ExpandedKey[i + 1] ^ ExpandedKey[i + 4]);
                ExpandedKey[i + 6] = (ExpandedKey[i + 2] ^ ExpandedKey[i + 5]);
                ExpandedKey[i + 7] = (ExpandedKey[i + 3] ^ ExpandedKey[i + 6]);

                // The last pass, i = 36, writes words 40 to 43, the final slots; i then becomes 40
                // and the loop stops.
                i += 4;

            } while (i < 40);

        }

        /// <summary>
        /// Expands a 192-Bit key for encryption purposes.
        /// </summary>
        /// <param name="Key">The Key.</param>
        public static void ExpandKeyForEncryption192(byte[] Key, out uint[] ExpandedKey)
        {

            // Same scheme as the 128-bit case but with six-word groups; Key needs at least 24
            // bytes.
            int i;
            uint SupportRegister;

            // 54 words are filled: six from the key plus eight passes that each write six derived
            // words.
            ExpandedKey = new uint[54];

            ExpandedKey[0] = SBUtils.__Global.SwapUInt32((uint)Key[0] << 24 | (uint)Key[1] << 16 | (uint)Key[2] << 8 | (uint)Key[3]);
            ExpandedKey[1] = SBUtils.__Global.SwapUInt32((uint)Key[4] << 24 | (uint)Key[5] << 16 | (uint)Key[6] << 8 | (uint)Key[7]);
            ExpandedKey[2] = SBUtils.__Global.SwapUInt32((uint)Key[8] << 24 | (uint)Key[9] << 16 | (uint)Key[10] << 8 | (uint)Key[11]);
            ExpandedKey[3] = SBUtils.__Global.SwapUInt32((uint)Key[12] << 24 | (uint)Key[13] << 16 | (uint)Key[14] << 8 | (uint)Key[15]);
            ExpandedKey[4] = SBUtils.__Global.SwapUInt32((uint)Key[16] << 24 | (uint)Key[17] << 16 | (uint)Key[18] << 8 | (uint)Key[19]);
            ExpandedKey[5] = SBUtils.__Global.SwapUInt32((uint)Key[20] << 24 | (uint)Key[21] << 16 | (uint)Key[22] << 8 | (uint)Key[23]);

            i = 0;

            do
            {

                // The last word of the previous six-word group is rotated right by 8 bits before
                // its bytes are looked up.
                SupportRegister = (ExpandedKey[i + 5] << 24 | ExpandedKey[i + 5] >> 8);

                uint Temp1 = __Global.LastForwardTable[(byte)SupportRegister],
                     Temp2 = __Global.LastForwardTable[(byte)((SupportRegister) >> 8)],
                     Temp3 = __Global.LastForwardTable[(byte)((SupportRegister) >> 16)],
                     Temp4 = __Global.LastForwardTable[(byte)((SupportRegister) >> 24)];

                // The first word of each new group XORs the word six places back with the table
                // mix and Rcon[i / 6]; i runs 0, 6, ..., 42, so the Rcon index runs 0 to 7.
                ExpandedKey[i + 6] = (ExpandedKey[i] ^ (Temp1
                    ^ (Temp2 << 8 | Temp2 >> 24)
                    ^ (Temp3 << 16 | Temp3 >> 16)
                    ^ (Temp4 << 24 | Temp4 >> 8)) ^ Rcon[i / 6]);

                // The remaining five words chain as in the 128-bit case, each depending on the
                // word just written, so the order matters.
                ExpandedKey[i + 7] = (ExpandedKey[i + 1] ^ ExpandedKey[i + 6]);
                ExpandedKey[i + 8] = (ExpandedKey[i + 2] ^ ExpandedKey[i + 7]);
                ExpandedKey[i + 9] = (ExpandedKey[i + 3] ^ ExpandedKey[i + 8]);
                ExpandedKey[i + 10] = (ExpandedKey[i + 4] ^ ExpandedKey[i + 9]);
                ExpandedKey[i + 11] = (ExpandedKey[i + 5] ^ ExpandedKey[i + 10]);

                // The pass with i = 42 writes words 48 to 53; i then becomes 48 and the loop ends.
                i += 6;

            } while (i < 46);

        }

        /// <summary>
        /// Expands a 256-Bit key for encryption purposes.
        /// </summary>
        /// <param name="Key">The Key.</param>
        public static void ExpandKeyForEncryption256(byte[] Key, out uint[] ExpandedKey)
        {

            // Temp1 to Temp4 are declared once here because each pass performs two table mixes.
            int i;
            uint SupportRegister, Temp1, Temp2, Temp3, Temp4;

            // 64 words: eight from the 32-byte key plus seven passes of eight derived words; Key
            // needs at least 32 bytes.
            ExpandedKey = new uint[64];

            ExpandedKey[0] = SBUtils.__Global.SwapUInt32((uint)Key[0] << 24 | (uint)Key[1] << 16 | (uint)Key[2] << 8 | (uint)Key[3]);
            ExpandedKey[1] = SBUtils.__Global.SwapUInt32((uint)Key[4] << 24 | (uint)Key[5] << 16 | (uint)Key[6] << 8 | (uint)Key[7]);
            ExpandedKey[2] = SBUtils.__Global.SwapUInt32((uint)Key[8] << 24 | (uint)Key[9] << 16 | (uint)Key[10] << 8 | (uint)Key[11]);
            ExpandedKey[3] = SBUtils.__Global.SwapUInt32((uint)Key[12] << 24 | (uint)Key[13] << 16 | (uint)Key[14] << 8 | (uint)Key[15]);
            ExpandedKey[4] = SBUtils.__Global.SwapUInt32((uint)Key[16] << 24 | (uint)Key[17] << 16 | (uint)Key[18] << 8 | (uint)Key[19]);
            ExpandedKey[5] = SBUtils.__Global.SwapUInt32((uint)Key[20] << 24 | (uint)Key[21] << 16 | (uint)Key[22] << 8 | (uint)Key[23]);
            ExpandedKey[6] = SBUtils.__Global.SwapUInt32((uint)Key[24] << 24 | (uint)Key[25] << 16 | (uint)Key[26] << 8 | (uint)Key[27]);
            ExpandedKey[7] = SBUtils.__Global.SwapUInt32((uint)Key[28] << 24 | (uint)Key[29] << 16 | (uint)Key[30] << 8 | (uint)Key[31]);

            i = 0;

            do
            {

                // As in the shorter schedules, the previous group's last word is rotated right by
                // 8 bits before lookup.
                SupportRegister = (ExpandedKey[i + 7] << 24 | ExpandedKey[i + 7] >> 8);

                Temp1 = __Global.LastForwardTable[(byte)SupportRegister];
                Temp2 = __Global.LastForwardTable[(byte)((SupportRegister) >> 8)];
                Temp3 = __Global.LastForwardTable[(byte)((SupportRegister) >> 16)];
                Temp4 = __Global.LastForwardTable[(byte)((SupportRegister) >> 24)];

                // The first word of each eight-word group uses Rcon[i >> 3]; i runs 0, 8, ..., 48,
                // giving indices 0 to 6.
                ExpandedKey[i + 8] = (ExpandedKey[i] ^ (Temp1
                    ^ (Temp2 << 8 | Temp2 >> 24)
                    ^ (Temp3 << 16 | Temp3 >> 16)
                    ^ (Temp4 << 24 | Temp4 >> 8)) ^ Rcon[i >> 3]);

                ExpandedKey[i + 9] = (ExpandedKey[i + 1] ^ ExpandedKey[i + 8]);
                ExpandedKey[i + 10] = (ExpandedKey[i + 2] ^ ExpandedKey[i + 9]);
                ExpandedKey[i + 11] = (ExpandedKey[i + 3] ^ ExpandedKey[i + 10]);

                // Word i+11 gets a second table mix, this time with no rotation beforehand and no
                // Rcon, which is the extra substitution step that 256-bit schedules add halfway
                // through each group.
                Temp1 = __Global.LastForwardTable[(byte)ExpandedKey[i + 11]];
                Temp2 = __Global.LastForwardTable[(byte)(ExpandedKey[i + 11] >> 8)];
                Temp3 = __Global.LastForwardTable[(byte)(ExpandedKey[i + 11] >> 16)];
                Temp4 = __Global.LastForwardTable[(byte)(ExpandedKey[i + 11] >> 24)];

                // Word i+12 combines that second mix with the word eight places back.
                ExpandedKey[i + 12] = (ExpandedKey[i + 4] ^ (Temp1
                    ^ (Temp2 << 8 | Temp2 >> 24)
                    ^ (Temp3 << 16 | Temp3 >> 16)
                    ^ (Temp4 << 24 | Temp4 >> 8)));

                // The last three words continue the XOR chain from word i+12.
                ExpandedKey[i + 13] = (ExpandedKey[i + 5] ^ ExpandedKey[i + 12]);
                ExpandedKey[i + 14] = (ExpandedKey[i + 6] ^ ExpandedKey[i + 13]);
                ExpandedKey[i + 15] = (ExpandedKey[i + 7] ^ ExpandedKey[i + 14]);

                // The final pass, i = 48, writes words 56 to 63; i then becomes 56 and the loop
                // ends.
                i += 8;

            } while (i < 52);

        }

        /// <summary>
        /// Expands a 128-Bit key for decryption purposes.
        /// </summary>
        /// <param name="ExpandedKey">The Expanded Key.</param>
        public static void ExpandKeyForDecryption128(ref uint[] ExpandedKey)
        {
            // x is the number of inner round keys to convert; y selects round key y, stored at
            // words y*4 to y*4+3.
            int x, y;

            uint SupportRegister;
            uint TableIndex;

            // A null or wrongly sized array is replaced by a new 44-word array before the loop,
            // which also changes the caller's reference; the expected input is the array filled by
            // ExpandKeyForEncryption128.
            if (ExpandedKey == null || ExpandedKey.Length != 44)
                ExpandedKey = new uint[44];

            // Round keys 1 to 9 (words 4 to 39) are rewritten; words 0 to 3 and 40 to 43 keep
            // their encryption values.
            x = 9;

            for (y = 1; y <= x; ++y)
            {

                // Each word is treated as four independent bytes, and the same steps are applied
                // to all four words of the round key in turn.
                SupportRegister = ExpandedKey[y * 4];

                // InvertH doubles every byte in GF(2^8): the 0x7F7F7F7F mask keeps a byte's top
                // bit from shifting into its neighbour, and TableIndex - (TableIndex >> 7) turns
                // each set top bit into 0x7F within that byte only, which the 0x1B1B1B1B mask cuts
                // down to 0x1B. Example: byte 0x80 gives 0x00 ^ 0x1B = 0x1B, while byte 0x57 has
                // no top bit and gives 0xAE. InvertX doubles InvertH the same way, giving four
                // times each original byte.
                TableIndex = SupportRegister & 0x80808080;
                uint InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B),
                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                // InvertD doubles once more, giving eight times each byte.
                TableIndex = InvertX & 0x80808080;
                uint InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                // XORing the eight-times value into the original gives nine times each byte, the
                // term shared by all four coefficients below.
                SupportRegister ^= InvertD;


                // With s the original word, the result is 14s (2s ^ 4s ^ 8s), plus 11s (2s ^ 9s)
                // rotated right by 8, plus 13s (4s ^ 9s) rotated by 16, plus 9s rotated left by 8.
                // These are the coefficients 14, 11, 13 and 9 of the inverse column mix, spread
                // across the byte positions by the rotations.
                ExpandedKey[y * 4] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                // The second word of the round key goes through the same steps, reusing the three
                // temporaries.
                SupportRegister = ExpandedKey[y * 4 + 1];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 1] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                // The third word goes through the same steps.
                SupportRegister = ExpandedKey[y * 4 + 2];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 2] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                // The fourth word goes through the same steps; the four words do not depend on
                // each other, so their order does not matter.
                SupportRegister = ExpandedKey[y * 4 + 3];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 3] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

            }

        }

        /// <summary>
        /// Expands a 192-Bit key for decryption purposes.
        /// </summary>
        /// <param name="ExpandedKey">The Expanded Key.</param>
        public static void ExpandKeyForDecryption192(ref uint[] ExpandedKey)
        {

            // Same inner-round conversion as the 128-bit method, with a different array size and
            // round count.
            int x, y;
            uint SupportRegister;
            uint TableIndex;

            // A null or wrongly sized array is replaced by a new 54-word array, the length
            // ExpandKeyForEncryption192 produces.
            if (ExpandedKey == null || ExpandedKey.Length != 54)
                ExpandedKey = new uint[54];

            // Round keys 1 to 11 (words 4 to 47) are converted; words 0 to 3 and 48 to 53 are left
            // unchanged.
            x = 11;

            for (y = 1; y <= x; ++y)
            {

                // Per-byte doubling chain as in the 128-bit method: InvertH = 2s, InvertX = 4s,
                // InvertD = 8s, and 9s after the XOR below.
                SupportRegister = ExpandedKey[y * 4];

                TableIndex = SupportRegister & 0x80808080;
                uint InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                uint InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                uint InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                // Combines the multiples with coefficients 14, 11, 13 and 9, placed by rotation as
                // in ExpandKeyForDecryption128.
                ExpandedKey[y * 4] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 1];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 1] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 2];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 2] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 3];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 3] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

            }

        }

        /// <summary>
        /// Expands a 256-Bit key for decryption purposes.
        /// </summary>
        /// <param name="ExpandedKey">The Expanded Key.</param>
        public static void ExpandKeyForDecryption256(ref uint[] ExpandedKey)
        {

            // Same conversion for the 256-bit schedule.
            int x, y;
            uint SupportRegister;
            uint TableIndex;

            // The replacement array, if one is needed, has the 64 words that
            // ExpandKeyForEncryption256 produces.
            if (ExpandedKey == null || ExpandedKey.Length != 64)
                ExpandedKey = new uint[64];

            // Round keys 1 to 13 (words 4 to 55) are converted; words 0 to 3 and 56 to 63 keep
            // their values.
            x = 13;

            for (y = 1; y <= x; ++y)
            {

                // Same doubling chain and coefficient mix as the other decryption methods, applied
                // to each of the four words of round key y.
                SupportRegister = ExpandedKey[y * 4];

                TableIndex = SupportRegister & 0x80808080;
                uint InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                uint InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                uint InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 1];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 1] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 2];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                ExpandedKey[y * 4 + 2] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

                SupportRegister = ExpandedKey[y * 4 + 3];

                TableIndex = SupportRegister & 0x80808080;
                InvertH = ((SupportRegister & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                InvertX = ((InvertH & 0x7F7F7F7F) << 1) ^
                    ((((InvertH & 0x80808080) - ((InvertH & 0x80808080) >> 7)) & 0x1B1B1B1B));

                TableIndex = InvertX & 0x80808080;
                InvertD = ((InvertX & 0x7F7F7F7F) << 1) ^
                    ((TableIndex - (TableIndex >> 7)) & 0x1B1B1B1B);

                SupportRegister ^= InvertD;


                // The last word of round key y; when y = 13 this writes word 55, the last word
                // converted.
                ExpandedKey[y * 4 + 3] = (InvertH ^ InvertX ^ InvertD ^ ((InvertH ^ SupportRegister) << 24 | (InvertH ^ SupportRegister) >> 8) ^ ((InvertX ^ SupportRegister) << 16 | (InvertX ^ SupportRegister) >> 16) ^ (SupportRegister << 8 | SupportRegister >> 24));

            }

        }

    }

}

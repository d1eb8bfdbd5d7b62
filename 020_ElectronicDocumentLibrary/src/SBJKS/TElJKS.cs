/*
 * Reads, writes and edits a keystore in the JKS layout, held as a list of entries. Each entry is
 * either a protected private key with its certificate chain or a single trusted certificate.
 * Loading and saving walk the same record layout: magic, version, entry count, then per entry a
 * tag, alias, 64-bit timestamp and key or certificate data, and finally a 20-byte digest. Every
 * byte read or written goes through the ...ViaSha helpers, so the shared SHA-1 context, seeded
 * first with the store password and the whitening string, covers the whole body. Private key bytes
 * stay in protected form until GetPrivateKey unprotects them with a password-keyed SHA-1 keystream
 * and a SHA-1 check value.
 */
namespace SBJKS
{
    using System;
    using System.ComponentModel;
    using SBX509;
    using SBPKCS8;
    using System.Runtime.InteropServices;
    using SBUtils;
    using SBSHA;
    using System.IO;
    using System.Security.Cryptography;


    /// <summary>
    /// Format problems during load and save come back as the SB_JKS_* status codes rather than
    /// exceptions. Exceptions are raised only by the index and entry-kind checks in the public
    /// accessors.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    internal class TElJKS
    {
        /// <summary>
        /// Status codes returned by the load and save methods. Zero means success. Any other value
        /// means the method stopped at the first failing step and left behind whatever entries it
        /// had already appended or bytes it had already written.
        /// </summary>
        private const int SB_JKS_SUCCESS = 0;
        private const int SB_JKS_INVALID_MAGIC = 1;
        private const int SB_JKS_READ_ERROR = 2;
        private const int SB_JKS_WRITE_ERROR = 3;
        private const int SB_JKS_INVALID_VERSION = 4;
        private const int SB_JKS_INVALID_KEY = 5;
        private const int SB_JKS_INVALID_CERTTYPE = 6;
        /// <summary>
        /// Returned when the trailing 20 bytes differ from the running digest. A wrong store
        /// password and altered store data both end here, because the password bytes are the first
        /// input to the digest.
        /// </summary>
        private const int SB_JKS_INVALID_STORE_HMAC = 8;
        /// <summary>
        /// Returned only by SaveToBuffer, before anything is written, when the space left after
        /// BufferPos is smaller than GetSaveBufferSize.
        /// </summary>
        private const int SB_JKS_BUFFER_TOO_SMALL = 9;
        /// <summary>
        /// The only certificate type name these methods accept. Reading any other name gives
        /// SB_JKS_INVALID_CERTTYPE, and this name is the only one the save paths write.
        /// </summary>
        private const string SB_JKS_CERT_STORE_X509 = "X.509";
        /// <summary>
        /// Hashed into FSha right after the password bytes and before any store data, in all four
        /// load and save methods. Changing it would make every previously saved store fail the
        /// digest comparison.
        /// </summary>
        private const string SB_JKS_WD = "Mighty Aphrodite";

        /// <summary>
        /// One element per entry. A key entry is told apart from a trusted-certificate entry only
        /// by having a non-empty EncodedKey, never by a separate flag.
        /// </summary>
        private TEntry[] FEntries;
        /// <summary>
        /// Kept equal to the length of FEntries by every add and delete path. The loaders increment
        /// it before reading an entry, so a failed read still leaves that partly filled entry
        /// counted.
        /// </summary>
        private int FEntries_Count;
        /// <summary>
        /// Running SHA-1 shared by all the ViaSha helpers. Each public load or save reinitialises
        /// it at its start, so an instance can only run one load or save at a time.
        /// </summary>
        private TSHA1Context FSha;

        /// <summary>
        /// Reports true when the entry's EncodedKey holds any bytes. Every accessor below uses this
        /// test to decide whether an index names a key entry or a trusted-certificate entry. Index
        /// is only compared against FEntries_Count.
        /// </summary>
        protected bool GetIsPrivateKey(int Index)
        {
            if (Index >= FEntries_Count)
                throw new SBUtils.EZalreNoError("Index out of entries count!");
            return (FEntries[Index].EncodedKey != null) && (FEntries[Index].EncodedKey.Length != 0);
        }
        /// <summary>
        /// Returns the chain length, or zero for a null chain. For a trusted entry this is 1 after
        /// a load or after AddTrustedCertificate.
        /// </summary>
        protected int GetChainCount(int Index)
        {
            if (Index >= FEntries_Count)
                throw new SBUtils.EZalreNoError("Index out of entries count!");
            return (FEntries[Index].Certificate_Chain == null) ? 0 : FEntries[Index].Certificate_Chain.Length;
        }
        /// <summary>
        /// Reads one certificate record straight from the stream without hashing it. The method
        /// rebuilds the exact record bytes in Buffer and then hands them to LoadCertFromBuffer,
        /// which parses them again through LoadFromBufferViaSha. That way each record byte enters
        /// FSha exactly once. Record layout: 2-byte big-endian type-name length, the type name, a
        /// 4-byte big-endian certificate length, then the certificate bytes.
        /// </summary>
        private int LoadCertFromStream(Stream Stream, ref TElX509Certificate Cert)
        {
            int result;
            // Buffer accumulates the raw record in on-disk order, and Count is how many of its
            // bytes are filled so far. It starts with the two length bytes just read.
            byte[] Buffer = new byte[4];
            int Count = 2;
            if (Stream.Read(Buffer, 0, 2) != 2)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            string certType = "";
            // For example, the bytes 00 05 give a length of 5. Buffer then grows to 7 bytes and
            // the five name bytes are moved in at offset 2.
            int length = (int)__Global.BEData2Int(Buffer, 2);
            SBUtils.__Global.SetLength(ref Buffer, Count + length);
            byte[] chunk = new byte[length];
            if (Stream.Read(chunk, 0, length) != length)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            SBUtils.__Global.Move(chunk, 0, Buffer, Count, length);
            Count += length;
            certType = SBUtils.__Global.StringOfBytes(chunk);
            SBUtils.__Global.SetLength(ref Buffer, Count + 4);
            SBUtils.__Global.SetLength(ref chunk, 4);
            if (Stream.Read(chunk, 0, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            SBUtils.__Global.Move(chunk, 0, Buffer, Count, 4);
            Count += 4;
            // The length is taken from chunk, which holds only the four length bytes just read.
            // The same four bytes were already appended to Buffer above.
            length = (int)__Global.BEData2Int(chunk, 4);
            // The type name is checked before the certificate length is trusted. A record of any
            // other type is rejected without reading its body.
            if (certType == SB_JKS_CERT_STORE_X509)
            {
                // Rejects negative lengths and, on seekable streams, lengths beyond the remaining
                // bytes, all before allocating. The second test keeps Count + length within int.
                // For X.509 records Count is 11 here (2 + 5 + 4), so a length of int.MaxValue - 5
                // is refused.
                if (!CanReadFromStream(Stream, length) || (length > int.MaxValue - Count))
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                SBUtils.__Global.SetLength(ref Buffer, Count + length);
                SBUtils.__Global.SetLength(ref chunk, length);
                // A non-seekable stream can return fewer bytes than asked. Only readCount bytes
                // are moved in, and the mismatch is rejected just below.
                int readCount = Stream.Read(chunk, 0, length);
                SBUtils.__Global.Move(chunk, 0, Buffer, Count, readCount);
                Count += length;

                if (length != readCount)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                // Parsing restarts at offset 0 of the rebuilt record, and LoadCertFromBuffer
                // repeats the type-name check on the same bytes.
                int BufferPos = 0;
                result = LoadCertFromBuffer(Buffer, Count, ref BufferPos, ref Cert);
            }
            else
            {
                result = SB_JKS_INVALID_CERTTYPE;
            }
            return result;
        }

        /// <summary>
        /// Parses one certificate record at BufferPos, advances BufferPos past it and hashes every
        /// field into FSha. LoadFromBuffer calls it directly on the store bytes, and
        /// LoadCertFromStream calls it on a rebuilt record. Cert must already be an instance,
        /// because it is filled in place.
        /// </summary>
        private int LoadCertFromBuffer(byte[] Src_Buffer, int BufferSize, ref int BufferPos, ref TElX509Certificate Cert)
        {
            int result = SB_JKS_SUCCESS;
            byte[] Buffer = new byte[4];
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 2) != 2)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            string certType = "";
            int length = (int)__Global.BEData2Int(Buffer, 2);
            // Buffer is resized to exactly the name length, so StringOfBytes below sees only the
            // name bytes.
            SBUtils.__Global.SetLength(ref Buffer, length);
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, length) != length)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            certType = SBUtils.__Global.StringOfBytes(Buffer);
            SBUtils.__Global.SetLength(ref Buffer, 4);
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            length = (int)__Global.BEData2Int(Buffer, 4);
            if (certType == SB_JKS_CERT_STORE_X509)
            {
                // Bounds the certificate length against the bytes left between BufferPos and
                // BufferSize before the buffer is resized to it.
                if ((length < 0) || (length > BufferSize - BufferPos))
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                SBUtils.__Global.SetLength(ref Buffer, length);
                int readCount = LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, length);
                if (length != readCount)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                Cert.LoadFromBuffer(Buffer, 0, length);
            }
            else
            {
                result = SB_JKS_INVALID_CERTTYPE;
            }
            return result;
        }

        /// <summary>
        /// Writes one certificate record in the layout LoadCertFromBuffer reads, with every byte
        /// hashed. The record takes 2 + 5 + 4 + CertSize = 11 + CertSize bytes, which is the
        /// per-certificate figure GetSaveBufferSize adds.
        /// </summary>
        private int SaveCertToStream(Stream Stream, TElX509Certificate Cert)
        {
            int result = SB_JKS_SUCCESS;
            byte[] Buffer = new byte[4];
            string certType = SB_JKS_CERT_STORE_X509;
            __Global.Int2BEData((uint)certType.Length, ref Buffer, 2);
            if (SaveToStreamViaSha(Stream, ref Buffer, 2) != 2)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            byte[] data = SBUtils.__Global.BytesOfString(certType);
            if (SaveToStreamViaSha(Stream, ref data, (data != null) ? data.Length : 0) != certType.Length)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            // The certificate is serialised into a 32000-byte scratch buffer. CertSize passes that
            // capacity in, and its value after SaveToBuffer is what gets written as the length and
            // used as the byte count.
            SBUtils.__Global.SetLength(ref Buffer, 32000);
            int CertSize = 32000;
            Cert.SaveToBuffer(ref Buffer, ref CertSize);
            SBUtils.__Global.SetLength(ref data, 4);
            __Global.Int2BEData((uint)CertSize, ref data, 4);
            if (SaveToStreamViaSha(Stream, ref data, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            if (SaveToStreamViaSha(Stream, ref Buffer, CertSize) != CertSize)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            return result;
        }
        /// <summary>
        /// Same record as SaveCertToStream, written into DstBuffer at BufferPos, which is advanced.
        /// Room in DstBuffer comes from the GetSaveBufferSize check at the start of SaveToBuffer.
        /// </summary>
        private int SaveCertToBuffer(TElX509Certificate Cert, ref byte[] DstBuffer, int BufferSize, ref int BufferPos)
        {
            int result = SB_JKS_SUCCESS;
            byte[] Buffer = new byte[4];
            string certType = SB_JKS_CERT_STORE_X509;
            __Global.Int2BEData((uint)certType.Length, ref Buffer, 2);
            if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 2) != 2)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            byte[] data = SBUtils.__Global.BytesOfString(certType);
            if (SaveToBufferViaSha(data, ref DstBuffer, ref BufferPos, (data != null) ? data.Length : 0) != certType.Length)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            SBUtils.__Global.SetLength(ref Buffer, 32000);
            int CertSize = 32000;
            Cert.SaveToBuffer(ref Buffer, ref CertSize);
            SBUtils.__Global.SetLength(ref data, 4);
            __Global.Int2BEData((uint)CertSize, ref data, 4);
            if (SaveToBufferViaSha(data, ref DstBuffer, ref BufferPos, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, CertSize) != CertSize)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            return result;
        }

        /// <summary>
        /// Returns false for negative counts. Seekable streams must still hold Count bytes from
        /// Position. Non-seekable streams pass any non-negative count, so their short reads are
        /// caught later by comparing counts.
        /// </summary>
        private static bool CanReadFromStream(Stream Stream, int Count)
        {
            if (Count < 0)
                return false;
            return !Stream.CanSeek || (Count <= Stream.Length - Stream.Position);
        }

        /// <summary>
        /// Reads up to Count bytes and passes them to LoadFromBufferViaSha with BufferSize set to
        /// the bytes actually read. A short read therefore returns 0 and hashes nothing. For
        /// example, asking for 4 and getting 3 makes 4 &gt; 3 - 0 true, so the result is 0 and
        /// callers report SB_JKS_READ_ERROR. Buffer must already hold at least Count bytes.
        /// </summary>
        private int LoadFromStreamViaSha(Stream Stream, ref byte[] Buffer, int Count)
        {
            if (!CanReadFromStream(Stream, Count))
                return 0;
            byte[] data = new byte[Count];
            int readCount = Stream.Read(data, 0, Count);
            int Src_BufferPos = 0;
            int result = LoadFromBufferViaSha(data, readCount, ref Src_BufferPos, ref Buffer, Count);
            return result;
        }

        /// <summary>
        /// Hashes the first Count bytes of Buffer into FSha and then writes them. If Write throws,
        /// the result is 0 and callers map it to SB_JKS_WRITE_ERROR. FSha has already taken those
        /// bytes by then.
        /// </summary>
        private int SaveToStreamViaSha(Stream Stream, ref byte[] Buffer, int Count)
        {
            int result;
            byte[] data = new byte[Count];
            int DstBufferPos = 0;
            result = SaveToBufferViaSha(Buffer, ref data, ref DstBufferPos, Count);
            try
            {
                Stream.Write(data, 0, Count);
            }
            catch
            {
                result = 0;
            }
            return result;
        }

        /// <summary>
        /// Core read step. If the request is negative or runs past BufferSize, it returns 0 without
        /// hashing or moving BufferPos. Otherwise it copies Count bytes from BufferPos, hashes them
        /// into FSha, places them at offset 0 of Buffer and advances BufferPos. Callers must size
        /// Buffer to at least Count first.
        /// </summary>
        private int LoadFromBufferViaSha(byte[] Src_Buffer, int BufferSize, ref int BufferPos, ref byte[] Buffer, int Count)
        {
            int result;
            if ((Count < 0) || (BufferPos < 0) || (Count > BufferSize - BufferPos))
            {
                result =  0;
                return result;
            }
            byte[] dest = new byte[Count];
            SBUtils.__Global.Move(Src_Buffer, BufferPos, dest, 0, Count);
            SBSHA.__Global.HashSHA1(ref FSha, dest, (uint)Count);
            SBUtils.__Global.Move(dest, 0, Buffer, 0, Count);
            BufferPos = BufferPos + Count;
            result = Count;
            return result;
        }

        /// <summary>
        /// Core write step. It hashes Count bytes of Buffer into FSha, copies them to DstBuffer at
        /// BufferPos and advances BufferPos. It does no bounds check of its own, and whenever it
        /// returns, the result is Count.
        /// </summary>
        private int SaveToBufferViaSha(byte[] Buffer, ref byte[] DstBuffer, ref int BufferPos, int Count)
        {
            byte[] dest = new byte[Count];
            SBUtils.__Global.Move(Buffer, 0, dest, 0, Count);
            SBSHA.__Global.HashSHA1(ref FSha, dest, (uint)Count);
            SBUtils.__Global.Move(dest, 0, DstBuffer, BufferPos, Count);
            BufferPos = BufferPos + Count;
            int result = Count;
            return result;
        }

        /// <summary>
        /// Data is laid out as a 20-byte random block, the protected key bytes, then a 20-byte
        /// check value, so the plain key is Data.Length - 40 bytes (60 gives 20). Each round sets
        /// block = SHA1(Pass || block) and XORs it with up to 20 more data bytes. SHA1(Pass || Key)
        /// must then equal the check value. A false result means a wrong password or damaged data,
        /// yet Key still holds the XOR output.
        /// </summary>
        private bool Decryptkey(byte[] Data, byte[] Pass, ref byte[] Key)
        {
            int position;
            byte[] block = new byte[20];
            byte[] checksum = new byte[20];
            byte[] digestBytes = new byte[20];
            // Data shorter than 40 bytes cannot hold the random block and the check value, so the
            // method returns false and leaves Key untouched.
            if (((Data != null) ? Data.Length : 0) < 40)
                return false;
            Key = new byte[((Data != null) ? Data.Length : 0) - 40];
            SBUtils.__Global.Move(Data, 0, block, 0, 20);
            SBUtils.__Global.Move(Data, ((Data != null) ? Data.Length : 0) - 20, checksum, 0, 20);
            position = 0;
            TSHA1Context ctx = new TSHA1Context();
            // Worked case: 45 bytes of Data give a 5-byte Key. The first round produces 20
            // keystream bytes, of which only 5 are used, and the next pass reaches the check
            // value.
            do
            {
                // Reached once every key byte is filled. For exactly 40 bytes of Data this happens
                // immediately, and the check value is then computed over the password alone.
                if (position >= ((Key != null) ? Key.Length : 0))
                {
                    SBSHA.__Global.InitializeSHA1(ref ctx);
                    SBSHA.__Global.HashSHA1(ref ctx, Pass, (uint)((Pass != null) ? Pass.Length : 0));
                    SBSHA.__Global.HashSHA1(ref ctx, Key, (uint)((Key != null) ? Key.Length : 0));
                    TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref ctx);
                    digestBytes = SBUtils.__Global.StructureToByteArray(digest);
                    return SBUtils.__Global.CompareMem(checksum, digestBytes);
                }
                SBSHA.__Global.InitializeSHA1(ref ctx);
                SBSHA.__Global.HashSHA1(ref ctx, Pass, (uint)((Pass != null) ? Pass.Length : 0));
                SBSHA.__Global.HashSHA1(ref ctx, block, (uint)((block != null) ? block.Length : 0));
                TMessageDigest160 blockDigest = SBSHA.__Global.FinalizeSHA1(ref ctx);
                digestBytes = SBUtils.__Global.StructureToByteArray(blockDigest);
                SBUtils.__Global.Move(digestBytes, 0, block, 0, 20);
                for (int i = 0; i < ((block != null) ? block.Length : 0) && (position < ((Key != null) ? Key.Length : 0)); i++)
                {
                    // The data index is offset by 20 to step past the random block at the front of
                    // Data.
                    Key[position] = (byte)(block[i] ^ Data[position + 20]);
                    position++;
                }
            }
            while (true);
        }

        /// <summary>
        /// Inverse of Decryptkey with the same layout and chaining. A fresh random block is drawn
        /// on each call, so protecting the same key twice gives different bytes, but Decryptkey
        /// with the same Pass recovers both. Encrypted is replaced with a new array of Key.Length +
        /// 40 bytes, and the result is true on every return.
        /// </summary>
        private bool Encryptkey(byte[] Key, byte[] Pass, ref byte[] Encrypted)
        {
            int position;
            Encrypted = new byte[((Key != null) ? Key.Length : 0) + 40];
            byte[] block = new byte[20];

            using (RandomNumberGenerator rng = RandomNumberGenerator.Create())
            {
                // The random starting block is also stored as the first 20 output bytes, so
                // Decryptkey can rebuild the same keystream.
                rng.GetBytes(block);
            }
            SBUtils.__Global.Move(block, 0, Encrypted, 0, 20);
            position = 0;
            TSHA1Context ctx = new TSHA1Context();
            do
            {
                if (position >= ((Key != null) ? Key.Length : 0))
                {
                    SBSHA.__Global.InitializeSHA1(ref ctx);
                    SBSHA.__Global.HashSHA1(ref ctx, Pass, (uint)((Pass != null) ? Pass.Length : 0));
                    SBSHA.__Global.HashSHA1(ref ctx, Key, (uint)((Key != null) ? Key.Length : 0));
                    TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref ctx);
                    byte[] checksum = SBUtils.__Global.StructureToByteArray(digest);
                    // The check value over the plain key fills the last 20 bytes, which Decryptkey
                    // compares after unmasking.
                    SBUtils.__Global.Move(checksum, 0, Encrypted, ((Encrypted != null) ? Encrypted.Length : 0) - 20, 20);
                    return true;
                }
                SBSHA.__Global.InitializeSHA1(ref ctx);
                SBSHA.__Global.HashSHA1(ref ctx, Pass, (uint)((Pass != null) ? Pass.Length : 0));
                SBSHA.__Global.HashSHA1(ref ctx, block, (uint)((block != null) ? block.Length : 0));
                TMessageDigest160 blockDigest = SBSHA.__Global.FinalizeSHA1(ref ctx);
                byte[] digestBytes = SBUtils.__Global.StructureToByteArray(blockDigest);
                SBUtils.__Global.Move(digestBytes, 0, block, 0, 20);
                for (int i = 0; i < ((block != null) ? block.Length : 0) && (position < ((Key != null) ? Key.Length : 0)); i++)
                {
                    Encrypted[position + 20] = (byte)(block[i] ^ Key[position]);
                    position++;
                }
            }
            while (true);
        }
        #region Public methods
        /// <summary>
        /// Starts with no entries and FEntries_Count at zero.
        /// </summary>
        public TElJKS()
        {
            FEntries = new TEntry[0];
        }
        /// <summary>
        /// Parses a whole store from the stream and returns an SB_JKS_* code. Entries are appended
        /// after any already held, because FEntries is not cleared first. Every field is read
        /// through LoadFromStreamViaSha or LoadCertFromStream, so the digest covers the same bytes
        /// the writer hashed.
        /// </summary>
        public int LoadFromStream(Stream Stream, string JKS_Pass)
        {
            int result;
            byte[] Buffer = new byte[1024];
            // The digest is seeded with the password bytes from StringToUniBe and then the
            // whitening string. SaveToStream seeds it in the same order, which both sides must
            // keep for the trailer to match.
            SBSHA.__Global.InitializeSHA1(ref FSha);
            byte[] data = __Global.StringToUniBe(JKS_Pass);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            string whitening = SB_JKS_WD;
            data = SBUtils.__Global.BytesOfString(whitening);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            // The first four bytes must be FE ED FE ED; anything else is SB_JKS_INVALID_MAGIC.
            if (((Buffer[0] != 0xfe) || (Buffer[1] != 0xed)) || ((Buffer[2] != 0xfe) || (Buffer[3] != 0xed)))
            {
                result = SB_JKS_INVALID_MAGIC;
                return result;
            }
            if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            // Only the last byte of the 4-byte version field is checked, and it must be 2, which
            // is the value the save methods write.
            if (Buffer[3] != 2)
            {
                result = SB_JKS_INVALID_VERSION;
                return result;
            }
            if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            // The entry count is unsigned, and each iteration appends and defaults an entry before
            // reading its fields.
            uint entryCount = __Global.BEData2Int(Buffer, 4);
            for (uint i = 1; i <= entryCount; i++)
            {
                FEntries_Count++;
                object entries = FEntries;
                SBUtils.__Global.SetLength(ref entries, FEntries_Count);
                FEntries = entries as TEntry[];
                FEntries[FEntries_Count - 1].Certificate_Chain = new TElX509Certificate[0];
                FEntries[FEntries_Count - 1].EncodedKey = new byte[0];
                FEntries[FEntries_Count - 1].Alias = "";
                FEntries[FEntries_Count - 1].CreationDate = DateTime.Now;
                if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                // Tag 1 marks a key entry. Any other tag value is handled as a trusted entry
                // holding one certificate.
                bool isKeyEntry = __Global.BEData2Int(Buffer, 4) == 1;
                if (LoadFromStreamViaSha(Stream, ref Buffer, 2) != 2)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                // The alias length is a 2-byte field, so aliases run up to 65535 bytes. The alias
                // is converted before the read count is compared.
                int length = (int)__Global.BEData2Int(Buffer, 2);
                SBUtils.__Global.SetLength(ref data, length);
                string alias = "";
                int readCount = LoadFromStreamViaSha(Stream, ref data, length);
                alias = SBUtils.__Global.StringOfBytes(data);
                if (readCount != length)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                FEntries[FEntries_Count - 1].Alias = alias;
                if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                // The high word is sign-extended through the int cast before being shifted up 32
                // bits, and the low word is then added as an unsigned value.
                long timestamp = (int)__Global.BEData2Int(Buffer, 4);
                if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                timestamp = (timestamp << 0x20) + __Global.BEData2Int(Buffer, 4);
                // 0x5265c00 is 86,400,000, the milliseconds in a day. A timestamp of 90,000,000
                // gives days 1 and milliseconds 3,600,000, which is 1970-01-02 01:00:00.
                int days = (int)(timestamp / 0x5265c00L);
                int milliseconds = (int)(timestamp % 0x5265c00L);
                DateTime epoch = new DateTime(1970, 1, 1);
                FEntries[FEntries_Count - 1].CreationDate = __Global.IncDay(epoch, days);
                FEntries[FEntries_Count - 1].CreationDate = __Global.IncMilliSecond(FEntries[FEntries_Count - 1].CreationDate, milliseconds);
                if (isKeyEntry)
                {
                    TElPKCS8EncryptedPrivateKeyInfo info;
                    if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    length = (int)__Global.BEData2Int(Buffer, 4);
                    // The key length is checked against the stream before data is resized, so a
                    // huge length is refused without allocating.
                    if (!CanReadFromStream(Stream, length))
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    SBUtils.__Global.SetLength(ref data, length);
                    if (LoadFromStreamViaSha(Stream, ref data, length) != length)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    info = new TElPKCS8EncryptedPrivateKeyInfo();
                    // A non-zero result from the PKCS#8 parser becomes SB_JKS_INVALID_KEY. Only
                    // EncryptedData is kept as EncodedKey, and the algorithm fields are rebuilt
                    // with fixed values when saving.
                    if (info.LoadFromBuffer(data, 0, length) != 0)
                    {
                        result = SB_JKS_INVALID_KEY;
                        return result;
                    }
                    SBUtils.__Global.SetLength(ref FEntries[FEntries_Count - 1].EncodedKey, 0);
                    SBUtils.__Global.SetLength(ref FEntries[FEntries_Count - 1].EncodedKey, (info.EncryptedData != null) ? info.EncryptedData.Length : 0);
                    SBUtils.__Global.Move(info.EncryptedData, 0, FEntries[FEntries_Count - 1].EncodedKey, 0, (info.EncryptedData != null) ? info.EncryptedData.Length : 0);
                    if (LoadFromStreamViaSha(Stream, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    // Each counted certificate goes into a newly appended chain slot through
                    // LoadCertFromStream. A count of zero leaves a key entry with an empty chain.
                    int chainCount = (int)__Global.BEData2Int(Buffer, 4);
                    for (int j = 1; j <= chainCount; j++)
                    {
                        int chainLength = ((FEntries[FEntries_Count - 1].Certificate_Chain != null) ? FEntries[FEntries_Count - 1].Certificate_Chain.Length : 0) + 1;
                        object chain = FEntries[FEntries_Count - 1].Certificate_Chain;
                        SBUtils.__Global.SetLength(ref chain, chainLength);
                        FEntries[FEntries_Count - 1].Certificate_Chain = chain as TElX509Certificate[];
                        FEntries[FEntries_Count - 1].Certificate_Chain[chainLength - 1] = new TElX509Certificate((Component)null);
                        result = LoadCertFromStream(Stream, ref FEntries[FEntries_Count - 1].Certificate_Chain[chainLength - 1]);
                        if (result != SB_JKS_SUCCESS)
                        {
                            return result;
                        }
                    }
                }
                else
                {
                    // A trusted entry always gets a one-element chain.
                    object chain = FEntries[FEntries_Count - 1].Certificate_Chain;
                    SBUtils.__Global.SetLength(ref chain, 1);
                    FEntries[FEntries_Count - 1].Certificate_Chain = chain as TElX509Certificate[];
                    FEntries[FEntries_Count - 1].Certificate_Chain[0] = new TElX509Certificate((Component)null);
                    result = LoadCertFromStream(Stream, ref FEntries[FEntries_Count - 1].Certificate_Chain[0]);
                    if (result != SB_JKS_SUCCESS)
                    {
                        return result;
                    }
                }
            }
            // The digest is finalised after the last entry byte and before the trailer is read, so
            // the stored 20 bytes are compared against everything up to them.
            TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref FSha);
            SBUtils.__Global.SetLength(ref data, 20);
            data = SBUtils.__Global.StructureToByteArray(digest);
            SBUtils.__Global.SetLength(ref Buffer, 20);
            if (LoadFromStreamViaSha(Stream, ref Buffer, 20) != 20)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            if (SBUtils.__Global.CompareMem(data, Buffer))
            {
                result = SB_JKS_SUCCESS;
            }
            else
            {
                result = SB_JKS_INVALID_STORE_HMAC;
            }
            return result;
        }

        /// <summary>
        /// Same parse as LoadFromStream, but over Src_Buffer from BufferPos up to BufferSize. On
        /// success BufferPos ends just past the trailer. On failure it stays after the last field
        /// consumed.
        /// </summary>
        public int LoadFromBuffer(byte[] Src_Buffer, int BufferSize, ref int BufferPos, string JKS_Pass)
        {
            int result;
            byte[] Buffer = new byte[1024];
            SBSHA.__Global.InitializeSHA1(ref FSha);
            byte[] data = __Global.StringToUniBe(JKS_Pass);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            string whitening = SB_JKS_WD;
            data = SBUtils.__Global.BytesOfString(whitening);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            if (((Buffer[0] != 0xfe) || (Buffer[1] != 0xed)) || ((Buffer[2] != 0xfe) || (Buffer[3] != 0xed)))
            {
                result = SB_JKS_INVALID_MAGIC;
                return result;
            }
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            if (Buffer[3] != 2)
            {
                result = SB_JKS_INVALID_VERSION;
                return result;
            }
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            uint entryCount = __Global.BEData2Int(Buffer, 4);
            for (uint i = 1; i <= entryCount; i++)
            {
                FEntries_Count++;
                object entries = FEntries;
                SBUtils.__Global.SetLength(ref entries, FEntries_Count);
                FEntries = entries as TEntry[];
                FEntries[FEntries_Count - 1].Certificate_Chain = new TElX509Certificate[0];
                FEntries[FEntries_Count - 1].EncodedKey = new byte[0];
                FEntries[FEntries_Count - 1].Alias = "";
                FEntries[FEntries_Count - 1].CreationDate = DateTime.Now;
                if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                bool isKeyEntry = __Global.BEData2Int(Buffer, 4) == 1;
                if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 2) != 2)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                int length = (int)__Global.BEData2Int(Buffer, 2);
                SBUtils.__Global.SetLength(ref data, length);
                string alias = "";
                int readCount = LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref data, length);
                alias = SBUtils.__Global.StringOfBytes(data);
                if (readCount != length)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                FEntries[FEntries_Count - 1].Alias = alias;
                if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                long timestamp = (int)__Global.BEData2Int(Buffer, 4);
                if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_READ_ERROR;
                    return result;
                }
                timestamp = (timestamp << 0x20) + __Global.BEData2Int(Buffer, 4);
                int days = (int)(timestamp / 0x5265c00L);
                int milliseconds = (int)(timestamp % 0x5265c00L);
                DateTime epoch = new DateTime(1970, 1, 1);
                FEntries[FEntries_Count - 1].CreationDate = __Global.IncDay(epoch, days);
                FEntries[FEntries_Count - 1].CreationDate = __Global.IncMilliSecond(FEntries[FEntries_Count - 1].CreationDate, milliseconds);
                if (isKeyEntry)
                {
                    TElPKCS8EncryptedPrivateKeyInfo info;
                    if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    length = (int)__Global.BEData2Int(Buffer, 4);
                    // The key length is bounded by the bytes remaining before data is resized to
                    // it.
                    if ((length < 0) || (length > BufferSize - BufferPos))
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    SBUtils.__Global.SetLength(ref data, length);
                    if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref data, length) != length)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    info = new TElPKCS8EncryptedPrivateKeyInfo();
                    if (info.LoadFromBuffer(data, 0, length) != 0)
                    {
                        result = SB_JKS_INVALID_KEY;
                        return result;
                    }
                    SBUtils.__Global.SetLength(ref FEntries[FEntries_Count - 1].EncodedKey, 0);
                    SBUtils.__Global.SetLength(ref FEntries[FEntries_Count - 1].EncodedKey, (info.EncryptedData != null) ? info.EncryptedData.Length : 0);
                    SBUtils.__Global.Move(info.EncryptedData, 0, FEntries[FEntries_Count - 1].EncodedKey, 0, (info.EncryptedData != null) ? info.EncryptedData.Length : 0);
                    if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_READ_ERROR;
                        return result;
                    }
                    int chainCount = (int)__Global.BEData2Int(Buffer, 4);
                    for (int j = 1; j <= chainCount; j++)
                    {
                        int chainLength = ((FEntries[FEntries_Count - 1].Certificate_Chain != null) ? FEntries[FEntries_Count - 1].Certificate_Chain.Length : 0) + 1;
                        object chain = FEntries[FEntries_Count - 1].Certificate_Chain;
                        SBUtils.__Global.SetLength(ref chain, chainLength);
                        FEntries[FEntries_Count - 1].Certificate_Chain = chain as TElX509Certificate[];
                        FEntries[FEntries_Count - 1].Certificate_Chain[chainLength - 1] = new TElX509Certificate((Component)null);
                        // The length variable is reused here to hold the status code from
                        // LoadCertFromBuffer.
                        length = LoadCertFromBuffer(Src_Buffer, BufferSize, ref BufferPos, ref FEntries[FEntries_Count - 1].Certificate_Chain[chainLength - 1]);
                        if (length != SB_JKS_SUCCESS)
                        {
                            result = length;
                            return result;
                        }
                    }
                }
                else
                {
                    object chain = FEntries[FEntries_Count - 1].Certificate_Chain;
                    SBUtils.__Global.SetLength(ref chain, 1);
                    FEntries[FEntries_Count - 1].Certificate_Chain = chain as TElX509Certificate[];
                    FEntries[FEntries_Count - 1].Certificate_Chain[0] = new TElX509Certificate((Component)null);
                    result = LoadCertFromBuffer(Src_Buffer, BufferSize, ref BufferPos, ref FEntries[FEntries_Count - 1].Certificate_Chain[0]);
                    if (result != SB_JKS_SUCCESS)
                    {
                        return result;
                    }
                }
            }
            TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref FSha);
            SBUtils.__Global.SetLength(ref data, 20);
            data = SBUtils.__Global.StructureToByteArray(digest);
            SBUtils.__Global.SetLength(ref Buffer, 20);
            if (LoadFromBufferViaSha(Src_Buffer, BufferSize, ref BufferPos, ref Buffer, 20) != 20)
            {
                result = SB_JKS_READ_ERROR;
                return result;
            }
            if (SBUtils.__Global.CompareMem(data, Buffer))
            {
                result = SB_JKS_SUCCESS;
            }
            else
            {
                result = SB_JKS_INVALID_STORE_HMAC;
            }
            return result;
        }
        /// <summary>
        /// Computes how many bytes SaveToBuffer will write, without writing them. The header is 12
        /// bytes for magic, version and count. Each entry adds its alias plus 14 for tag, alias
        /// length and timestamp. Key entries add 8 more plus the encoded key size, and each
        /// certificate adds 11 plus its size. The trailer adds 20. Example: one trusted entry
        /// aliased "ca" with a 500-byte certificate gives 12 + 2 + 14 + 511 + 20 = 559.
        /// </summary>
        public int GetSaveBufferSize()
        {
            int size = 12;
            byte[] encoded = new byte[0];
            uint entryCount = (uint)FEntries_Count;
            for (uint i = 1; i <= entryCount; i++)
            {
                if ((FEntries[(int)(i - 1)].Alias == null) || (FEntries[(int)(i - 1)].Alias.Length == 0))
                {
                    // An empty alias is counted as the name the save methods will assign; entry 3
                    // counts "alias3", which is 6.
                    size += ("alias" + SBUtils.__Global.IntToStr((int)i)).Length;
                }
                else
                {
                    size += FEntries[(int)(i - 1)].Alias.Length;
                }
                size += 14;
                if ((FEntries[(int)(i - 1)].EncodedKey != null) && (FEntries[(int)(i - 1)].EncodedKey.Length != 0))
                {
                    size += 8;
                    TElPKCS8EncryptedPrivateKeyInfo info = new TElPKCS8EncryptedPrivateKeyInfo();
                    info.EncryptionAlgorithm = SBUtils.__Global.BytesOfString("");
                    info.EncryptionAlgorithmParams = SBUtils.__Global.BytesOfString("\x0005\0");
                    info.EncryptedData = FEntries[(int)(i - 1)].EncodedKey;
                    // The key size is found by actually encoding it into a scratch buffer of twice
                    // the key length and reading back encodedSize, mirroring the save methods.
                    int encodedSize = FEntries[(int)(i - 1)].EncodedKey.Length * 2;
                    SBUtils.__Global.SetLength(ref encoded, encodedSize);
                    info.SaveToBuffer(encoded, 0, ref encodedSize);
                    size += encodedSize;
                    int chainCount = (FEntries[(int)(i - 1)].Certificate_Chain != null) ? FEntries[(int)(i - 1)].Certificate_Chain.Length : 0;
                    for (int k = 1; k <= chainCount; k++)
                    {
                        size = (size + FEntries[(int)(i - 1)].Certificate_Chain[k - 1].CertificateSize) + 11;
                    }
                    continue;
                }
                // A trusted entry counts only its first certificate, matching what the save
                // methods write for it.
                size = (size + FEntries[(int)(i - 1)].Certificate_Chain[0].CertificateSize) + 11;
            }
            return (size + 20);
        }

        /// <summary>
        /// Writes the whole store and returns an SB_JKS_* code. As a side effect, any empty alias
        /// in FEntries is replaced with "alias" followed by the 1-based entry number, and that name
        /// stays on the entry afterwards.
        /// </summary>
        public int SaveToStream(Stream Stream, string JKS_Pass)
        {
            int result;
            byte[] Buffer = new byte[1024];
            SBSHA.__Global.InitializeSHA1(ref FSha);
            byte[] data = __Global.StringToUniBe(JKS_Pass);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            string whitening = SB_JKS_WD;
            data = SBUtils.__Global.BytesOfString(whitening);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            Buffer[0] = 0xfe;
            Buffer[1] = 0xed;
            Buffer[2] = 0xfe;
            Buffer[3] = 0xed;
            if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            // The version is written as a 4-byte big-endian 2, matching the loader's check of the
            // last byte.
            __Global.Int2BEData(2, ref Buffer, 4);
            if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            __Global.Int2BEData((uint)FEntries_Count, ref Buffer, 4);
            if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            uint entryCount = (uint)FEntries_Count;
            for (uint i = 1; i <= entryCount; i++)
            {
                // Tag 1 is written for key entries and 2 for trusted entries, using the same
                // non-empty EncodedKey test as GetIsPrivateKey.
                if ((FEntries[(int)(i - 1)].EncodedKey != null) && (FEntries[(int)(i - 1)].EncodedKey.Length > 0))
                {
                    __Global.Int2BEData(1, ref Buffer, 4);
                }
                else
                {
                    __Global.Int2BEData(2, ref Buffer, 4);
                }
                if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if ((FEntries[(int)(i - 1)].Alias == null) || (FEntries[(int)(i - 1)].Alias.Length == 0))
                {
                    FEntries[(int)(i - 1)].Alias = "alias" + SBUtils.__Global.IntToStr((int)i);
                }
                data = SBUtils.__Global.BytesOfString(FEntries[(int)(i - 1)].Alias);
                __Global.Int2BEData((uint)((data != null) ? data.Length : 0), ref Buffer, 2);
                if (SaveToStreamViaSha(Stream, ref Buffer, 2) != 2)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if (SaveToStreamViaSha(Stream, ref data, (data != null) ? data.Length : 0) != ((data != null) ? data.Length : 0))
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                DateTime epoch = new DateTime(1970, 1, 1);
                // Milliseconds since 1970-01-01 are computed as days * 86,400,000 plus the
                // millisecond of the day, then written as the high and then the low 32-bit word.
                // For 1970-01-02 01:00 this is 90,000,000, which gives a high word of 0.
                long days = __Global.DaysBetween(epoch, FEntries[(int)(i - 1)].CreationDate);
                long milliseconds = __Global.MilliSecondOfTheDay(FEntries[(int)(i - 1)].CreationDate);
                long timestamp = (days * 0x5265c00L) + milliseconds;
                __Global.Int2BEData((uint)(timestamp >> 0x20), ref Buffer, 4);
                if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                __Global.Int2BEData((uint)(timestamp & uint.MaxValue), ref Buffer, 4);
                if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if ((FEntries[(int)(i - 1)].EncodedKey != null) && (FEntries[(int)(i - 1)].EncodedKey.Length != 0))
                {
                    // A fresh PKCS#8 wrapper is built around the stored encrypted bytes with fixed
                    // algorithm fields. The scratch buffer is twice the key length, and
                    // encodedSize comes back as the bytes produced.
                    TElPKCS8EncryptedPrivateKeyInfo info = new TElPKCS8EncryptedPrivateKeyInfo();
                    info.EncryptionAlgorithm = SBUtils.__Global.BytesOfString("");
                    info.EncryptionAlgorithmParams = SBUtils.__Global.BytesOfString("\x0005\0");
                    info.EncryptedData = FEntries[(int)(i - 1)].EncodedKey;
                    int encodedSize = FEntries[(int)(i - 1)].EncodedKey.Length * 2;
                    SBUtils.__Global.SetLength(ref data, encodedSize);
                    info.SaveToBuffer(data, 0, ref encodedSize);
                    __Global.Int2BEData((uint)encodedSize, ref Buffer, 4);
                    if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    if (SaveToStreamViaSha(Stream, ref data, encodedSize) != encodedSize)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    // The chain count is written first, followed by one certificate record per
                    // chain element in order.
                    uint chainCount = (FEntries[(int)(i - 1)].Certificate_Chain != null) ? ((uint)FEntries[(int)(i - 1)].Certificate_Chain.Length) : 0;
                    __Global.Int2BEData(chainCount, ref Buffer, 4);
                    if (SaveToStreamViaSha(Stream, ref Buffer, 4) != 4)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    for (uint k = 1; k <= chainCount; k++)
                    {
                        encodedSize = SaveCertToStream(Stream, FEntries[(int)(i - 1)].Certificate_Chain[k - 1]);
                        if (encodedSize != SB_JKS_SUCCESS)
                        {
                            result = encodedSize;
                            return result;
                        }
                    }
                    continue;
                }
                // A trusted entry writes only Certificate_Chain[0].
                int certResult = SaveCertToStream(Stream, FEntries[(int)(i - 1)].Certificate_Chain[0]);
                if (certResult != SB_JKS_SUCCESS)
                {
                    result = certResult;
                    return result;
                }
            }
            // The trailer is the digest of everything written since the seed, and the reader
            // finalises at the same point before reading it.
            TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref FSha);
            SBUtils.__Global.SetLength(ref data, 20);
            data = SBUtils.__Global.StructureToByteArray(digest);
            if (SaveToStreamViaSha(Stream, ref data, 20) != 20)
            {
                result = SB_JKS_WRITE_ERROR;
            }
            else
            {
                result = SB_JKS_SUCCESS;
            }
            return result;
        }

        /// <summary>
        /// Writes the store into DstBuffer starting at BufferPos and leaves BufferPos just past the
        /// trailer. The room check runs first, before FSha or DstBuffer is touched. DstBuffer must
        /// really be at least BufferSize long, because the write helpers copy into it unchecked.
        /// </summary>
        public int SaveToBuffer(ref byte[] DstBuffer, int BufferSize, ref int BufferPos, string JKS_Pass)
        {
            int result;
            // Example: with BufferSize 1000, BufferPos 500 and a required 559 bytes, only 500
            // remain, so the method returns SB_JKS_BUFFER_TOO_SMALL and writes nothing.
            if ((BufferSize - BufferPos) < GetSaveBufferSize())
            {
                result = SB_JKS_BUFFER_TOO_SMALL;
                return result;
            }
            byte[] Buffer = new byte[1024];
            SBSHA.__Global.InitializeSHA1(ref FSha);
            byte[] data = __Global.StringToUniBe(JKS_Pass);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            string whitening = SB_JKS_WD;
            data = SBUtils.__Global.BytesOfString(whitening);
            SBSHA.__Global.HashSHA1(ref FSha, data, (uint)((data != null) ? data.Length : 0));
            Buffer[0] = 0xfe;
            Buffer[1] = 0xed;
            Buffer[2] = 0xfe;
            Buffer[3] = 0xed;
            if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            __Global.Int2BEData(2, ref Buffer, 4);
            if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            __Global.Int2BEData((uint)FEntries_Count, ref Buffer, 4);
            if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
            {
                result = SB_JKS_WRITE_ERROR;
                return result;
            }
            uint entryCount = (uint)FEntries_Count;
            for (uint i = 1; i <= entryCount; i++)
            {
                if ((FEntries[(int)(i - 1)].EncodedKey != null) && (FEntries[(int)(i - 1)].EncodedKey.Length > 0))
                {
                    __Global.Int2BEData(1, ref Buffer, 4);
                }
                else
                {
                    __Global.Int2BEData(2, ref Buffer, 4);
                }
                if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if ((FEntries[(int)(i - 1)].Alias == null) || (FEntries[(int)(i - 1)].Alias.Length == 0))
                {
                    FEntries[(int)(i - 1)].Alias = "alias" + SBUtils.__Global.IntToStr((int)i);
                }
                data = SBUtils.__Global.BytesOfString(FEntries[(int)(i - 1)].Alias);
                __Global.Int2BEData((uint)((data != null) ? data.Length : 0), ref Buffer, 2);
                if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 2) != 2)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if (SaveToBufferViaSha(data, ref DstBuffer, ref BufferPos, (data != null) ? data.Length : 0) != ((data != null) ? data.Length : 0))
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                DateTime epoch = new DateTime(1970, 1, 1);
                long days = __Global.DaysBetween(epoch, FEntries[(int)(i - 1)].CreationDate);
                long milliseconds = __Global.MilliSecondOfTheDay(FEntries[(int)(i - 1)].CreationDate);
                long timestamp = (days * 0x5265c00L) + milliseconds;
                __Global.Int2BEData((uint)(timestamp >> 0x20), ref Buffer, 4);
                if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                __Global.Int2BEData((uint)(timestamp & uint.MaxValue), ref Buffer, 4);
                if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
                {
                    result = SB_JKS_WRITE_ERROR;
                    return result;
                }
                if ((FEntries[(int)(i - 1)].EncodedKey != null) && (FEntries[(int)(i - 1)].EncodedKey.Length != 0))
                {
                    TElPKCS8EncryptedPrivateKeyInfo info = new TElPKCS8EncryptedPrivateKeyInfo();
                    info.EncryptionAlgorithm = SBUtils.__Global.BytesOfString("");
                    info.EncryptionAlgorithmParams = SBUtils.__Global.BytesOfString("\x0005\0");
                    info.EncryptedData = FEntries[(int)(i - 1)].EncodedKey;
                    int encodedSize = FEntries[(int)(i - 1)].EncodedKey.Length * 2;
                    SBUtils.__Global.SetLength(ref data, encodedSize);
                    info.SaveToBuffer(data, 0, ref encodedSize);
                    __Global.Int2BEData((uint)encodedSize, ref Buffer, 4);
                    if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    if (SaveToBufferViaSha(data, ref DstBuffer, ref BufferPos, encodedSize) != encodedSize)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    uint chainCount = (FEntries[(int)(i - 1)].Certificate_Chain != null) ? ((uint)FEntries[(int)(i - 1)].Certificate_Chain.Length) : 0;
                    __Global.Int2BEData(chainCount, ref Buffer, 4);
                    if (SaveToBufferViaSha(Buffer, ref DstBuffer, ref BufferPos, 4) != 4)
                    {
                        result = SB_JKS_WRITE_ERROR;
                        return result;
                    }
                    for (uint k = 1; k <= chainCount; k++)
                    {
                        // Each chain certificate is appended as an 11 + CertificateSize byte
                        // record, and the status code is kept in encodedSize.
                        encodedSize = SaveCertToBuffer(FEntries[(int)(i - 1)].Certificate_Chain[k - 1], ref DstBuffer, BufferSize - BufferPos, ref BufferPos);
                        if (encodedSize != SB_JKS_SUCCESS)
                        {
                            result = encodedSize;
                            return result;
                        }
                    }
                    continue;
                }
                int certResult = SaveCertToBuffer(FEntries[(int)(i - 1)].Certificate_Chain[0], ref DstBuffer, BufferSize - BufferPos, ref BufferPos);
                if (certResult != SB_JKS_SUCCESS)
                {
                    result = certResult;
                    return result;
                }
            }
            TMessageDigest160 digest = SBSHA.__Global.FinalizeSHA1(ref FSha);
            SBUtils.__Global.SetLength(ref data, 20);
            data = SBUtils.__Global.StructureToByteArray(digest);
            if (SaveToBufferViaSha(data, ref DstBuffer, ref BufferPos, 20) != 20)
            {
                result = SB_JKS_WRITE_ERROR;
            }
            else
            {
                result = SB_JKS_SUCCESS;
            }
            return result;
        }
        /// <summary>
        /// Throws for an index that is not a key entry. The password is converted with
        /// StringToUniBe, like the store password, before unprotecting. A false result means the
        /// check value did not match, and Key is replaced whenever EncodedKey is at least 40 bytes.
        /// </summary>
        public bool GetPrivateKey(int Index, string Pass, ref byte[] Key)
        {
            if (!GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a private key!");
            byte[] pass = __Global.StringToUniBe(Pass);
            return Decryptkey(FEntries[Index].EncodedKey, pass, ref Key);
        }

        /// <summary>
        /// Replaces the protected bytes of an existing key entry with a fresh encryption of Key
        /// under Pass. The chain, alias and date stay as they are, and the result is Encryptkey's,
        /// which is true.
        /// </summary>
        public bool SetPrivateKey(int Index, string Pass, byte[] Key)
        {
            if (!GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a private key!");
            byte[] pass = __Global.StringToUniBe(Pass);
            return Encryptkey(Key, pass, ref FEntries[Index].EncodedKey);
        }
        /// <summary>
        /// Appends a key entry with an empty chain, an empty alias and the current time, and
        /// returns the new count, so its index is the result minus 1. A null or empty Key leaves
        /// EncodedKey empty, and GetIsPrivateKey then reports that entry as not a key entry.
        /// </summary>
        public int AddPrivateKey(string Pass, byte[] Key)
        {
            byte[] pass = __Global.StringToUniBe(Pass);
            FEntries_Count++;
            object entries = FEntries;
            SBUtils.__Global.SetLength(ref entries, FEntries_Count);
            FEntries = entries as TEntry[];
            FEntries[FEntries_Count - 1].Certificate_Chain = new TElX509Certificate[0];
            // The array is pre-sized to key length + 40, and Encryptkey replaces it with its own
            // array of the same size.
            FEntries[FEntries_Count - 1].EncodedKey = new byte[((Key != null) ? Key.Length : 0) + 40];
            if (((Key != null) ? Key.Length : 0) == 0)
            {
                SBUtils.__Global.SetLength(ref FEntries[FEntries_Count - 1].EncodedKey, 0);
            }
            else
            {
                Encryptkey(Key, pass, ref FEntries[FEntries_Count - 1].EncodedKey);
            }
            FEntries[FEntries_Count - 1].Alias = "";
            FEntries[FEntries_Count - 1].CreationDate = DateTime.Now;
            return FEntries_Count;
        }
        /// <summary>
        /// Returns the stored chain instance itself, so changes made through it show up in later
        /// saves.
        /// </summary>
        public TElX509Certificate GetKeyCertificate(int Index, int Cert_Index)
        {
            if (!GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a private key!");
            if (Cert_Index >= GetChainCount(Index))
                throw new SBUtils.EZalreNoError("Cert number out of index!");
            return FEntries[Index].Certificate_Chain[Cert_Index];
        }

        /// <summary>
        /// Appends a new certificate instance filled by Cert.Clone, not Cert itself, and returns
        /// the new chain length.
        /// </summary>
        public int AddKeyCertificate(int Index, TElX509Certificate Cert)
        {
            if (!GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a private key!");
            object chain = FEntries[Index].Certificate_Chain;
            SBUtils.__Global.SetLength(ref chain, ((FEntries[Index].Certificate_Chain != null) ? FEntries[Index].Certificate_Chain.Length : 0) + 1);
            FEntries[Index].Certificate_Chain = chain as TElX509Certificate[];
            FEntries[Index].Certificate_Chain[((FEntries[Index].Certificate_Chain != null) ? FEntries[Index].Certificate_Chain.Length : 0) - 1] = new TElX509Certificate((Component)null);
            Cert.Clone(FEntries[Index].Certificate_Chain[((FEntries[Index].Certificate_Chain != null) ? FEntries[Index].Certificate_Chain.Length : 0) - 1], true);
            return ((FEntries[Index].Certificate_Chain != null) ? FEntries[Index].Certificate_Chain.Length : 0);
        }

        /// <summary>
        /// Removes one chain certificate by shifting the later ones down a slot and shrinking the
        /// array. For example, deleting index 0 from a chain of 3 moves the old elements 1 and 2 to
        /// 0 and 1.
        /// </summary>
        public void DelKeyCertificate(int Index, int Cert_Index)
        {

            if (!GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a private key!");
            if (Cert_Index >= GetChainCount(Index))
                throw new SBUtils.EZalreNoError("Cert number out of index!");
            int chainCount = GetChainCount(Index);
            int lastIndex = chainCount - 1;
            for (int i = Cert_Index + 1; i <= lastIndex; i++)
            {
                FEntries[Index].Certificate_Chain[i - 1] = FEntries[Index].Certificate_Chain[i];
            }
            object chain = FEntries[Index].Certificate_Chain;
            SBUtils.__Global.SetLength(ref chain, chainCount - 1);
            FEntries[Index].Certificate_Chain = chain as TElX509Certificate[];
        }
        /// <summary>
        /// Returns the first certificate of a trusted entry. It throws for a key entry or for an
        /// empty chain.
        /// </summary>
        public TElX509Certificate GetTrustedCertificate(int Index)
        {
            if (GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a trusted certificate!");
            if (GetChainCount(Index) == 0)
                throw new SBUtils.EZalreNoError("Cert number out of index!");
            return FEntries[Index].Certificate_Chain[0];
        }

        /// <summary>
        /// Appends a trusted entry holding a cloned copy of Cert, an empty key and alias, and the
        /// current time. It returns the new count, so the index is the result minus 1.
        /// </summary>
        public int AddTrustedCertificate(TElX509Certificate Cert)
        {
            FEntries_Count++;
            object entries = FEntries;
            SBUtils.__Global.SetLength(ref entries, FEntries_Count);
            FEntries = entries as TEntry[];
            FEntries[FEntries_Count - 1].Certificate_Chain = new TElX509Certificate[1];
            FEntries[FEntries_Count - 1].EncodedKey = new byte[0];
            FEntries[FEntries_Count - 1].Certificate_Chain[0] = new TElX509Certificate((Component)null);
            Cert.Clone(FEntries[FEntries_Count - 1].Certificate_Chain[0], true);
            FEntries[FEntries_Count - 1].Alias = "";
            FEntries[FEntries_Count - 1].CreationDate = DateTime.Now;
            return FEntries_Count;
        }

        /// <summary>
        /// Removes a trusted entry by shifting later entries down, so every following index drops
        /// by one. Key entries are refused with an exception.
        /// </summary>
        public void DelTrustedCertificate(int Index)
        {
            if (GetIsPrivateKey(Index))
                throw new SBUtils.EZalreNoError("Entry is not a trusted certificate!");
            int lastIndex = FEntries_Count - 1;
            for (int i = Index + 1; i <= lastIndex; i++)
            {
                FEntries[i - 1] = FEntries[i];
            }
            object entries = FEntries;
            SBUtils.__Global.SetLength(ref entries, FEntries_Count - 1);
            FEntries = entries as TEntry[];
            FEntries_Count--;
        }
        #endregion Public Methods

        #region Properties
        public int Entries_Count
        {
            get
            {
                return FEntries_Count;
            }
        }

        /// <summary>
        /// Exposes each entry's chain length under the indexer name PrivateKeyCert_Count, with the
        /// same index check as GetChainCount.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("PrivateKeyCert_Count")]
        public int this[int index]
        {
            get { return GetChainCount(index); }
        }

        /// <summary>
        /// Wraps GetIsPrivateKey and throws for an index at or past Entries_Count.
        /// </summary>
        public bool get_IsPrivateKey(int Index)
        {
            return GetIsPrivateKey(Index);
        }
        #endregion Properties
    }
}

/*
 * Builds PKCS#7 messages that encrypt data, either as enveloped data for the certificates in
 * CertStorage or as encrypted data under a caller-supplied symmetric key, from byte buffers or
 * from streams. Every Encrypt path follows the same order: AdjustKeyAndIVLengths sizes the key and
 * IV from Algorithm and BitsInKey, GenerateContentKey fills them from the seeded random generator,
 * then the algorithm OID and parameters are recorded, the content is encrypted, and the message is
 * saved. The certificate-based paths first run CalculateEstimatedSize, which resets Algorithm and
 * BitsInKey unless bit 0 of EncryptionOptions is set. Results are integer codes with 0 meaning
 * success, and buffer paths return 8196 with the needed size in OutSize when the output is too
 * small.
 */
using System;
using System.Text;

namespace SBMessages
{
    using System.Runtime.InteropServices;
    using System.ComponentModel;
    using System.Threading;
    using System.Security.Cryptography;
    using SBUtils;
    using System.IO;
    using SBRandom;
    using SBPKCS7;
    using SBSymmetricCrypto;
    using static SBUtils.__Global;
    /// <summary>
    /// Represents a document encryption engine.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElMessageEncryptor : TElMessageProcessor
    {
        /// <summary>
        /// Recipient certificates for the enveloped-data overloads. CalculateEstimatedSize walks
        /// every entry, and those overloads return 8199 when this is null or empty.
        /// </summary>
        private SBCustomCertStorage.TElCustomCertStorage FCertStorage;
        protected void SetCertStorage(SBCustomCertStorage.TElCustomCertStorage Value)
        {
            FCertStorage = Value;
        }

        /// <summary>
        /// Numeric algorithm identifier passed to the crypto factory, GetOIDByAlgorithm and the
        /// encrypting stream. 28676 and 28673 get their own key, IV and parameter handling. The
        /// constructor sets 28675.
        /// </summary>
        private int FAlgorithm;
        /// <summary>
        /// Requested key size in bits. It is read only when FAlgorithm is 28676 or 28673, and
        /// AdjustKeyAndIVLengths may rewrite it.
        /// </summary>
        private int FBitsInKey;
        /// <summary>
        /// Generates every key and IV. The constructor seeds it and Dispose frees it.
        /// </summary>
        private TElRandom FRandom;
        /// <summary>
        /// Copied into each new message's UseUndefSize before the message is built.
        /// </summary>
        private bool FUseUndefSize;
        private bool FUseImplicitContentEncoding;
        /// <summary>
        /// Only bit 0 is read, in CalculateEstimatedSize, where it blocks automatic algorithm
        /// selection.
        /// </summary>
        private short FEncryptionOptions;

        /// <summary>
        /// Obj is a by-value parameter, so FreeAndNil clears only this local copy. The caller's
        /// variable still holds the reference, and callers do not touch an object after passing it
        /// here.
        /// </summary>
        private static void FreeObject(object Obj)
        {
            FreeAndNil(ref Obj);
        }

        /// <summary>
        /// Keeps the current buffer lengths and fills them with random bytes, so
        /// AdjustKeyAndIVLengths must size them first. A null buffer is requested with length 0.
        /// </summary>
        protected void GenerateContentKey(ref byte[] KeyBuffer, ref byte[] IVBuffer)
        {
            FRandom.Generate(ref KeyBuffer, (KeyBuffer != null ? KeyBuffer.Length : 0));
            FRandom.Generate(ref IVBuffer, (IVBuffer != null ? IVBuffer.Length : 0));
        }

        /// <summary>
        /// Encrypts all of InBuffer in one call. On entry OutSize is the capacity of OutBuffer, and
        /// on return it is the number of bytes written. Returns false when the factory yields no
        /// engine or when anything throws, and callers turn that into 8201.
        /// </summary>
        protected bool EncryptContent(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, byte[] Key, byte[] IV)
        {
            bool result = true;
            try
            {
                TElSymmetricCryptoFactory Factory = new TElSymmetricCryptoFactory();
                TElSymmetricCrypto Engine;
                try
                {
                    TSBSymmetricCryptoMode mode;
                    // 28673 uses the factory's default mode, matching the empty IV
                    // AdjustKeyAndIVLengths gives it. Every other algorithm uses CBC.
                    if (this.FAlgorithm != 28673)
                        mode = TSBSymmetricCryptoMode.cmCBC;
                    else
                        mode = TSBSymmetricCryptoMode.cmDefault;
                    Engine = Factory.CreateInstance(FAlgorithm, mode);
                }
                finally
                {
                    // The factory is released right after CreateInstance, and the finally releases
                    // it even if creation throws.
                    FreeObject(Factory);
                }

                if (Engine != null)
                {
                    try
                    {
                        TElSymmetricKeyMaterial Keys = null;
                        try
                        {
                            // The key material carries the given Key and IV. The inner finally
                            // frees it before the outer one frees the engine.
                            Keys = new TElSymmetricKeyMaterial(null);
                            Keys.Key = Key;
                            Keys.IV = IV;
                            Engine.KeyMaterial = Keys;

                            // PKCS#5 padding adds between one byte and one full block. Callers
                            // therefore allocate the input length plus twice the IV length.
                            Engine.Padding = TSBSymmetricCipherPadding.cpPKCS5;
                            // Routes the engine's progress events to HandleProgress while this
                            // buffer is encrypted.
                            Engine.OnProgress += HandleProgress;
                            Engine.Encrypt(InBuffer, 0, InBuffer != null ? InBuffer.Length : 0, ref OutBuffer, 0, ref OutSize);
                        }
                        finally
                        {
                            FreeObject(Keys);
                        }
                    }
                    finally
                    {
                        FreeObject(Engine);
                    }
                }
                else
                    result = false;
            }
            catch {
                // Every exception from the factory, key setup or encryption is swallowed and
                // reported only as false.
                result = false;
            }
            return result;
        }

        /// <summary>
        /// KeyLen is in bytes. For example, a 16-byte key with an 8-byte IV takes the long branch
        /// and yields 16 bytes: a 2-byte outer prefix around 4 + 2 + 8 inner bytes.
        /// </summary>
        protected byte[] FillRC2Params(int KeyLen, byte[] IV)
        {
            byte[] Result;
            // A 4-byte key takes the short form, which is just the two fixed bytes followed by the
            // IV.
            if (KeyLen == 4)
                Result = (byte[])((TBufferTypeConst)"\x04\x08" + IV);
            else
            {
                // Three fixed bytes are followed by one byte taken from RC2KeyLength2Identifiers,
                // indexed by the key length in bits. A 16-byte key reads index 128.
                Result = (byte[])(TBufferTypeConst)("\x02\x02\x00" +
                    (char)__Global.RC2KeyLength2Identifiers[KeyLen * 8]);
                // Appends the same two fixed bytes and the IV that the short form uses.
                Result = (byte[])(Result + (TBufferTypeConst)"\x04\x08" + IV);
                // Wraps the whole buffer with a '0' byte and a single byte holding its length, so
                // the inner part must stay under 256 bytes.
                Result = (byte[])((TBufferTypeConst)'0' + (char)(Result != null ? Result.Length : 0) + Result);
            }
            return Result;
        }

        /// <summary>
        /// Always returns 28675 and sets Bits to 192, whatever Algs holds.
        /// </summary>
        protected int ChooseEncryptionAlgorithm(TSBLongwordPair[][] Algs, ref int Bits)
        {
            int Result = 28675;
            Bits = 192;
            return Result;
        }

        /// <summary>
        /// Only an explicit dispose frees the random generator. FDisposed makes repeated calls do
        /// nothing.
        /// </summary>
        protected override void Dispose(bool Disposing)
        {
            if (!FDisposed)
            {
                try
                {
                    if (Disposing)
                    {
                        // FreeAndNil needs a ref object variable, so the field goes through a
                        // local and the result is written back to it.
                        object Obj = FRandom;
                        FreeAndNil(ref Obj);
                        FRandom = Obj as TElRandom;
                    }
                    FDisposed = true;
                }
                finally
                {
                    // Base cleanup runs even if freeing the generator throws.
                    base.Dispose(Disposing);
                }
            }
        }

        /// <summary>
        /// Sets only the lengths of Key and IV, and GenerateContentKey fills them afterwards.
        /// Returns false only when the factory reports no default lengths for FAlgorithm, which
        /// callers turn into 8200.
        /// </summary>
        protected bool AdjustKeyAndIVLengths(ref byte[] Key, ref byte[] IV)
        {
            bool Result;
            if (FAlgorithm == 28676)
            {
                // BitsInKey is clamped and rounded down to whole bytes. For example, 300 becomes
                // 240 (a 30-byte key), 0 becomes 128 (16 bytes), and 100 becomes 96 (12 bytes).
                if (FBitsInKey > 255)
                    FBitsInKey = 240;
                if (FBitsInKey == 0)
                    FBitsInKey = 128;
                if (FBitsInKey % 8 != 0)
                    FBitsInKey = (FBitsInKey / 8) * 8;
                SetLength(ref Key, FBitsInKey >> 3);
                // This algorithm always gets an 8-byte IV.
                SetLength(ref IV, 8);
                Result = true;
            }
            else if (FAlgorithm == 28673)
            {
                if (FBitsInKey > 255)
                    FBitsInKey = 240;
                if (FBitsInKey == 0)
                    FBitsInKey = 128;
                if (FBitsInKey % 8 != 0)
                    FBitsInKey = (FBitsInKey / 8) * 8;
                SetLength(ref Key, FBitsInKey >> 3);
                // The IV is empty, matching the default-mode engine chosen in EncryptContent.
                SetLength(ref IV, 0);
                Result = true;
            }
            else
            {
                TElSymmetricCryptoFactory Factory = new TElSymmetricCryptoFactory();
                int key = 0, block = 0;
                try
                {
                    // Any other algorithm ignores BitsInKey and takes the factory's default key
                    // and block lengths, which are used directly as byte counts.
                    Result = Factory.GetDefaultKeyAndBlockLengths(FAlgorithm, ref key, ref block);
                }
                finally
                {
                    FreeObject(Factory);
                }
                if (Result)
                {
                    SetLength(ref Key, key);
                    SetLength(ref IV, block);
                }
            }
            return Result;
        }

        /// <summary>
        /// Computes an upper bound on the output size, and as a side effect may choose the
        /// algorithm. An exception here, such as from a null storage, is reported by callers as
        /// 8201.
        /// </summary>
        protected int CalculateEstimatedSize(int InSize)
        {
            int Result = 0;
            TSBLongwordPair[][] Algs = new TSBLongwordPair[0][];
            for (int i = 0, upper__ = FCertStorage.Count - 1; i <= upper__; i++)
            {
                int BitsInKey = 0;
                int BitsInMod = 0;
                byte[] KeyModulus = null;
                byte[] PublicExponent = null;

                // calculate given RSA parameters
                FCertStorage[i].GetRSAParams(
                   ref KeyModulus, ref BitsInMod, ref PublicExponent, ref BitsInKey);
                // Adds the modulus size in the units GetRSAParams returns it.
                Result += BitsInMod;
                // now calculate the issuer-dependent length

                for (int j = 0, upper_ = FCertStorage[i].IssuerRDN.Count - 1; j <= upper_; j++)
                {
                    // Each issuer RDN entry adds its OID length, its value length, and the
                    // certificate's serial number length, so the serial is counted once per entry.
                    Result += (FCertStorage[i].IssuerRDN.get_OIDs(j) != null ?
                        FCertStorage[i].IssuerRDN.get_OIDs(j).Length : 0) + (FCertStorage[i].IssuerRDN[j] != null ?
                        FCertStorage[i].IssuerRDN[j].Length : 0) + (FCertStorage[i].SerialNumber != null ? 
                        FCertStorage[i].SerialNumber.Length : 0);
                }

                // Adds a fixed 20 per issuer RDN entry.
                Result += FCertStorage[i].IssuerRDN.Count * 20;
            }
            // Unless bit 0 of EncryptionOptions is set, this overwrites Algorithm and BitsInKey
            // with 28675 and 192. This must run before AdjustKeyAndIVLengths.
            if ((1 & EncryptionOptions) == 0)
            {
                int BitsInKey = 0;
                int av = ChooseEncryptionAlgorithm(Algs, ref BitsInKey);
                FBitsInKey = BitsInKey;
                FAlgorithm = av;
            }
            // For example, one certificate with a 2048 modulus value, three RDN entries of OID 3
            // and value 10, and a 16-byte serial gives 2048 + 87 + 60. A 100-byte input then adds
            // 100 + 512, for a total of 2807.
            Result += InSize;
            Result += 512;
            return Result;
        }

        /// <summary>
        /// Picks the parameter bytes by algorithm. 28676 uses FillRC2Params, 28673 uses two fixed
        /// bytes, and anything else uses the byte 0x04, one byte holding the IV length, then the
        /// IV, so a 16-byte IV gives 18 bytes.
        /// </summary>
        protected void SetupAlgorithmParams(TElPKCS7EnvelopedData EnvData, byte[] Key, byte[] IV)
        {
            // adjusting params appropriately
            if (FAlgorithm == 28676)
            {
                EnvData.EncryptedContent.ContentEncryptionAlgorithmParams = FillRC2Params(Key != null ?
                    Key.Length : 0, IV);
            }
            else if (FAlgorithm == 28673)
            {
                EnvData.EncryptedContent.ContentEncryptionAlgorithmParams = BytesOfString("\x05\x00");
            }
            else
                EnvData.EncryptedContent.ContentEncryptionAlgorithmParams = 
                    (byte[])((TBufferTypeConst)'\x04' + (char)(IV != null ? IV.Length : 0) + IV);
        }

        /// <summary>
        /// Wraps Source so that reading it yields ciphertext. SourceCount is narrowed to int before
        /// it is passed on.
        /// </summary>
        protected Stream CreateEncryptingStream(Stream Source, long SourceCount, byte[] Key, byte[] IV)
        {
            Stream Result = new TElChunkedEncryptingStream(Source, FAlgorithm, Key, IV, (int)SourceCount);
            ((TElChunkedEncryptingStream)Result).OnProgress += OnEncStreamProgress;
            return Result;
        }

        /// <summary>
        /// Cancel is reset to false first, so encryption continues when no FOnProgress handler is
        /// set. A handler sees this encryptor as the sender.
        /// </summary>
        protected void OnEncStreamProgress(object Sender, long Total, long Current, ref bool Cancel)
        {
            Cancel = false;
            if (FOnProgress != null)
                FOnProgress(this, Total, Current, ref Cancel);
        }


        /// <summary>
        /// Seeds the generator and sets defaults. The default Algorithm of 28675 is the same value
        /// ChooseEncryptionAlgorithm picks.
        /// </summary>
        public TElMessageEncryptor(Component AOwner)
        {
            this.FRandom = new TElRandom();
            // generate seed
            byte[] seed = null;
            // A 32-byte seed is drawn from the operating system's cryptographic random source.
            SetLength(ref seed, 32);
            using (RNGCryptoServiceProvider Rng = new RNGCryptoServiceProvider())
                Rng.GetBytes(seed);
            FRandom.Randomize(seed);
            Algorithm = 28675;
            FUseUndefSize = true;
            FUseOAEP = false;
            this.FUseImplicitContentEncoding = false;
            FDisposed = false;
            FErrorInfo = "";
        }

        /// <summary>
        /// Creates a new encryptor.
        /// </summary>
        public TElMessageEncryptor()
            : this(null)
        {
        }

        /// <summary>
        /// Encrypts a buffer.
        /// </summary>
        /// <param name="InBuffer">A buffer containing input data</param>
        /// <param name="OutBuffer">A buffer containing encrypted data</param>
        /// <param name="OutSize">[in] A number of bytes in OutBuffer. [out] A number of bytes occupied
        /// in OutBuffer by encrypted document</param>
        /// <remarks>
        /// This method performs encryption of data given in InBuffer according to the specified certificate set and 
        /// encryption settings, and stores its result to OutBuffer. If the operation is successful, this method 
        /// returns 0. If the result buffer size specified by OutSize is too small to keep the whole result of 
        /// encryption, the method returns an output buffer overflow error code. In both cases, OutSize will contain the 
        /// required size of result buffer.
        /// </remarks>
        public int Encrypt(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize)
        {
            // Throws when the license does not include the PKI type. A nag screen and a 1.5-second
            // pause follow when the version is nonzero or the user name differs from the company
            // name.
            SBUtils.__Global.CheckLicenseKey();
            if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
                throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            if (SBUtils.__Global.GetVersion() != 0 || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            FErrorInfo = "";
            // Returns before any work when there are no certificates to encrypt to.
            if ((FCertStorage == null) || (FCertStorage.Count <= 0))
                return 8199;
            int EstimatedSize;
            try
            {
                // This runs before AdjustKeyAndIVLengths because it may change FAlgorithm and
                // FBitsInKey. On failure, OutSize is cleared and 8201 is returned.
                EstimatedSize = CalculateEstimatedSize(InBuffer != null ? InBuffer.Length : 0);
            }
            catch
            {
                OutSize = 0;
                return 8201;
            }
            // The caller can allocate OutSize bytes and call again. Nothing has been built at this
            // point.
            if (EstimatedSize > OutSize)
            {
                OutSize = EstimatedSize;
                return 8196;
            }
            TElPKCS7Message Message = new TElPKCS7Message();
            Message.UseUndefSize = FUseUndefSize;
            Message.ContentType = TSBPKCS7ContentType.ctEnvelopedData;
            TElPKCS7EnvelopedData EnvData = Message.EnvelopedData;
            EnvData.Version = 0;
            byte[] Key = null;
            byte[] IV = null;
            int Result;
            // 8200 means no key or IV lengths are known for the current algorithm.
            if (!AdjustKeyAndIVLengths(ref Key, ref IV))
            {
                Result = 8200;
                FreeObject(Message);
                return Result;
            }
            // The same key and IV serve every recipient.
            GenerateContentKey(ref Key, ref IV);
            int idx;
            TElPKCS7Recipient Rec;
            // fill recipients
            for (int i = 0, upper__ = FCertStorage.Count - 1; i <= upper__; i++)
            {
                // Each slot is added first and removed again if FillRecipient rejects that
                // certificate, so only accepted certificates stay.
                idx = EnvData.AddRecipient();
                Rec = EnvData[idx];
                if (!FillRecipient(Rec, FCertStorage[i], Key))
                    EnvData.RemoveRecipient(idx);
            }
            // if no valid recipients were added, signal the error
            if (EnvData.RecipientCount == 0)
            {
                FreeObject(Message);
                return 8199;
            }
            // The algorithm is recorded both on the enveloped data and as an OID on its encrypted
            // content.
            EnvData.ContentEncryptionAlgorithm = FAlgorithm;
            EnvData.EncryptedContent.ContentType = (byte[])SBPKCS7.__Global.SB_OID_PKCS7_DATA;
            EnvData.EncryptedContent.ContentEncryptionAlgorithm = SBUtils.__Global.GetOIDByAlgorithm(FAlgorithm);
            EnvData.EncryptedContent.UseImplicitContentEncoding = UseImplicitContentEncoding;
            SetupAlgorithmParams(EnvData, Key, IV);
            // For example, a 100-byte input with an 8-byte IV allocates 116 bytes, which covers at
            // most one block of padding. With an empty IV the buffer equals the input length.
            int size = (InBuffer != null ? InBuffer.Length : 0) + 2 * (IV != null ? IV.Length : 0);
            byte[] Encrypted = null;
            SetLength(ref Encrypted, size);
            if (!EncryptContent(InBuffer, ref Encrypted, ref size, Key, IV))
            {
                FreeObject(Message);
                return 8201;
            }
            // Trims the buffer to the bytes actually produced.
            SetLength(ref Encrypted, size);
            EnvData.EncryptedContent.EncryptedContent = Encrypted;
            Result = 0;
            // The estimate already passed, but a failed save is still reported with the same
            // too-small code.
            if (!Message.SaveToBuffer(ref OutBuffer, ref OutSize))
                Result = 8196;
            FreeObject(Message);
            return Result;
        }


        /// <summary>
        /// Symmetric encryption
        /// </summary>
        public int Encrypt(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, byte[] Key)
        {
            SBUtils.__Global.CheckLicenseKey();
            if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
                throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            if (SBUtils.__Global.GetVersion() != 0 || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            // The caller's key length is captured here for comparison with the length the
            // algorithm requires.
            int keylen = Key != null ? Key.Length : 0;
            FErrorInfo = "";
            // Predict the resulting output buffer size from a given input buffer size
            int minsize = 0;
            minsize += InBuffer != null ? InBuffer.Length : 0;
            // There are no recipients, so the estimate is the input length plus a fixed 400 bytes.
            minsize += 400;
            if (minsize > OutSize)
            {
                OutSize = minsize;
                return 8196;
            }
            TElPKCS7Message Message = new TElPKCS7Message();
            Message.UseUndefSize = FUseUndefSize;
            Message.ContentType = TSBPKCS7ContentType.ctEncryptedData;
            TElPKCS7EncryptedData EncData = Message.EncryptedData;
            EncData.Version = 0;
            byte[] Key_ = null;
            byte[] IV = null;
            int Result;
            // No estimate is run, so the current Algorithm and BitsInKey are used as set.
            if (!AdjustKeyAndIVLengths(ref Key_, ref IV))
            {
                Result = 8200;
                FreeObject(Message);
                return Result;
            }
            // Key must be exactly the computed length. For example, Algorithm 28676 with BitsInKey
            // 128 needs 16 bytes, otherwise 8202 is returned.
            if (keylen != (Key_ != null ? Key_.Length : 0))
            {
                Result = 8202;
                FreeObject(Message);
                return Result;
            }
            // The random IV is kept. The random key is then overwritten with the caller's bytes,
            // so this order must not be swapped.
            GenerateContentKey(ref Key_, ref IV);
            Move(Key, 0, Key_, 0, Key_ != null ? Key_.Length : 0);

            EncData.EncryptedContent.ContentType = (byte[])SBPKCS7.__Global.SB_OID_PKCS7_DATA;
            EncData.EncryptedContent.ContentEncryptionAlgorithm = SBUtils.__Global.GetOIDByAlgorithm(FAlgorithm);
            // These are the same parameter choices as SetupAlgorithmParams, applied to the
            // encrypted-data structure.
            if (FAlgorithm == 28676)
            {
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams = FillRC2Params(Key_ != null ?
                Key_.Length : 0, IV);
            }
            else if (FAlgorithm == 28673)
            {
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams = BytesOfString("\x05\x00");
            }
            else
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams = 
                    (byte[])((TBufferTypeConst)'\x04' + (char)
                    (IV != null ? IV.Length : 0) + IV);
            int size = ((InBuffer != null) ? InBuffer.Length : 0) + 2 * ((IV != null) ? IV.Length : 0);
            byte[] Encrypted = null;
            SetLength(ref Encrypted, size);
            if (!EncryptContent(InBuffer, ref Encrypted, ref size, Key_, IV))
            {
                FreeObject(Message);
                return 8201;
            }
            SetLength(ref Encrypted, size);
            EncData.EncryptedContent.EncryptedContent = Encrypted;
            Result = 0;
            if (!Message.SaveToBuffer(ref OutBuffer, ref OutSize))
                Result = 8196;
            FreeObject(Message);
            return Result;
        }

        /// <summary>
        /// Range overload: the slice InStartIndex..InStartIndex+InSize is copied, then the
        /// buffer-based enveloped Encrypt runs.
        /// </summary>
        public int Encrypt(byte[] InBuffer, int InStartIndex, int InSize,
            byte[] OutBuffer, int OutStartIndex, ref int OutSize)
        {
            byte[] InBuffer_ = CloneBuffer(InBuffer, InStartIndex, InSize);
            byte[] OutBuffer_ = null;
            // The temporary output gets the capacity the caller declared in OutSize.
            SetLength(ref OutBuffer_, OutSize);
            int Result = Encrypt(InBuffer_, ref OutBuffer_, ref OutSize);
            if (Result == 0)
                Move(OutBuffer_, 0, OutBuffer, OutStartIndex, OutSize);
            return Result;
        }

        public int Encrypt(byte[] InBuffer, int InStartIndex, int InSize,
            byte[] OutBuffer, int OutStartIndex, ref int OutSize, byte[] Key)
        {
            // This does the same slicing and copy-back as the overload above, but calls the
            // symmetric-key buffer Encrypt.
            byte[] InBuffer_ = CloneBuffer(InBuffer, InStartIndex, InSize);
            byte[] OutBuffer_ = null;
            SetLength(ref OutBuffer_, OutSize);
            int Result = Encrypt(InBuffer_, ref OutBuffer_, ref OutSize, Key);
            if (Result == 0)
                Move(OutBuffer_, 0, OutBuffer, OutStartIndex, OutSize);
            return Result;
        }

        /// <summary>
        /// Stream form of enveloped encryption. The ciphertext is produced while the message is
        /// written to OutStream.
        /// </summary>
        public int Encrypt(Stream InStream, Stream OutStream, [DefaultParameterValue(0)] long InCount)
        {
            SBUtils.__Global.CheckLicenseKey();
            if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
                throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            if (SBUtils.__Global.GetVersion() != 0 || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            FErrorInfo = "";
            if ((FCertStorage == null) || (FCertStorage.Count <= 0))
                return 8199;
            try
            {
                // The size is discarded. The call is kept for its algorithm selection, and an
                // exception still becomes 8201.
                CalculateEstimatedSize(0);
            }
            catch
            {
                return 8201;
            }
            TElPKCS7Message Message = new TElPKCS7Message();
            Message.UseUndefSize = FUseUndefSize;
            Message.ContentType = TSBPKCS7ContentType.ctEnvelopedData;
            TElPKCS7EnvelopedData EnvData = Message.EnvelopedData;
            EnvData.Version = 0;
            byte[] Key = null;
            byte[] IV = null;
            int Result;
            if (!AdjustKeyAndIVLengths(ref Key, ref IV))
            {
                Result = 8200;
                FreeObject(Message);
                return Result;
            }
            GenerateContentKey(ref Key, ref IV);
            for (int i = 0, upper__ = FCertStorage.Count - 1; i <= upper__; i++)
            {
                int idx = EnvData.AddRecipient();
                TElPKCS7Recipient Rec = EnvData[idx];
                if (!FillRecipient(Rec, FCertStorage[i], Key))
                    EnvData.RemoveRecipient(idx);
            }
            if (EnvData.RecipientCount == 0)
            {
                FreeObject(Message);
                return 8199;
            }
            EnvData.ContentEncryptionAlgorithm = FAlgorithm;
            EnvData.EncryptedContent.ContentType = (byte[])SBPKCS7.__Global.SB_OID_PKCS7_DATA;
            EnvData.EncryptedContent.ContentEncryptionAlgorithm = SBUtils.__Global.GetOIDByAlgorithm(FAlgorithm);
            EnvData.EncryptedContent.UseImplicitContentEncoding = UseImplicitContentEncoding;
            SetupAlgorithmParams(EnvData, Key, IV);
            // set up encrypting stream
            try
            {
                // InCount goes straight to the encrypting stream.
                Stream EncStream = CreateEncryptingStream(InStream, InCount, Key, IV);
                if (EncStream != null)
                {
                    try
                    {
                        // The data source reads the whole encrypting stream from position 0, so
                        // encryption happens during SaveToStream.
                        EnvData.EncryptedContent.DataSource.Init(EncStream, 0, EncStream.Length);
                        try
                        {
                            Message.SaveToStream(OutStream);
                            Result = 0;
                        }
                        catch
                        {
                            // 8213 marks a failure while writing the message. Failures while
                            // creating or attaching the stream give 8200.
                            Result = 8213;
                        }
                    }
                    finally
                    {
                        // The encrypting stream is freed before the message, once saving has
                        // finished or failed.
                        FreeObject(EncStream);
                    }
                }
                else
                    Result = 8200;
            }
            catch
            {
                Result = 8200;
            }
            FreeObject(Message);
            return Result;
        }


        /// <summary>
        /// Stream form of symmetric encryption. There is no size check and no algorithm selection,
        /// so Algorithm and BitsInKey apply as set.
        /// </summary>
        public int Encrypt(Stream InStream, Stream OutStream, byte[] Key, [DefaultParameterValue(0)] long InCount)
        {
            SBUtils.__Global.CheckLicenseKey();
            if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
                throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            if (SBUtils.__Global.GetVersion() != 0 || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            int keylen = Key != null ? Key.Length : 0;
            FErrorInfo = "";
            TElPKCS7Message Message = new TElPKCS7Message();
            Message.UseUndefSize = FUseUndefSize;
            Message.ContentType = TSBPKCS7ContentType.ctEncryptedData;
            TElPKCS7EncryptedData EncData = Message.EncryptedData;
            EncData.Version = 0;
            byte[] Key_ = null;
            byte[] IV = null;
            int Result;
            if (!AdjustKeyAndIVLengths(ref Key_, ref IV))
            {
                Result = 8200;
                FreeObject(Message);
                return Result;
            }
            // As in the buffer form, a Key whose length differs from the computed length is
            // rejected with 8202.
            if (keylen != (Key_ != null ? Key_.Length : 0))
            {
                Result = 8202;
                FreeObject(Message);
                return Result;
            }
            GenerateContentKey(ref Key_, ref IV);
            // The caller's key replaces the random one, while the random IV remains.
            Move(Key, 0, Key_, 0, Key_ != null ? Key_.Length : 0);
            EncData.EncryptedContent.ContentType = (byte[])SBPKCS7.__Global.SB_OID_PKCS7_DATA;
            EncData.EncryptedContent.ContentEncryptionAlgorithm = SBUtils.__Global.GetOIDByAlgorithm(FAlgorithm);
            if (FAlgorithm == 28676)
            {
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams =
                    FillRC2Params(Key_ != null ? Key_.Length : 0, IV);
            }
            else if (FAlgorithm == 28673)
            {
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams = 
                    BytesOfString("\x05\x00");
            }
            else
                EncData.EncryptedContent.ContentEncryptionAlgorithmParams = 
                    (byte[])((TBufferTypeConst)'\x04' + (char)
                    (IV != null ? IV.Length : 0) + IV);
            // set up encrypting stream
            try
            {
                // The stream encrypts with the caller's key in Key_, not the Key argument
                // directly.
                Stream EncStream = CreateEncryptingStream(InStream, InCount, Key_, IV);
                if (EncStream != null)
                {
                    try
                    {
                        EncData.EncryptedContent.DataSource.Init(EncStream, 0, EncStream.Length);
                        try
                        {
                            Message.SaveToStream(OutStream);
                            Result = 0;
                        }
                        catch
                        {
                            Result = 8213;
                        }
                    }
                    finally
                    {
                        FreeObject(EncStream);
                    }
                }
                else
                    Result = 8200;
            }
            catch
            {
                Result = 8200;
            }
            FreeObject(Message);
            return Result;
        }

        /// <summary>
        /// Only the certificate-based overloads read this storage.
        /// </summary>
        public SBCustomCertStorage.TElCustomCertStorage CertStorage
        {
            get
            {
                return FCertStorage;
            }
            set
            {
                SetCertStorage(value);
            }
        }

        /// <summary>
        /// Not validated when set. The certificate-based overloads replace it unless bit 0 of
        /// EncryptionOptions is set.
        /// </summary>
        public int Algorithm
        {
            get
            {
                return FAlgorithm;
            }
            set
            {
                FAlgorithm = value;
            }
        }

        /// <summary>
        /// Only 28676 and 28673 use it, and encrypting may clamp or round it.
        /// </summary>
        public int BitsInKey
        {
            get
            {
                return FBitsInKey;
            }
            set
            {
                FBitsInKey = value;
            }
        }

        /// <summary>
        /// Applied to every message built afterwards.
        /// </summary>
        public bool UseUndefSize
        {
            get
            {
                return FUseUndefSize;
            }
            set
            {
                FUseUndefSize = value;
            }
        }

        /// <summary>
        /// Only stored and returned here.
        /// </summary>
        public bool UseOAEP
        {
            get
            {
                return FUseOAEP;
            }
            set
            {
                FUseOAEP = value;
            }
        }
        /// <summary>
        /// Specifies additional options.
        /// </summary>
        public short EncryptionOptions
        {
            // Bit 0 set keeps the caller's Algorithm and BitsInKey during certificate-based
            // encryption.
            get
            {
                return FEncryptionOptions;
            }
            set
            {
                FEncryptionOptions = value;
            }
        }

        /// <summary>
        /// Only applied to enveloped data. The symmetric-key overloads do not read it.
        /// </summary>
        public bool UseImplicitContentEncoding
        {
            get
            {
                return FUseImplicitContentEncoding;
            }
            set
            {
                FUseImplicitContentEncoding = value;
            }
        }

    }
}

/*
 * Gathers X.509 helper constants and routines: container and key file format codes, error codes
 * that RaiseX509Error turns into EX509Error exceptions, and message strings.
 * ReadAlgorithmIdentifier parses an ASN.1 AlgorithmIdentifier into a parameters object chosen by
 * algorithm code, using AdjustInt to strip sign padding from integer parameters. PVK_DeriveKey and
 * PVK_CheckKey derive an RC4 key from a password and salt, then test it by decrypting a four-byte
 * header. OpenSystemStoreByName opens a Windows system certificate store by name, with a fallback
 * call.
 */
using System;
using System.Runtime.InteropServices;

using SBUtils;
using SBASN1Tree;

namespace SBX509
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class __Global
    {
        /// <summary>
        /// Certificate container format codes; the kff key file format codes below use the same
        /// numbers for their first four values.
        /// </summary>
        public const short cfUnknown = 0;
        public const short cfDER = 1;
        public const short cfPEM = 2;
        public const short cfPFX = 3;
        public const short cfSPC = 4;
        public const short kffUnknown = 0;
        public const short kffDER = 1;
        public const short kffPEM = 2;
        public const short kffPFX = 3;
        public const short kffPVK = 4;
        public const short kffNET = 5;

        // errors for TCustomCryptoProvider
        public const int SB_X509_ERROR_INVALID_PVK_FILE = 0x5001;
        public const int SB_X509_ERROR_INVALID_PASSWORD = 0x5002;
        public const int SB_X509_ERROR_NO_PRIVATE_KEY = 0x5003;
        public const int SB_X509_ERROR_UNSUPPORTED_ALGORITHM = 0x5004;
        public const int SB_X509_ERROR_INVALID_PRIVATE_KEY = 0x5005;
        public const int SB_X509_ERROR_INTERNAL_ERROR = 0x5006;
        public const int SB_X509_ERROR_BUFFER_TOO_SMALL = 0x5007;
        public const int SB_X509_ERROR_NO_CERTIFICATE = 0x5008;

        // binding type
        public const int BT_WINDOWS = 1;
        public const int BT_PKCS11 = 2;
        public const int BT_WAB = 4;
        public const int BT_OUTLOOK = 8;
        public const int BT_FILE = 16;
        // validation reason
        public const short vrBadData = 1;
        public const short vrRevoked = 2;
        public const short vrNotYetValid = 4;
        public const short vrExpired = 8;
        public const short vrInvalidSignature = 16;
        public const short vrUnknownCA = 32;

        internal const string sInvalidPVKFormat = "Invalid file format (possibly not a PVK?)";
        internal const string sIncorrectPassphrase = "Incorrect password";
        internal const string sNotEnoughBufferSpace = "Not enough buffer space";

        internal const string SInvalidtbsCert = "Invalid certificate data";
        internal const string SPrivateKeyNotFound = "Private key not found";
        internal const string SInvalidPointer = "Invalid pointer";
        internal const string SInvalidRequestSignature = "Invalid request signature";
        internal const string SUnknownAlgorithm = "Unknown algorithm";
        internal const string SInternalError = "Internal Error. Please contact MivaZo support for details.";
        internal const string SNoCertificateFound = "No certificate found";
        internal const string SInvalidCertificate = "No X.509 certificate data found";
        internal const string SInvalidPrivateKey = "No private key found";
        internal const string SInvalidAlgorithmIdentifier = "Invalid algorithm identifier";
        internal const string SCertAlgorithmMismatch = "Certificate algorithm mismatch";
        internal const string SInvalidPublicKeyAlgorithm = "Invalid public key algorithm";
        internal const string SCertIsNotBeingGenerated = "Certificate is not being generated (use BeginGenerate() method)";

        // PVK encryption/decryption
        public static byte[] PVK_DeriveKey(byte[] Password, byte[] Salt, bool AWeakMethod)
        {
            // Hashes the salt joined with the password using SHA-1 and returns a 16-byte key; the
            // length is taken from BT_FILE, which is 16. The weak method keeps only the first 5
            // digest bytes and zeroes the other 11. Otherwise the first 16 of the 20 digest bytes
            // are used. Example: digest bytes d0..d19 give d0..d4 followed by eleven zeros in weak
            // mode, or d0..d15 in normal mode.
            TMessageDigest160 Hash = SBSHA.__Global.HashSHA1((byte[])((TBufferTypeConst)Salt + Password));
            byte[] Result = null;
            SBUtils.__Global.SetLength(ref Result, BT_FILE);
            if (AWeakMethod)
            {
                SBUtils.__Global.Move(SBUtils.__Global.StructureToByteArray(Hash), 0, Result, 0, 5);
                SBUtils.__Global.ZeroMemory(Result, 5, 11);
            }
            else
                SBUtils.__Global.Move(SBUtils.__Global.StructureToByteArray(Hash), 0, Result, 0, Result.Length);
            return Result;
        }

        /// <summary>
        /// Throws EX509Error with the matching message for codes 0x5001 through 0x5007. Any other
        /// code, SB_X509_ERROR_NO_CERTIFICATE included, returns without throwing.
        /// </summary>
        public static void RaiseX509Error(int ErrorCode)
        {
            switch (ErrorCode)
            {
                case SB_X509_ERROR_INVALID_PVK_FILE: throw new EX509Error(sInvalidPVKFormat, ErrorCode, 0);
                case SB_X509_ERROR_INVALID_PASSWORD: throw new EX509Error(sIncorrectPassphrase, ErrorCode, 0);
                case SB_X509_ERROR_NO_PRIVATE_KEY: throw new EX509Error(SPrivateKeyNotFound, ErrorCode, 0);
                case SB_X509_ERROR_UNSUPPORTED_ALGORITHM: throw new EX509Error(SUnknownAlgorithm, ErrorCode, 0);
                case SB_X509_ERROR_INVALID_PRIVATE_KEY: throw new EX509Error(SInvalidPrivateKey, ErrorCode, 0);
                case SB_X509_ERROR_INTERNAL_ERROR: throw new EX509Error(SInternalError, ErrorCode, 0);
                case SB_X509_ERROR_BUFFER_TOO_SMALL: throw new EX509Error(sNotEnoughBufferSpace, ErrorCode, 0);
            }
        }

        /// <summary>
        /// Maps an AlgorithmIdentifier SEQUENCE to an encryption parameters object. Field 0 must be
        /// an OBJECT IDENTIFIER, and the optional field 1 is checked or parsed according to the
        /// algorithm code. EncParams is set to null first, so a code not handled by any branch
        /// returns null rather than throwing. Malformed parameters for a handled code throw
        /// EElCertificateException.
        /// </summary>
        internal static void ReadAlgorithmIdentifier(TElASN1ConstrainedTag Tag, ref TElEncryptionParameters EncParams)
        {
            const byte SB_ASN1_INTEGER = 2;
            const byte SB_ASN1_NULL = 5;
            const byte SB_ASN1_OBJECT = 6;
            const byte SB_ASN1_SEQUENCE = 48;
            const int SB_ALGORITHM_PK_DSS = 4;
            const int SB_ALGORITHM_SIG_DSS_SHA1 = 5;
            const int SB_ALGORITHM_PK_DH = 6;
            const int SB_ALGORITHM_SIG_RSA_PSS = 11;
            const int SB_ALGORITHM_PK_RSAES_OAEP = 12;
            const int SB_ALGORITHM_DGST_SHA1 = 28929;
            const int SB_ALGORITHM_MGF1 = 513;

            int Size;
            byte[] data = null;
            byte[] Algorithm;
            int SignAlgo;
            int HashAlgo = 0;
            int SaltSize = 0;
            int Trailer = 0;
            int MaskGen = 0;
            int MaskGenHashAlgo = 0;
            string Label1 = null;

            EncParams = null;
            if ((Tag.Count < 1) || (!Tag.GetField(0).CheckType(SB_ASN1_OBJECT, false)))
                throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);

            Algorithm = (Tag.GetField(0) as TElASN1SimpleTag).Content;
            SignAlgo = SBUtils.__Global.GetPKAlgorithmByOID(Algorithm);
            // When the public-key lookup yields 32767, the same OID is looked up as a signature
            // algorithm instead.
            if (SignAlgo == 32767)
                SignAlgo = SBUtils.__Global.GetSigAlgorithmByOID(Algorithm);

            // These codes yield TElRSAEncryptionParameters with no stored values. A second field
            // is allowed only as NULL or INTEGER, and fields after it are not checked.
            if ((SignAlgo == 0) || (SignAlgo == 1) || (SignAlgo == 2) || (SignAlgo == 3) ||
                (SignAlgo == 7) || (SignAlgo == 8) || (SignAlgo == 9) || (SignAlgo == 10) ||
                (SignAlgo == 13))
            {
                if ((Tag.Count >= 2) && !Tag.GetField(1).CheckType(SB_ASN1_NULL, false) && !Tag.GetField(1).CheckType(SB_ASN1_INTEGER, false))
                    throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);

                EncParams = new TElRSAEncryptionParameters();
            }
            else if (SignAlgo == SB_ALGORITHM_SIG_RSA_PSS)
            {
                Size = 0;
                // At most one parameter field may follow the OID.
                if (Tag.Count > 2)
                    throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);
                EncParams = new TElRSAPSSSignParameters();
                if (Tag.Count == 2)
                {
                    // SaveToBuffer is called twice: first with an empty buffer to learn the
                    // encoded size, then again after allocating that many bytes, to write the
                    // encoding that ReadPSSParams parses.
                    Tag.GetField(1).SaveToBuffer(ref data, ref Size);
                    SBUtils.__Global.SetLength(ref data, Size);
                    Tag.GetField(1).SaveToBuffer(ref data, ref Size);

                    if (!SBPublicKeyCrypto.TElRSAKeyMaterial.ReadPSSParams(data, 0, Size, ref HashAlgo, ref SaltSize, ref MaskGen, ref MaskGenHashAlgo, ref Trailer))
                        throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);
                }
                else
                {
                    // Without parameters the PSS defaults apply: SHA-1 hash, 20-byte salt, trailer
                    // field 1, and MGF1 with SHA-1.
                    SaltSize = 20;
                    HashAlgo = SB_ALGORITHM_DGST_SHA1;
                    Trailer = 1;
                    MaskGen = SB_ALGORITHM_MGF1;
                    MaskGenHashAlgo = SB_ALGORITHM_DGST_SHA1;
                }
                (EncParams as TElRSAPSSSignParameters).FSaltSize = SaltSize;
                (EncParams as TElRSAPSSSignParameters).FHashAlgorithm = HashAlgo;
                (EncParams as TElRSAPSSSignParameters).FTrailerField = Trailer;
                (EncParams as TElRSAPSSSignParameters).FMGF = MaskGen;
                (EncParams as TElRSAPSSSignParameters).FMGFHashAlgorithm = MaskGenHashAlgo;
            }
            else if (SignAlgo == SB_ALGORITHM_PK_RSAES_OAEP)
            {
                Size = 0;
                // OAEP parameters are parsed only when exactly two fields are present. Any other
                // count falls back to SHA-1, an empty label, and MGF1 with SHA-1.
                if (Tag.Count == 2)
                {
                    Tag.GetField(1).SaveToBuffer(ref data, ref Size);
                    SBUtils.__Global.SetLength(ref data, Size);
                    Tag.GetField(1).SaveToBuffer(ref data, ref Size);
                    EncParams = new TElRSAOAEPEncryptionParameters();
                    // ReadOAEPParams fills the hash, the mask hash and the label; the mask
                    // generation function itself is always set to MGF1 below.
                    if (!SBPublicKeyCrypto.TElRSAKeyMaterial.ReadOAEPParams(data, 0, Size, ref HashAlgo, ref MaskGenHashAlgo, ref Label1))
                        throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);
                }
                else
                {
                    EncParams = new TElRSAOAEPEncryptionParameters();
                    HashAlgo = SB_ALGORITHM_DGST_SHA1;
                    Label1 = "";
                    MaskGenHashAlgo = SB_ALGORITHM_DGST_SHA1;
                }
                (EncParams as TElRSAOAEPEncryptionParameters).FHashAlgorithm = HashAlgo;
                (EncParams as TElRSAOAEPEncryptionParameters).FStrLabel = Label1;
                (EncParams as TElRSAOAEPEncryptionParameters).FMGFHashAlgorithm = MaskGenHashAlgo;
                (EncParams as TElRSAOAEPEncryptionParameters).FMGF = SB_ALGORITHM_MGF1;
            }
            else if (SignAlgo == SB_ALGORITHM_PK_DSS)
            {
                // With parameters, field 1 must be a SEQUENCE of exactly three INTEGERs, stored as
                // P, Q and G in that order. With only the OID, an empty DSA parameters object is
                // returned. Any other field count throws.
                if (Tag.Count == 2)
                {
                    if (!(Tag.GetField(1).CheckType(SB_ASN1_SEQUENCE, true) &&
                          ((Tag.GetField(1) as TElASN1ConstrainedTag).Count == 3) &&
                          (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(0).CheckType(SB_ASN1_INTEGER, false) &&
                          (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(1).CheckType(SB_ASN1_INTEGER, false) &&
                          (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(2).CheckType(SB_ASN1_INTEGER, false)))
                        throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);

                    EncParams = new TElDSAEncryptionParameters();
                    (EncParams as TElDSAEncryptionParameters).P = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(0) as TElASN1SimpleTag).Content);
                    (EncParams as TElDSAEncryptionParameters).Q = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(1) as TElASN1SimpleTag).Content);
                    (EncParams as TElDSAEncryptionParameters).G = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(2) as TElASN1SimpleTag).Content);
                }
                else if (Tag.Count == 1)
                    EncParams = new TElDSAEncryptionParameters();
                else
                    throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);
            }
            else if (SignAlgo == SB_ALGORITHM_SIG_DSS_SHA1)
            {
                // The signature form accepts the OID alone or the OID followed by a NULL; either
                // way an empty DSA parameters object results.
                if (Tag.Count != 1)
                {
                    if (!((Tag.Count == 2) && Tag.GetField(0).CheckType(SB_ASN1_OBJECT, false) &&
                          Tag.GetField(1).CheckType(SB_ASN1_NULL, false)))
                        throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);

                    EncParams = new TElDSAEncryptionParameters();
                }
                else
                    EncParams = new TElDSAEncryptionParameters();
            }
            else if (SignAlgo == SB_ALGORITHM_PK_DH)
            {
                // Diffie-Hellman requires parameters: a SEQUENCE with at least three INTEGERs,
                // read in the order P, G, Q, which differs from the DSA order above. Elements past
                // the third are ignored.
                if (!((Tag.Count == 2) &&
                      Tag.GetField(1).CheckType(SB_ASN1_SEQUENCE, true) &&
                      ((Tag.GetField(1) as TElASN1ConstrainedTag).Count >= 3) &&
                      (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(0).CheckType(SB_ASN1_INTEGER, false) &&
                      (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(1).CheckType(SB_ASN1_INTEGER, false) &&
                      (Tag.GetField(1) as TElASN1ConstrainedTag).GetField(2).CheckType(SB_ASN1_INTEGER, false)))
                    throw new SBX509Ext.EElCertificateException(SInvalidAlgorithmIdentifier);

                EncParams = new TElDHEncryptionParameters();
                (EncParams as TElDHEncryptionParameters).P = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(0) as TElASN1SimpleTag).Content);
                (EncParams as TElDHEncryptionParameters).G = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(1) as TElASN1SimpleTag).Content);
                (EncParams as TElDHEncryptionParameters).Q = AdjustInt(((Tag.GetField(1) as TElASN1ConstrainedTag).GetField(2) as TElASN1SimpleTag).Content);
            }

            // Records the resolved algorithm code on whichever parameters object was built.
            if (EncParams != null)
                EncParams.FAlgorithm = SignAlgo;
        }

        /// <summary>
        /// Initialises the RC4 Context with Key, decrypts a copy of the four bytes at InStartIndex,
        /// and reports whether they equal a fixed Int32 value when read through BitConverter. The
        /// decrypted bytes are written to OutBuffer at OutStartIndex only on a match, so OutBuffer
        /// needs room for four bytes there. Context is passed by reference and has consumed four
        /// keystream bytes, so further decryption with it continues right after this header.
        /// </summary>
        internal static bool PVK_CheckKey(byte[] Key, byte[] InBuffer, int InStartIndex, ref byte[] OutBuffer, int OutStartIndex, ref SBRC4.TRC4Context Context)
        {
            SBRC4.__Global.Initialize(ref Context, Key);
            byte[] Temp = null;
            SBUtils.__Global.SetLength(ref Temp, 4);
            SBUtils.__Global.Move(InBuffer, InStartIndex, Temp, 0, 4);
            SBRC4.__Global.Decrypt(ref Context, Temp, ref Temp, 4u);
            bool Result = BitConverter.ToInt32(Temp, 0) == 0x32415352;
            if (Result)
                SBUtils.__Global.Move(Temp, 0, OutBuffer, OutStartIndex, 4);
            return Result;
        }

        /// <summary>
        /// Drops a single leading zero byte, such as the sign padding a DER INTEGER carries before
        /// a high first byte; any other input is returned as a copy. Example: {00, 80, 01} becomes
        /// {80, 01}, {00} becomes an empty array, and {00, 00, 05} becomes {00, 05} because only
        /// one byte is removed. {7F} is cloned unchanged.
        /// </summary>
        private static byte[] AdjustInt(byte[] IntBuf)
        {
            byte[] Result = null;
            int IntBufLength = IntBuf != null ? IntBuf.Length : 0;
            if ((IntBufLength > 0) && (IntBuf[0] == 0))
            {
                SBUtils.__Global.SetLength(ref Result, IntBufLength - 1);
                SBUtils.__Global.Move(IntBuf, 1, Result, 0, Result != null ? Result.Length : 0);
            }
            else
                Result = SBUtils.__Global.CloneBuffer(IntBuf);
            return Result;
        }

        /// <summary>
        /// Opens a Windows system certificate store. The access type selects the store location
        /// flag, with 0 for any unlisted value, and the store is opened through the System provider
        /// with X.509 and PKCS #7 encodings. If that yields a null handle, CertOpenSystemStore is
        /// tried with the bare name. The result may still be IntPtr.Zero when both calls fail.
        /// </summary>
        internal static IntPtr OpenSystemStoreByName(string Name, SBWinCertStorage.TSBStorageAccessType Access)
        {
            const uint CERT_SYSTEM_STORE_CURRENT_USER = 0x10000;
            const uint CERT_SYSTEM_STORE_LOCAL_MACHINE = 0x20000;
            const uint CERT_SYSTEM_STORE_CURRENT_SERVICE = 0x40000;
            const uint CERT_SYSTEM_STORE_SERVICES = 0x50000;
            const uint CERT_SYSTEM_STORE_USERS = 0x60000;
            const uint CERT_SYSTEM_STORE_CURRENT_USER_GROUP_POLICY = 0x70000;
            const uint CERT_SYSTEM_STORE_LOCAL_MACHINE_GROUP_POLICY = 0x80000;
            const uint CERT_SYSTEM_STORE_LOCAL_MACHINE_ENTERPRISE = 0x90000;
            const uint X509_ASN_ENCODING = 0x1;
            const uint PKCS_7_ASN_ENCODING = 0x10000;

            IntPtr PArgs;
            uint Flags;
            IntPtr Result;

            switch (Access)
            {
                case SBWinCertStorage.TSBStorageAccessType.atCurrentService: Flags = CERT_SYSTEM_STORE_CURRENT_SERVICE; break;
                case SBWinCertStorage.TSBStorageAccessType.atCurrentUser: Flags = CERT_SYSTEM_STORE_CURRENT_USER; break;
                case SBWinCertStorage.TSBStorageAccessType.atCurrentUserGroupPolicy: Flags = CERT_SYSTEM_STORE_CURRENT_USER_GROUP_POLICY; break;
                case SBWinCertStorage.TSBStorageAccessType.atLocalMachine: Flags = CERT_SYSTEM_STORE_LOCAL_MACHINE; break;
                case SBWinCertStorage.TSBStorageAccessType.atLocalMachineEnterprise: Flags = CERT_SYSTEM_STORE_LOCAL_MACHINE_ENTERPRISE; break;
                case SBWinCertStorage.TSBStorageAccessType.atLocalMachineGroupPolicy: Flags = CERT_SYSTEM_STORE_LOCAL_MACHINE_GROUP_POLICY; break;
                case SBWinCertStorage.TSBStorageAccessType.atServices: Flags = CERT_SYSTEM_STORE_SERVICES; break;
                case SBWinCertStorage.TSBStorageAccessType.atUsers: Flags = CERT_SYSTEM_STORE_USERS; break;
                default: Flags = 0; break;
            }

            // The provider takes the store name as a pointer to a UTF-16 string, so the name is
            // copied into COM task memory and freed in the finally block, even if the call throws.
            PArgs = System.Runtime.InteropServices.Marshal.StringToCoTaskMemUni(Name);
            try
            {
                Result = SBWinCrypt.__Global.CertOpenStore("System", X509_ASN_ENCODING | PKCS_7_ASN_ENCODING, 0u, Flags, PArgs);
            }
            finally
            {
                System.Runtime.InteropServices.Marshal.FreeCoTaskMem(PArgs);
            }

            if (Result == IntPtr.Zero)
            {
                Result = SBWinCrypt.__Global.CertOpenSystemStore(0u, Name);
            }

            return Result;
        }
    }
}

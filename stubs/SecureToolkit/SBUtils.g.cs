// Stand-in for the SBUtils unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBUtils
{
    using global::QUABELIO;
    using global::SBASN1;
    using global::SBASN1Tree;
    using global::SBCMS;
    using global::SBCRL;
    using global::SBCamellia;
    using global::SBConstants;
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInHash;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvDefault;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvUtils;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBDES;
    using global::SBDSA;
    using global::SBElgamal;
    using global::SBJKS;
    using global::SBMD;
    using global::SBMSKeyBlob;
    using global::SBMath;
    using global::SBMessages;
    using global::SBOCSPClient;
    using global::SBOCSPCommon;
    using global::SBOCSPServer;
    using global::SBPEM;
    using global::SBPKCS10;
    using global::SBPKCS11Base;
    using global::SBPKCS11CertStorage;
    using global::SBPKCS12;
    using global::SBPKCS5;
    using global::SBPKCS7;
    using global::SBPKCS7Utils;
    using global::SBPKCS8;
    using global::SBPKIAsync;
    using global::SBPKICommon;
    using global::SBPublicKeyCrypto;
    using global::SBRC2;
    using global::SBRC4;
    using global::SBRIPEMD;
    using global::SBRSA;
    using global::SBRabbit;
    using global::SBRevokedKeys;
    using global::SBSHA;
    using global::SBSHA2;
    using global::SBSMIMESignatures;
    using global::SBSRP;
    using global::SBSocket;
    using global::SBSymmetricCrypto;
    using global::SBTSPCommon;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial class ECertStorageError : Exception
    {
        public ECertStorageError() { }
        public ECertStorageError(dynamic a0) : base(Convert.ToString((object)a0)) { }
        public ECertStorageError(dynamic a0, dynamic a1, dynamic a2) : base(Convert.ToString((object)a0)) { }
        public dynamic ErrorCode;
    }
    public partial class EUnicodeError : Exception
    {
        public EUnicodeError() { }
        public EUnicodeError(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TMessageDigest128
    {
        public TMessageDigest128() { }
        public dynamic A;
        public dynamic B;
        public dynamic C;
        public dynamic D;
    }
    public partial class TMessageDigest160
    {
        public TMessageDigest160() { }
        public dynamic A;
        public dynamic B;
        public dynamic C;
        public dynamic D;
        public dynamic E;
    }
    public partial class TMessageDigest224
    {
        public TMessageDigest224() { }
    }
    public partial class TMessageDigest256
    {
        public TMessageDigest256() { }
    }
    public partial class TMessageDigest384
    {
        public TMessageDigest384() { }
    }
    public partial class TMessageDigest512
    {
        public TMessageDigest512() { }
    }
    public partial class TSBDisposableBase
    {
        public TSBDisposableBase() { }
        public dynamic FDestroying;
        public dynamic FDisposed;
        public dynamic fj;
        public dynamic m_disposed;
        protected virtual void Dispose(bool Disposing) { }
    }
    public partial class TSBDisposableObjectList
    {
        public void Dispose() { if (FOwnsObjects) foreach (var o in this) (o as IDisposable)?.Dispose(); Clear(); }
        private bool FOwnsObjects;
    }
    public partial class TSBLicenseTypes
    {
        public TSBLicenseTypes() { }
        public TSBLicenseTypes(dynamic a0) { }
        public static dynamic op_In(dynamic a0, dynamic a1) { throw Rechazo(); }
    }
    public partial class __Global
    {
        public static byte[] Copy(byte[] Buffer, int Index, int Count)
        {
            // Index counts from 0; Count stops at the end of the buffer.
            int length = Buffer == null ? 0 : Buffer.Length;
            if (Index < 0) Index = 0;
            if (Count > length - Index) Count = length - Index;
            if (Count <= 0) return new byte[0];
            byte[] result = new byte[Count];
            Array.Copy(Buffer, Index, result, 0, Count);
            return result;
        }
        public const int SB_CERT_ALGORITHM_DSA_SHA1 = 28932;
        public const int SB_CERT_ALGORITHM_ID_DH = 6;
        public const int SB_CERT_ALGORITHM_ID_MD2 = 28929;
        public const int SB_CERT_ALGORITHM_ID_MD5 = 28930;
        public const int SB_CERT_ALGORITHM_ID_RSAENCRYPTION = 28937;
        public const int SB_CERT_ALGORITHM_ID_SHA1 = 28931;
        public const int SB_CERT_ALGORITHM_ID_SHA224 = 28933;
        public const int SB_CERT_ALGORITHM_ID_SHA256 = 28934;
        public const int SB_CERT_ALGORITHM_ID_SHA384 = 28935;
        public const int SB_CERT_ALGORITHM_ID_SHA512 = 28936;
        public static dynamic xDER_INTEGER;
        public static dynamic AttemptShowMessageBox(dynamic a0) { throw Rechazo(); }
        public static dynamic CompareContent(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic CopyStream(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic Decode<T1,T3,T4>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic ExtractLicenseTypes(dynamic a0) { throw Rechazo(); }
        public static dynamic GetLengthInt(dynamic a0) { throw Rechazo(); }
        public static dynamic GetTickCount() { throw Rechazo(); }
        public static dynamic IntToStr(dynamic a0) { throw Rechazo(); }
        public static dynamic OIDToStr(dynamic a0) { throw Rechazo(); }
        public static dynamic PlaceIntToByteArray<T0>(ref T0 a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic SBCopy(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        // Resizes the array (or string) a0 to a1 elements, keeping those that fit; new elements are zero.
        public static dynamic SetLength<T0>(ref T0 a0, dynamic a1)
        {
            int n = a1;
            if (typeof(T0) == typeof(string) || a0 is string)
            {
                string s = (string)(object)a0 ?? "";
                a0 = (T0)(object)(s.Length >= n ? s.Substring(0, n) : s.PadRight(n, '\0'));
                return null;
            }
            Type t = typeof(T0).IsArray ? typeof(T0) : ((object)a0)?.GetType();
            Array viejo = (Array)(object)a0, nuevo = Array.CreateInstance(t.GetElementType(), n);
            if (viejo != null) Array.Copy(viejo, nuevo, Math.Min(viejo.Length, n));
            a0 = (T0)(object)nuevo;
            return null;
        }
        public static dynamic StrToIntDef(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic TickDiff(dynamic a0, dynamic a1) { throw Rechazo(); }
    }
}

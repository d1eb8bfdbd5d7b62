// Stand-in for the SBMD unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBMD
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
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial class TElStringConverter
    {
        public TElStringConverter() { }
        public dynamic DefCharset;
        public dynamic StrToUtf8(dynamic a0) { throw Rechazo(); }
        public dynamic StrToWideStr(dynamic a0) { throw Rechazo(); }
        public dynamic Utf8ToStr(dynamic a0) { throw Rechazo(); }
        public dynamic WideStrToStr(dynamic a0) { throw Rechazo(); }
    }
    public partial class TMD2Context
    {
        public TMD2Context() { }
        public dynamic BufSize;
        public dynamic Buffer;
        public dynamic Checksum;
        public dynamic Size;
        public dynamic State;
    }
    public partial class TMD5Context
    {
        public TMD5Context() { }
        public dynamic A;
        public dynamic B;
        public dynamic BufSize;
        public dynamic Buffer;
        public dynamic C;
        public dynamic D;
        public dynamic Size;
    }
    public partial class TMessageDigest224
    {
        public TMessageDigest224() { }
    }
    public partial class TMessageDigest256
    {
        public TMessageDigest256() { }
    }
    public partial class TMessageDigest320
    {
        public TMessageDigest320() { }
    }
    public partial class TMessageDigest384
    {
        public TMessageDigest384() { }
    }
    public partial class TMessageDigest512
    {
        public TMessageDigest512() { }
    }
    public partial class __Global
    {
        public static dynamic FinalizeMD2<T0>(ref T0 a0) { throw Rechazo(); }
        public static dynamic FinalizeMD5<T0>(ref T0 a0) { throw Rechazo(); }
        public static dynamic HashMD2(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic HashMD2<T0>(ref T0 a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic HashMD5(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic HashMD5<T0>(ref T0 a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic InitializeMD2<T0>(ref T0 a0) { throw Rechazo(); }
        public static dynamic InitializeMD5<T0>(ref T0 a0) { throw Rechazo(); }
    }
}

// Stand-in for the SBRSA unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBRSA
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
    public partial class __Global
    {
        public static dynamic DecodePrivateKey<T1,T2,T3,T4,T5,T6,T7,T8,T9,T10,T11,T12,T13,T14,T15,T16>(dynamic a0, ref T1 a1, ref T2 a2, ref T3 a3, ref T4 a4, ref T5 a5, ref T6 a6, ref T7 a7, ref T8 a8, ref T9 a9, ref T10 a10, ref T11 a11, ref T12 a12, ref T13 a13, ref T14 a14, ref T15 a15, ref T16 a16) { throw Rechazo(); }
        public static dynamic DecodePublicKey<T1,T2,T3,T4,T5>(dynamic a0, ref T1 a1, ref T2 a2, ref T3 a3, ref T4 a4, ref T5 a5, dynamic a6) { throw Rechazo(); }
        public static dynamic Decrypt<T3,T4>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic Decrypt<T2,T3>(dynamic a0, dynamic a1, ref T2 a2, ref T3 a3) { throw Rechazo(); }
        public static dynamic Encrypt<T3,T4>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic Sign<T2,T3>(dynamic a0, dynamic a1, ref T2 a2, ref T3 a3) { throw Rechazo(); }
    }
}

// Stand-in for the SBConstants unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBConstants
{
    using global::ElectronicDocumentLibrary.Base;
    using global::QUABELIO;
    using global::SBASN1;
    using global::SBASN1Tree;
    using global::SBCMS;
    using global::SBCRL;
    using global::SBCamellia;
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
    public partial class TElCRLExtensions
    {
        public TElCRLExtensions() { }
        public dynamic Included;
        public dynamic OtherCount;
        public dynamic LoadFromTag(dynamic a0) { throw Rechazo(); }
        public dynamic SaveToTag(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElRevocationItem
    {
        public TElRevocationItem() { }
        public dynamic Extensions;
        public dynamic FRevocationDate;
        public dynamic FSerialNumber;
        public dynamic RevocationDate;
        public dynamic SerialNumber;
    }
    public partial class Unit
    {
        public Unit() { }
        public const int SB_ALGORITHM_DGST_SHA1 = 28929;
    }
    public partial class __Global
    {
        public const int SB_ALGORITHM_CNT_3DES = 28958;
        public const int SB_ALGORITHM_CNT_AES128 = 28960;
        public const int SB_ALGORITHM_CNT_AES192 = 28961;
        public const int SB_ALGORITHM_CNT_AES256 = 28962;
        public const int SB_ALGORITHM_CNT_CAMELLIA128 = 28963;
        public const int SB_ALGORITHM_CNT_CAMELLIA192 = 28964;
        public const int SB_ALGORITHM_CNT_CAMELLIA256 = 28965;
        public const int SB_ALGORITHM_CNT_DES = 28959;
        public const int SB_ALGORITHM_CNT_RC2 = 28957;
        public const int SB_ALGORITHM_CNT_RC4 = 28673;
        public const int SB_ALGORITHM_CNT_SERPENT128 = 28966;
        public const int SB_ALGORITHM_CNT_SERPENT192 = 28967;
        public const int SB_ALGORITHM_CNT_SERPENT256 = 28968;
        public const int SB_ALGORITHM_DGST_CRC32 = 28977;
        public const int SB_ALGORITHM_DGST_MD2 = 28931;
        public const int SB_ALGORITHM_DGST_MD4 = 28949;
        public const int SB_ALGORITHM_DGST_MD5 = 28930;
        public const int SB_ALGORITHM_DGST_RIPEMD160 = 28937;
        public const int SB_ALGORITHM_DGST_SHA1 = 28929;
        public const int SB_ALGORITHM_DGST_SHA224 = 28935;
        public const int SB_ALGORITHM_DGST_SHA256 = 28932;
        public const int SB_ALGORITHM_DGST_SHA384 = 28933;
        public const int SB_ALGORITHM_DGST_SHA512 = 28934;
        public const int SB_ALGORITHM_DGST_SSL3 = 28969;
        public const int SB_ALGORITHM_MAC_HMAC_MD5 = 28976;
        public const int SB_ALGORITHM_MAC_HMAC_RIPEMD160 = 28975;
        public const int SB_ALGORITHM_MAC_HMAC_SHA1 = 28970;
        public const int SB_ALGORITHM_MAC_HMAC_SHA224 = 28971;
        public const int SB_ALGORITHM_MAC_HMAC_SHA256 = 28972;
        public const int SB_ALGORITHM_MAC_HMAC_SHA384 = 28973;
        public const int SB_ALGORITHM_MAC_HMAC_SHA512 = 28974;
        public const int SB_ALGORITHM_PKI_DH = 29703;
        public const int SB_ALGORITHM_PKI_DSA = 29698;
        public const int SB_ALGORITHM_PKI_RSA = 29697;
        public const int SB_ALGORITHM_UNKNOWN = 32767;
        public static readonly SBUtils.TBufferTypeConst SB_OID_RSAENCRYPTION = new SBUtils.TBufferTypeConst(new byte[] { 0x2A, 0x86, 0x48, 0x86, 0xF7, 0x0D, 0x01, 0x01, 0x01 });
        public static dynamic InputIsHash;
        public static dynamic KeyMaterial;
        public static dynamic SB_ALGORITHM_CNT_BLOWFISH;
        public static dynamic SB_ALGORITHM_CNT_CAST5;
        public static dynamic SB_ALGORITHM_CNT_RABBIT;
        public static dynamic SB_ALGORITHM_CNT_SEED;
        public static dynamic SB_ALGORITHM_GROUP_DIGEST;
        public static dynamic SB_ALGORITHM_GROUP_MAC;
        public static dynamic SB_ALGORITHM_GROUP_MASK;
        public static dynamic SB_ALGORITHM_GROUP_PKI;
        public static dynamic SB_ALGORITHM_GROUP_SYMMETRIC;
        public static dynamic SB_ASN1_OCTSTRING;
        public static dynamic SB_ASN1_SEQ;
        public static dynamic SB_CTXPROP_MGF_ALGORITHM;
        public static dynamic SB_CTXPROP_SALT_SIZE;
        public static dynamic SB_CTXPROP_TRAILER_FIELD;
        public static dynamic SB_KEYPROP_MGF_ALGORITHM;
        public static dynamic SB_KEYPROP_SALT_SIZE;
        public static dynamic SB_KEYPROP_STRLABEL;
        public static dynamic SB_KEYPROP_TRAILER_FIELD;
        public static dynamic SB_OID_AES128_CBC;
        public static dynamic SB_OID_AES192_CBC;
        public static dynamic SB_OID_AES256_CBC;
        public static dynamic SB_OID_ARCHIVETIMESTAMP;
        public static dynamic SB_OID_BLOWFISH_CBC;
        public static dynamic SB_OID_CAMELLIA128_CBC;
        public static dynamic SB_OID_CAMELLIA192_CBC;
        public static dynamic SB_OID_CAMELLIA256_CBC;
        public static dynamic SB_OID_CAST5_CBC;
        public static dynamic SB_OID_CERTCRLTIMESTAMP;
        public static dynamic SB_OID_CERTIFICATE_REFS;
        public static dynamic SB_OID_CERTIFICATE_VALUES;
        public static dynamic SB_OID_COMMITMENT_TYPE;
        public static dynamic SB_OID_CONTENT_HINTS;
        public static dynamic SB_OID_CONTENT_IDENTIFIER;
        public static dynamic SB_OID_CONTENT_REFERENCE;
        public static dynamic SB_OID_CONTENT_TYPE;
        public static dynamic SB_OID_COUNTER_SIGNATURE;
        public static dynamic SB_OID_DES_CBC;
        public static dynamic SB_OID_DES_EDE3_CBC;
        public static dynamic SB_OID_DH;
        public static dynamic SB_OID_DSA;
        public static dynamic SB_OID_DSA_ALT;
        public static dynamic SB_OID_DSA_SHA1;
        public static dynamic SB_OID_DSA_SHA1_ALT;
        public static dynamic SB_OID_EA_RSA;
        public static dynamic SB_OID_ESCTIMESTAMP;
        public static dynamic SB_OID_HMACSHA1;
        public static dynamic SB_OID_HMACSHA1_PKCS;
        public static dynamic SB_OID_HMACSHA224;
        public static dynamic SB_OID_HMACSHA256;
        public static dynamic SB_OID_HMACSHA384;
        public static dynamic SB_OID_HMACSHA512;
        public static dynamic SB_OID_IDENTITY;
        public static dynamic SB_OID_MD2;
        public static dynamic SB_OID_MD2_RSAENCRYPTION;
        public static dynamic SB_OID_MD4;
        public static dynamic SB_OID_MD5;
        public static dynamic SB_OID_MD5_RSAENCRYPTION;
        public static dynamic SB_OID_MESSAGE_DIGEST;
        public static dynamic SB_OID_MGF1;
        public static dynamic SB_OID_PBES2;
        public static dynamic SB_OID_PBE_MD2_DES;
        public static dynamic SB_OID_PBE_MD2_RC2;
        public static dynamic SB_OID_PBE_MD5_DES;
        public static dynamic SB_OID_PBE_MD5_RC2;
        public static dynamic SB_OID_PBE_SHA1_3DES;
        public static dynamic SB_OID_PBE_SHA1_DES;
        public static dynamic SB_OID_PBE_SHA1_RC2;
        public static dynamic SB_OID_PBE_SHA1_RC2_128;
        public static dynamic SB_OID_PBE_SHA1_RC2_40;
        public static dynamic SB_OID_PBE_SHA1_RC4_128;
        public static dynamic SB_OID_PBE_SHA1_RC4_40;
        public static dynamic SB_OID_PBKDF2;
        public static dynamic SB_OID_PKCS7_DATA;
        public static dynamic SB_OID_QT_CPS;
        public static dynamic SB_OID_QT_UNOTICE;
        public static dynamic SB_OID_RABBIT;
        public static dynamic SB_OID_RC2_CBC;
        public static dynamic SB_OID_RC4;
        public static dynamic SB_OID_REVOCATION_REFS;
        public static dynamic SB_OID_REVOCATION_VALUES;
        public static dynamic SB_OID_RIPEMD160;
        public static dynamic SB_OID_RSAOAEP;
        public static dynamic SB_OID_RSAPSS;
        public static dynamic SB_OID_RSASIGNATURE_RIPEMD160;
        public static dynamic SB_OID_SEED;
        public static dynamic SB_OID_SERPENT128_CBC;
        public static dynamic SB_OID_SERPENT192_CBC;
        public static dynamic SB_OID_SERPENT256_CBC;
        public static dynamic SB_OID_SHA1;
        public static dynamic SB_OID_SHA1_DSA;
        public static dynamic SB_OID_SHA1_RSA;
        public static dynamic SB_OID_SHA1_RSAENCRYPTION;
        public static dynamic SB_OID_SHA1_RSAENCRYPTION2;
        public static dynamic SB_OID_SHA224;
        public static dynamic SB_OID_SHA224_RSAENCRYPTION;
        public static dynamic SB_OID_SHA256;
        public static dynamic SB_OID_SHA256_RSAENCRYPTION;
        public static dynamic SB_OID_SHA384;
        public static dynamic SB_OID_SHA384_RSAENCRYPTION;
        public static dynamic SB_OID_SHA512;
        public static dynamic SB_OID_SHA512_RSAENCRYPTION;
        public static dynamic SB_OID_SIGNATURE_POLICY;
        public static dynamic SB_OID_SIGNER_LOCATION;
        public static dynamic SB_OID_SIGNING_CERTIFICATE;
        public static dynamic SB_OID_SIGNING_TIME;
        public static dynamic SB_OID_SSL3;
        public static dynamic SB_OID_TIMESTAMP_TOKEN;
        public static dynamic DecryptOAEP(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic DecryptOAEP<T10,T12>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, ref T10 a10, dynamic a11, ref T12 a12) { throw Rechazo(); }
        public static dynamic EncryptOAEP(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic EncryptOAEP(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic EncryptOAEP<T15>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, dynamic a10, dynamic a11, dynamic a12, dynamic a13, dynamic a14, ref T15 a15) { throw Rechazo(); }
        public static dynamic GetIntegerPropFromBuffer(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic GetSuitableCryptoProvider() { throw Rechazo(); }
        public static dynamic SignPSS(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic SignPSS<T8,T10>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, ref T8 a8, dynamic a9, ref T10 a10) { throw Rechazo(); }
        public static dynamic VerifyPSS(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, dynamic a10, dynamic a11, dynamic a12, dynamic a13) { throw Rechazo(); }
        public static dynamic WriteToOutput(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
    }
}

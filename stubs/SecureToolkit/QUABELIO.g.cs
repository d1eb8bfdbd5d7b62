// Stand-in for the QUABELIO unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace QUABELIO
{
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
    using global::SBPKCS11;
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
    public partial class Const
    {
        public Const() { }
        public const byte SB_ASN1_OBJECT = 6;
        public const int SB_ASN1_OCTETSTRING = 4;
        public const byte SB_ASN1_SEQUENCE = 48;
    }
    public partial class __Global : SBASN1Tree.__Global
    {
        public static dynamic ASN1_BIT_STRING;
        public static dynamic ASN1_BMPSTRING;
        public static dynamic ASN1_CONSTRUCTED;
        public static dynamic ASN1_IA5STRING;
        public static dynamic ASN1_INTEGER;
        public static dynamic ASN1_OBJECT_IDENTIFIER;
        public static dynamic ASN1_UTF8STRING;
        public static dynamic SB_ASN1_BIT_STRING;
        public static dynamic SB_OID_CERT_EXTENSIONS;
        public static dynamic SB_OID_CERT_EXTENSIONS_MS;
        public static dynamic SB_OID_TSTINFO;
        public static dynamic EnumToReasonFlag(dynamic a0) { throw Rechazo(); }
        public static dynamic GetBufferLen(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteA0(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteBitString(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteExplicit(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteGeneralizedTime(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteIA5String(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteInteger(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WriteNULL() { throw Rechazo(); }
        public static dynamic WriteOID(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteOctetString(dynamic a0) { throw Rechazo(); }
        public static dynamic WritePrimitive(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WritePrimitiveSeq(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WritePrintableString(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteSequence(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteSet(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteSize(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteStringPrimitive(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WriteUTCTime(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteUTF8String(dynamic a0) { throw Rechazo(); }
        public static dynamic WriteVisibleString(dynamic a0) { throw Rechazo(); }
    }
}

// Stand-in for the SBPKCS7 unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPKCS7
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
    public partial class TElPKCS7Issuer
    {
        public TElPKCS7Issuer() { }
        public dynamic Issuer;
        public dynamic SerialNumber;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElPKCS7Message
    {
        public TElPKCS7Message() { }
        public dynamic AuthenticatedData;
        public dynamic ContentType;
        public dynamic EncryptedData;
        public dynamic EnvelopedData;
        public dynamic NoOuterContentInfo;
        public dynamic SignedData;
        public dynamic UseUndefSize;
        public dynamic LoadFromBuffer(dynamic a0) { throw Rechazo(); }
        public dynamic LoadFromStream(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic SaveSignedData(dynamic a0) { throw Rechazo(); }
        public dynamic SaveToBuffer<T0,T1>(ref T0 a0, ref T1 a1) { throw Rechazo(); }
        public dynamic SaveToStream(dynamic a0) { throw Rechazo(); }
    }
    public partial class __Global : SBConstants.__Global
    {
        public static dynamic SB_OID_PKCS7_SIGNED_DATA;
        public static dynamic ProcessAlgorithmIdentifier<T1,T2>(dynamic a0, ref T1 a1, ref T2 a2, dynamic a3) { throw Rechazo(); }
        public static dynamic ProcessAttributes(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic ProcessSignerInfo(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic RaisePKCS7Error(dynamic a0) { throw Rechazo(); }
        public static dynamic SaveAlgorithmIdentifier(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic SaveSignerInfo(dynamic a0, dynamic a1) { throw Rechazo(); }
    }
}

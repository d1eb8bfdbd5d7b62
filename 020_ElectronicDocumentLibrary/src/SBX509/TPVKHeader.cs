/*
 * Declares a fixed header of six unsigned 32-bit fields with sequential, 1-byte packed layout, so
 * it can be marshalled to or from a byte stream without padding.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;


using SBMath;

using SBUtils;
using SBConstants;

using SBSchemaConst;

using QUABELIO;
using SBASN1Tree;

using SBRDN;
using SBX509;
using SBPublicKeyCrypto;

using SBCertValidation;

using SBCRL;
using SBCustomCertStorage;

using SBTypes;




using SBBlackbox;
using SBKeyStorage;

using SBMessages;
using SBMessageUtils;

using SBPKCS8;

using SBSHA;
using SBCryptoProv;








using SBDSA;
using SBRSA;
using SBDH;

using SBPrivateKeyInfo;
using SBPublicKeyInfo;


using SBX509Ext;
using SBStrUtils;


using SBECDSA;

using SBECGPublicKeyInfo;

using SBPGPKey;
using SBLDAPCertStorage;

using SBServerBaseAuthCerts;

using SBServerBaseAuthKeyIDs;

using SBPGPKeyring;
using SBPGPMessage;

using SBServerBaseControl;

using SBPGP;

using SBOTPUtils;

using SBOTPCalculator;


using SBHTTPConnectionServer;

using SBOpaqueCalculator;

using SBPassphraseCalculator;

using SBPKCS11;
using SBPKCS11CertStorage;
using SBPKCS11Base;

using SBInterfaceProv;

using SBPKCS11Templates;
using SBPKCS12;

using SBUser;

using SBGSSAPI;

using SBAuthKeyIDChecker;

using SBHashFunction;
using SBHMAC;
using SBPBE;

using SBPBKDF;
using SBPBKDF1;
using SBPBKDF2;
using SBRDNAttributes;


using SBOCSPClient;

using SBCryptoUIConst;

using SBHintCalculator;
using SBPubTemplates;

using SBPubKeyCalcUtils;


using SBCryptoUIEng;

using SBECPrivateKeyInfo;

using SBCAdES;

using SBOTPCert;


using SBStorageAdapters;
using SBPublicKeyOptions;

using SBSQLUtils;

using SBCMSStorageAdapters;


using SBPFX;


using SBPFXStorageAdapters;
using SBPFXUtils;

using SBServerLogUtils;

using SBScryptCommon;

using SBScryptCommonCalc;

using SBScryptCommonCalcSync;

using SBScryptCommonCalcAsync;

using SBPGPKeyPasswordCalculator;

using SBX509Comp;

/* external sdk additional declaration */
namespace SBX509
{
/// <summary>
/// Sequential layout with Pack = 1 keeps fields in declared order with no padding; since every
/// field is four bytes, the size is 24 and the offsets are magic 0, reserved 4, keytype 8,
/// encrypted 12, saltlen 16, keylen 20.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack = 1)]
public struct TPVKHeader
{

public UInt32 magic;
public UInt32 reserved;

public UInt32 keytype;
public UInt32 encrypted;
/// <summary>
/// Field order matters: moving a field changes every later offset and so the marshalled byte
/// layout.
/// </summary>
public UInt32 saltlen;
public UInt32 keylen;
}

}

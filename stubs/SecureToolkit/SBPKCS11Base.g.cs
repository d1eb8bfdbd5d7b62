// Stand-in for the SBPKCS11Base unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPKCS11Base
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
    using global::SBCryptoProvBuiltInSym;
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
    using global::Shared;
    using global::TALVADOR;
    public partial class EPKCS11ManagerError : Exception
    {
        public EPKCS11ManagerError() { }
        public EPKCS11ManagerError(dynamic a0) : base(Convert.ToString((object)a0)) { }
        public EPKCS11ManagerError(dynamic a0, dynamic a1, dynamic a2) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElPKCS11DataObject : SBPKCS11Base.TElPKCS11Object
    {
        public TElPKCS11DataObject() { }
        public TElPKCS11DataObject(dynamic a0) { }
        public dynamic Application;
        public dynamic Label_;
        public dynamic Value;
    }
    public partial class TElPKCS11Module
    {
        public TElPKCS11Module() { }
        public dynamic FHLib;
        public dynamic FInit;
        public dynamic FProviderDescription;
        public dynamic FSlotList;
        public dynamic HLib;
        public dynamic Name;
        public dynamic SlotCount;
        public dynamic UniqueID;
        public dynamic UseCount;
        public dynamic CloseSession(dynamic a0) { throw Rechazo(); }
        public dynamic Dispose() { throw Rechazo(); }
        public dynamic OpenSession(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic ReleaseSlots() { throw Rechazo(); }
        public dynamic get_Slot(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElPKCS11Object
    {
        public TElPKCS11Object() { }
        public TElPKCS11Object(dynamic a0) { }
        public dynamic FHandle;
        public dynamic Handle;
        protected internal virtual void LoadProperties() { }
    }
    public partial class TElPKCS11PublicKeyObject : SBPKCS11Base.TElPKCS11Object
    {
        public TElPKCS11PublicKeyObject() { }
        public TElPKCS11PublicKeyObject(dynamic a0) { }
    }
    public partial class TElPKCS11SlotInfo
    {
        public TElPKCS11SlotInfo() { }
        public dynamic ConsumerCount;
        public dynamic FConsumers;
        public dynamic FLoggedIn;
        public dynamic FModule;
        public dynamic FSlotID;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
        public dynamic AddConsumer(dynamic a0) { throw Rechazo(); }
        public dynamic PinNeeded() { throw Rechazo(); }
        public dynamic Refresh() { throw Rechazo(); }
        public dynamic RemoveConsumer(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElPKCS11StgCtx
    {
        public TElPKCS11StgCtx() { }
        public dynamic Cert;
        public dynamic Handle;
        public dynamic Hash;
        public dynamic KeyType;
        public dynamic PKHandle;
        public dynamic Session;
        public dynamic SlotInfo;
        public dynamic Dispose() { throw Rechazo(); }
        public dynamic SetCertStorageName() { throw Rechazo(); }
    }
    public partial class __Global
    {
        public const uint CKA_CERTIFICATE_TYPE = 128;
        public const uint CKA_ISSUER = 129;
        public const uint CKA_SERIAL_NUMBER = 130;
        public const uint CKA_SUBJECT = 257;
        public const uint CKA_VALUE = 17;
        public const int CKC_WTLS = 28945;
        public const uint CKC_X_509 = 0;
        public const int CKC_X_509_ATTR_CERT = 28944;
        public static dynamic ReadBinaryAttribute<T1>(dynamic a0, out T1 a1) { a1 = default; throw Rechazo(); }
        public static dynamic ReadBoolAttribute<T2>(dynamic a0, dynamic a1, out T2 a2) { a2 = default; throw Rechazo(); }
        public static dynamic ReadDateAttribute<T1>(dynamic a0, out T1 a1) { a1 = default; throw Rechazo(); }
        public static dynamic ReadIntAttribute<T2>(dynamic a0, dynamic a1, out T2 a2) { a2 = default; throw Rechazo(); }
        public static dynamic ReadStringAttribute<T2>(dynamic a0, dynamic a1, out T2 a2) { a2 = default; throw Rechazo(); }
        public static dynamic CKA_AC_ISSUER;
        public static dynamic CKA_ATTR_TYPES;
        public static dynamic CKA_END_DATE;
        public static dynamic CKA_OWNER;
        public static dynamic CKA_START_DATE;
        public static dynamic CKA_TRUSTED;
        public static dynamic CKC_VENDOR_DEFINED;
        public static dynamic CKR_OK;
        public static dynamic ModuleList;
        public static dynamic PKCS11NotifyCallback;
        public static dynamic PKCS11NotifyCallbackEvent;
        public static dynamic PKCS11NotifyCallbackEventPin;
        public static dynamic C_CloseSession(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic C_CreateObject<T4>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic C_DestroyObject(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic C_Finalize(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic C_FindObjects<T4>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic C_FindObjects<T2,T4>(dynamic a0, dynamic a1, ref T2 a2, dynamic a3, ref T4 a4) { throw Rechazo(); }
        public static dynamic C_FindObjectsFinal(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic C_FindObjectsInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic C_GetAttributeValue<T3>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, dynamic a4) { throw Rechazo(); }
        public static dynamic C_GetInfo<T1>(dynamic a0, ref T1 a1) { throw Rechazo(); }
        public static dynamic C_GetSessionInfo<T2>(dynamic a0, dynamic a1, ref T2 a2) { throw Rechazo(); }
        public static dynamic C_GetSlotList<T3>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3) { throw Rechazo(); }
        public static dynamic C_Login(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public static dynamic C_Logout(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic GetPKCS11String(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic LoadExternalModule<T1>(dynamic a0, ref T1 a1) { throw Rechazo(); }
        public static dynamic PKCS11AddAttribute<T0>(ref T0 a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic PKCS11CheckError(dynamic a0) { throw Rechazo(); }
        public static dynamic UnloadExternalModule(dynamic a0) { throw Rechazo(); }
    }
}

// Stand-in for the SBCryptoProv unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCryptoProv
{
    using global::QUABELIO;
    using global::SBASN1;
    using global::SBASN1Tree;
    using global::SBCMS;
    using global::SBCRL;
    using global::SBCamellia;
    using global::SBConstants;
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
    using global::SBRDN;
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
    using global::SBTSPClient;
    using global::SBTSPCommon;
    using global::SBThreading;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial class EElPKCS11CryptoProviderError : Exception
    {
        public EElPKCS11CryptoProviderError() { }
        public EElPKCS11CryptoProviderError(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElCryptoProviderManager
    {
        public TElCryptoProviderManager() { }
        public dynamic HashFunctionCryptoProvider;
        public dynamic PublicKeyCryptoProvider;
        public dynamic RandomizerCryptoProvider;
        public dynamic SymmetricKeyCryptoProvider;
    }
    public partial class TElCustomCryptoKey
    {
        public TElCustomCryptoKey() { }
        public TElCustomCryptoKey(dynamic a0) { }
        public dynamic Algorithm;
        public dynamic Bits;
        public dynamic CryptoProvider;
        public dynamic FDestroying;
        public dynamic IV;
        public dynamic IsExportable;
        public dynamic Value;
        protected virtual TElCustomCryptoKeyStorage GetKeyStorage() { throw Rechazo(); }
        protected virtual bool GetIsExportable() { throw Rechazo(); }
        protected virtual bool GetIsPersistent() { throw Rechazo(); }
        protected virtual bool GetIsPublic() { throw Rechazo(); }
        protected virtual bool GetIsSecret() { throw Rechazo(); }
        protected virtual bool GetIsValid() { throw Rechazo(); }
        protected virtual byte[] GetIV() { throw Rechazo(); }
        protected virtual byte[] GetValue() { throw Rechazo(); }
        protected virtual int GetAlgorithm() { throw Rechazo(); }
        protected virtual int GetBits() { throw Rechazo(); }
        protected virtual int GetMode() { throw Rechazo(); }
        protected virtual void Dispose(bool Disposing) { }
        protected virtual void SetIV(byte[] Value) { }
        protected virtual void SetMode(int Value) { }
        protected virtual void SetValue(byte[] Value) { }
        public virtual TElCustomCryptoKey Clone([DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { throw Rechazo(); }
        public virtual TElCustomCryptoKey ClonePublic([DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { throw Rechazo(); }
        public virtual TElCustomCryptoKey.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual bool AsyncOperationFinished() { throw Rechazo(); }
        public virtual byte[] GetKeyProp(byte[] PropID, [DefaultParameterValue(null)] byte[] Default) { throw Rechazo(); }
        public virtual void CancelPreparation() { }
        public virtual void ChangeAlgorithm(int Algorithm) { }
        public virtual void ClearPublic() { }
        public virtual void ClearSecret() { }
        public virtual void ExportPublic(ref byte[] Buffer, int StartIndex, ref int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { }
        public virtual void ExportSecret(ref byte[] Buffer, int StartIndex, ref int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { }
        public virtual void Generate(int Bits, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params, [DefaultParameterValue(null)] TSBProgressFunc ProgressFunc, [DefaultParameterValue(null)] object ProgressData) { }
        public virtual void ImportPublic(byte[] Buffer, int StartIndex, int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { }
        public virtual void ImportSecret(byte[] Buffer, int StartIndex, int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params) { }
        public virtual void PrepareForEncryption([DefaultParameterValue(false)] bool MultiUse) { }
        public virtual void PrepareForSigning([DefaultParameterValue(false)] bool MultiUse) { }
        public virtual void Reset() { }
        public virtual void SetKeyProp(byte[] PropID, byte[] Value) { }
        public partial class MetaClass
        {
            public MetaClass() { }
            public virtual System.Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new(TElCustomCryptoProvider CryptoProvider) { throw Rechazo(); }
        }
    }
    public partial class TElCustomCryptoProvider
    {
        public TElCustomCryptoProvider() { }
        public dynamic CreateKey(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic Decrypt(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic Decrypt<T6,T8>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, ref T6 a6, dynamic a7, ref T8 a8, dynamic a9, dynamic a10, dynamic a11) { throw Rechazo(); }
        public dynamic Decrypt<T7, T9>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, ref T7 a7, dynamic a8, ref T9 a9, dynamic a10, dynamic a11, dynamic a12) { throw Rechazo(); }
        public dynamic DecryptFinal() { throw Rechazo(); }
        public dynamic DecryptFinal<T1,T3>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic DecryptInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5) { throw Rechazo(); }
        public dynamic DecryptInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic DecryptKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public dynamic DecryptKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, dynamic a10) { throw Rechazo(); }
        public dynamic DecryptUpdate() { throw Rechazo(); }
        public dynamic DecryptUpdate<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6, dynamic a7, dynamic a8, dynamic a9) { throw Rechazo(); }
        public static dynamic DoSetAsDefault(dynamic a0) { throw Rechazo(); }
        public dynamic EncryptFinal() { throw Rechazo(); }
        public dynamic EncryptFinal<T1,T3>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic EncryptInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5) { throw Rechazo(); }
        public dynamic EncryptInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic EncryptUpdate() { throw Rechazo(); }
        public dynamic EncryptUpdate<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6, dynamic a7, dynamic a8, dynamic a9) { throw Rechazo(); }
        public dynamic GetAlgorithmClass(dynamic a0) { throw Rechazo(); }
        public dynamic GetAlgorithmClass(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic GetAlgorithmProperty(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic GetAlgorithmProperty(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic HashInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public dynamic IsAlgorithmSupported(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic IsAlgorithmSupported(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic ReleaseCryptoContext<T0>(ref T0 a0) { throw Rechazo(); }
        public dynamic ReleaseKey<T0>(ref T0 a0) { throw Rechazo(); }
        public dynamic SetProviderProp(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic Sign(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic Sign<T6,T8>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, ref T6 a6, dynamic a7, ref T8 a8, dynamic a9, dynamic a10, dynamic a11) { throw Rechazo(); }
        public dynamic SignFinal() { throw Rechazo(); }
        public dynamic SignFinal<T1,T3>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic SignUpdate() { throw Rechazo(); }
        public dynamic SignUpdate<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6, dynamic a7, dynamic a8, dynamic a9) { throw Rechazo(); }
        public dynamic VerifyFinal() { throw Rechazo(); }
        public dynamic VerifyFinal<T1,T3>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5) { throw Rechazo(); }
        public dynamic VerifyFinal<T1,T3>(dynamic a0, ref T1 a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        public dynamic VerifyUpdate() { throw Rechazo(); }
        public dynamic VerifyUpdate<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6, dynamic a7, dynamic a8, dynamic a9) { throw Rechazo(); }
        public partial class MetaClass
        {
            public MetaClass() { }
        }
    }
    public partial class TElPublicKeyComputationThread : SBThreading.TElThread
    {
        public TElPublicKeyComputationThread() { }
        public TElPublicKeyComputationThread(dynamic a0) { }
        public dynamic FBits;
        public dynamic FElgG;
        public dynamic FElgY;
        public dynamic FFinished;
    }
    public partial class TElSRPKeyMaterial
    {
        public TElSRPKeyMaterial() { }
        public dynamic A;
        public dynamic FSRPContext;
        public dynamic S;
        public dynamic GetS() { throw Rechazo(); }
    }
    public partial class __Global
    {
        public static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_OAEP = "oaep";
        public static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_PSS = "pss";
        public static dynamic CALG_3DES_ID;
        public static dynamic CALG_AES_128_ID;
        public static dynamic CALG_AES_192_ID;
        public static dynamic CALG_AES_256_ID;
        public static dynamic CALG_DES_ID;
        public static dynamic CALG_RC2_ID;
        public static dynamic CALG_RC4_ID;
        public static dynamic CALG_RSA_KEYX_ID;
        public static dynamic SB_ALGPROP_BLOCK_SIZE;
        public static dynamic SB_ALGPROP_DEFAULT_KEY_SIZE;
        public static dynamic SB_ALGPROP_DIGEST_SIZE;
        public static dynamic SB_CTXPROP_ALGORITHM_SCHEME;
        public static dynamic SB_CTXPROP_HASH_ALGORITHM;
        public static dynamic SB_CTXPROP_HASH_FUNC_OID;
        public static dynamic SB_CTXPROP_INPUT_IS_HASH;
        public static dynamic SB_CTXPROP_SKIP_KEYSTREAM_BYTES;
        public static dynamic SB_CTXPROP_USE_ALGORITHM_PREFIX;
        public static dynamic SB_KEYPROP_DH_G;
        public static dynamic SB_KEYPROP_DH_P;
        public static dynamic SB_KEYPROP_DH_PEER_Y;
        public static dynamic SB_KEYPROP_DH_X;
        public static dynamic SB_KEYPROP_DSA_G;
        public static dynamic SB_KEYPROP_DSA_P;
        public static dynamic SB_KEYPROP_DSA_Q;
        public static dynamic SB_KEYPROP_DSA_QBITS;
        public static dynamic SB_KEYPROP_DSA_Y;
        public static dynamic SB_KEYPROP_HASH_ALGORITHM;
        public static dynamic SB_KEYPROP_KEYFORMAT;
        public static dynamic SB_KEYPROP_PKCS11_KEY_HANDLE;
        public static dynamic SB_KEYPROP_PKCS11_SESSION_HANDLE;
        public static dynamic SB_KEYPROP_RSA_E;
        public static dynamic SB_KEYPROP_RSA_M;
        public static dynamic SB_KEYPROP_RSA_RAWKEY;
        public static dynamic SB_PROVPROP_DLL_PATH;
        public static dynamic C_Decrypt<T5>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public static dynamic C_DecryptInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic C_Sign<T5>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public static dynamic C_SignInit(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public static dynamic CryptDecrypt<T5>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public static dynamic CryptSignHash<T5>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public static dynamic Decrypt<T7,T9>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, ref T7 a7, dynamic a8, ref T9 a9, dynamic a10, dynamic a11, dynamic a12) { throw Rechazo(); }
        public static dynamic DecryptPKI(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public static dynamic DecryptPKI<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6) { throw Rechazo(); }
        public static dynamic DoSetAsDefault(dynamic a0) { throw Rechazo(); }
        public static dynamic SignPKI(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public static dynamic SignPKI<T4,T6>(dynamic a0, dynamic a1, dynamic a2, dynamic a3, ref T4 a4, dynamic a5, ref T6 a6) { throw Rechazo(); }
    }
}

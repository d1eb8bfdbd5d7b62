// Stand-in for the SBPublicKeyCrypto unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPublicKeyCrypto
{
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvBuiltInSym;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBCustomCrypto;
    using global::SBMessages;
    using global::SBPKCS11CertStorage;
    using global::SBRDN;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBX509;
    public partial class EElPublicKeyCryptoError : Exception
    {
        public EElPublicKeyCryptoError() { }
        public EElPublicKeyCryptoError(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElDHKeyMaterial : SBPublicKeyCrypto.TElPublicKeyMaterial
    {
        public TElDHKeyMaterial() { }
        public TElDHKeyMaterial(dynamic a0) { }
        public dynamic G;
        public dynamic P;
        public dynamic X;
        public dynamic Y;
    }
    public partial class TElDHPublicKeyCrypto
    {
        public TElDHPublicKeyCrypto() { }
        public static dynamic MetaClass;
    }
    public partial class TElDSAKeyMaterial : TElPublicKeyMaterial
    {
        public TElDSAKeyMaterial() { }
        public TElDSAKeyMaterial(dynamic a0) { }
        public dynamic G;
        public dynamic P;
        public dynamic Passphrase;
        public dynamic Q;
        public dynamic QBits;
        public dynamic X;
        public dynamic Y;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
        public dynamic ExportPublicKey<T0,T2,T3,T5,T6>(ref T0 a0, dynamic a1, ref T2 a2, ref T3 a3, dynamic a4, ref T5 a5, ref T6 a6, dynamic a7, dynamic a8) { throw Rechazo(); }
        public dynamic ExportPublicKey<T0,T2,T3,T5,T6,T8,T9,T11>(ref T0 a0, dynamic a1, ref T2 a2, ref T3 a3, dynamic a4, ref T5 a5, ref T6 a6, dynamic a7, ref T8 a8, ref T9 a9, dynamic a10, ref T11 a11) { throw Rechazo(); }
        public dynamic ImportPublicKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic ImportPublicKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, dynamic a10, dynamic a11) { throw Rechazo(); }
    }
    public partial class TElElGamalKeyMaterial
    {
        public TElElGamalKeyMaterial() { }
        public dynamic P;
    }
    public partial class TElPublicKeyCrypto
    {
        public TElPublicKeyCrypto() { }
        public TElPublicKeyCrypto(dynamic a0) { }
        public dynamic FBusy;
        public dynamic FContext;
        public dynamic FHashAlg;
        public dynamic FInputEncoding;
        public dynamic FInputIsHash;
        public dynamic FKeyMaterial;
        public dynamic FOutputEncoding;
        public dynamic FWorkingThread;
        public dynamic HashAlgorithm;
        public dynamic InputEncoding;
        public dynamic InputIsHash;
        public dynamic KeyMaterial;
        public dynamic OutputEncoding;
        public dynamic Decrypt<T3,T5>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public dynamic DecryptKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4) { throw Rechazo(); }
        public dynamic DecryptKey(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8, dynamic a9, dynamic a10) { throw Rechazo(); }
        public dynamic Encrypt<T3,T5>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public dynamic GetSuitableCryptoProvider() { throw Rechazo(); }
        public dynamic InternalDecrypt() { throw Rechazo(); }
        public dynamic InternalDecrypt(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic InternalEncrypt() { throw Rechazo(); }
        public dynamic InternalEncrypt(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic InternalSign() { throw Rechazo(); }
        public dynamic InternalSign(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic InternalSignDetached() { throw Rechazo(); }
        public dynamic InternalSignDetached(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic InternalVerify() { throw Rechazo(); }
        public dynamic InternalVerify(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic InternalVerifyDetached() { throw Rechazo(); }
        public dynamic InternalVerifyDetached(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic OnThreadTerminate(dynamic a0) { throw Rechazo(); }
        public dynamic SignDetached(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic SignDetached(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic SignDetached<T3,T5>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, dynamic a4, ref T5 a5) { throw Rechazo(); }
        public dynamic VerifyDetached(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic VerifyDetached(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5) { throw Rechazo(); }
        public dynamic WriteToOutput(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        protected internal virtual TSBPublicKeyVerificationResult VerifyFinal() { throw Rechazo(); }
        protected internal virtual bool GetSupportsEncryption() { throw Rechazo(); }
        protected internal virtual bool GetSupportsSigning() { throw Rechazo(); }
        protected internal virtual int EstimateOutputSize(byte[] InBuffer, int InIndex, int InSize, TSBPublicKeyOperation Operation) { throw Rechazo(); }
        protected internal virtual void AdjustContextProps(SBRDN.TElRelativeDistinguishedName Params) { }
        protected internal virtual void DecryptFinal() { }
        protected internal virtual void DecryptInit() { }
        protected internal virtual void DecryptUpdate(byte[] Buffer, int Index, int Size) { }
        protected internal virtual void EncryptFinal() { }
        protected internal virtual void EncryptInit() { }
        protected internal virtual void EncryptUpdate(byte[] Buffer, int Index, int Size) { }
        protected internal virtual void SetKeyMaterial(TElPublicKeyMaterial Material) { }
        protected internal virtual void SignFinal() { }
        protected internal virtual void SignInit(bool Detached) { }
        protected internal virtual void SignUpdate(byte[] Buffer, int Index, int Size) { }
        protected internal virtual void VerifyInit( bool Detached, byte[] Signature, int Index, int SigSize ) { }
        protected internal virtual void VerifyUpdate(byte[] Buffer, int Index, int Size) { }
        protected virtual void Dispose(bool Disposing) { }
        public virtual SBCustomCrypto.TElKeyMaterial DecryptKey(byte[] EncKey, int EncKeyStartIndex, int EncKeySize, byte[] EncKeyAlgOID, byte[] EncKeyAlgParams) { throw Rechazo(); }
        public virtual TElPublicKeyCrypto.MetaClass GetMetaClass() { throw Rechazo(); }
        public void Dispose() { Dispose(true); }
        public partial class MetaClass
        {
            public MetaClass() { }
            public virtual object @new(byte[] OID, TElCustomCryptoProvider CryptoProvider = null) { throw Rechazo(); }
            public virtual object @new(int Alg, TElCustomCryptoProvider CryptoProvider = null) { throw Rechazo(); }
            protected internal virtual bool IsAlgorithmSupported(byte[] OID) { throw Rechazo(); }
            protected internal virtual bool IsAlgorithmSupported(int Alg) { throw Rechazo(); }
            protected internal virtual string GetDescription() { throw Rechazo(); }
            protected internal virtual string GetName() { throw Rechazo(); }
            public virtual System.Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new() { throw Rechazo(); }
            public virtual object @new(SBCryptoProv.TElCustomCryptoProvider CryptoProvider) { throw Rechazo(); }
        }
    }
    public partial class TElPublicKeyMaterial : SBCustomCrypto.TElKeyMaterial
    {
        public TElPublicKeyMaterial() { }
        public dynamic Bits;
        public dynamic CertHandle;
        public dynamic Exportable;
        public dynamic SecretKey;
        public dynamic Valid;
        public dynamic ClearSecret() { throw Rechazo(); }
        public dynamic Clone() { throw Rechazo(); }
        public dynamic Generate(dynamic a0) { throw Rechazo(); }
        public dynamic InternalGenerate(dynamic a0) { throw Rechazo(); }
        public dynamic InternalGenerate(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadPublic(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic LoadPublic(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5) { throw Rechazo(); }
        public dynamic LoadPublic(dynamic a0, dynamic a1, dynamic a2, dynamic a3, dynamic a4, dynamic a5, dynamic a6, dynamic a7, dynamic a8) { throw Rechazo(); }
        public dynamic LoadSecret(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic OnThreadTerminate(dynamic a0) { throw Rechazo(); }
        public dynamic SavePublic<T0,T2>(ref T0 a0, dynamic a1, ref T2 a2) { throw Rechazo(); }
        public dynamic SaveSecret<T0,T2>(ref T0 a0, dynamic a1, ref T2 a2) { throw Rechazo(); }
    }
    public partial class TElRSAKeyMaterial : TElPublicKeyMaterial
    {
        public TElRSAKeyMaterial() { }
        public TElRSAKeyMaterial(dynamic a0) { }
        public dynamic HashAlgorithm;
        public dynamic KeyFormat;
        public dynamic MGFAlgorithm;
        public dynamic Passphrase;
        public dynamic PrivateExponent;
        public dynamic PublicExponent;
        public dynamic PublicModulus;
        public dynamic RawPublicKey;
        public dynamic SaltSize;
        public dynamic StrLabel;
        public dynamic TrailerField;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
        public dynamic LoadPublic(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic ReadOAEPParams<T3,T4,T5>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, ref T4 a4, ref T5 a5) { throw Rechazo(); }
        public static dynamic ReadPSSParams<T3,T4,T5,T6,T7>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, ref T4 a4, ref T5 a5, ref T6 a6, ref T7 a7) { throw Rechazo(); }
        public dynamic SavePublic<T0,T2>(ref T0 a0, dynamic a1, ref T2 a2) { throw Rechazo(); }
        public static dynamic WriteOAEPParams(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WriteOAEPParams(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public static dynamic WritePSSParams(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic WritePSSParams(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
    }
    public partial class TElRSAPublicKeyCrypto
    {
        private static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_OAEP = "oaep";
        private static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_PSS = "pss";
    }
    public enum TSBSignatureResult { srValid, srInvalid, srSignerNotFound, srGeneralError }
}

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
    using global::SBWinCertStorage;
    using global::SBX509;
    public partial class TElPublicKeyCrypto
    {
        public TElPublicKeyCrypto() { }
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
    public partial class TElPublicKeyMaterial
    {
        public TElPublicKeyMaterial() { }
    }
}

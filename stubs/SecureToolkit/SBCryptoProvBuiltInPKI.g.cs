// Stand-in for the SBCryptoProvBuiltInPKI unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCryptoProvBuiltInPKI
{
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInSym;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBMessages;
    using global::SBPKCS11CertStorage;
    using global::SBPublicKeyCrypto;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBWinCertStorage;
    using global::SBX509;
    public partial class TElBuiltInPublicKeyCrypto
    {
        public TElBuiltInPublicKeyCrypto() { }
        protected const int SB_ASN1_NULL = 5;
        protected const int SB_ASN1_OBJECT = 6;
        public dynamic FFinished;
        public dynamic FInputIsHash;
        public dynamic FKeyMaterial;
        public dynamic FOutput;
        public dynamic FOutputIsStream;
        public dynamic KeyMaterial;
        protected virtual bool GetSupportsEncryption() { throw Rechazo(); }
        protected virtual bool GetSupportsSigning() { throw Rechazo(); }
        protected virtual void Reset() { }
        protected virtual void SetKeyMaterial(TElCustomCryptoKey Material) { }
        protected virtual void WriteToOutput(byte[] Buffer, int Index, int Size) { }
        public virtual TElBuiltInPublicKeyCrypto.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual int VerifyFinal() { throw Rechazo(); }
        public virtual long EstimateOutputSize(byte[] InBuffer, long InIndex, long InSize, TSBBuiltInPublicKeyOperation Operation) { throw Rechazo(); }
        public virtual void DecryptFinal() { }
        public virtual void DecryptInit() { }
        public virtual void DecryptUpdate(byte[] Buffer, int Index, int Size) { }
        public virtual void EncryptFinal() { }
        public virtual void EncryptInit() { }
        public virtual void EncryptUpdate(byte[] Buffer, int Index, int Size) { }
        public virtual void SignFinal(ref byte[] Buffer, int StartIndex, ref int Size) { }
        public virtual void SignInit(bool Detached) { }
        public virtual void SignUpdate(byte[] Buffer, int Index, int Size) { }
        public virtual void VerifyInit(bool Detached, byte[] Signature, int Index, int SigSize) { }
        public virtual void VerifyUpdate(byte[] Buffer, int Index, int Size) { }
        public partial class MetaClass
        {
            public MetaClass() { }
            protected internal virtual bool IsAlgorithmSupported(byte[] OID) { throw Rechazo(); }
            protected internal virtual bool IsAlgorithmSupported(int Alg) { throw Rechazo(); }
            protected internal virtual string GetDescription() { throw Rechazo(); }
            protected internal virtual string GetName() { throw Rechazo(); }
            public virtual Object @new() { throw Rechazo(); }
            public virtual Object @new(byte[] OID) { throw Rechazo(); }
            public virtual Object @new(int Alg) { throw Rechazo(); }
            public virtual Type ActualType { get { throw Rechazo(); } set { } }
        }
    }
}

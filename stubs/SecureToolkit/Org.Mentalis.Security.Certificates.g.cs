// Stand-in for the Org.Mentalis.Security.Certificates unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace Org.Mentalis.Security.Certificates
{
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvBuiltInSym;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBMessages;
    using global::SBPKCS11CertStorage;
    using global::SBPublicKeyCrypto;
    using global::SBRDN;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBUtils;
    using global::SBX509;
    public partial class TElASN1DirectoryString
    {
        public TElASN1DirectoryString() { }
    }
    public partial class TElBuiltInCryptoKey
    {
        public TElBuiltInCryptoKey() { }
        public virtual void Generate(int Bits, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName), TSBProgressFunc ProgressFunc = default(TSBProgressFunc), object ProgressData = default(object)) { }
        public virtual TElCustomCryptoKey Clone(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { throw Rechazo(); }
        public virtual TElCustomCryptoKey ClonePublic(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { throw Rechazo(); }
        public virtual byte[] GetKeyProp(byte[] PropID, byte[] Default = default(byte[])) { throw Rechazo(); }
        public virtual void ExportPublic(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ExportSecret(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ImportPublic(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void ImportSecret(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName)) { }
        public virtual void PrepareForEncryption(bool MultiUse = false) { }
        public virtual void PrepareForSigning(bool MultiUse = false) { }
        protected virtual TElCustomCryptoKeyStorage GetKeyStorage() { throw Rechazo(); }
        protected virtual bool GetIsExportable() { throw Rechazo(); }
        protected virtual bool GetIsPersistent() { throw Rechazo(); }
        protected virtual bool GetIsPublic() { throw Rechazo(); }
        protected virtual bool GetIsSecret() { throw Rechazo(); }
        protected virtual bool GetIsValid() { throw Rechazo(); }
        protected virtual int GetAlgorithm() { throw Rechazo(); }
        protected virtual int GetBits() { throw Rechazo(); }
        protected virtual void Dispose(bool Disposing) { }
        public virtual TElCustomCryptoKey.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual bool AsyncOperationFinished() { throw Rechazo(); }
        public virtual void CancelPreparation() { }
        public virtual void ClearPublic() { }
        public virtual void ClearSecret() { }
        public virtual void Reset() { }
        public virtual void SetKeyProp(byte[] PropID, byte[] Value) { }
        public partial class MetaClass
        {
            public MetaClass() { }
            public virtual Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new(TElCustomCryptoProvider CryptoProvider) { throw Rechazo(); }
        }
    }
    public partial class TElCMSSignerIdentifier
    {
        public TElCMSSignerIdentifier() { }
    }
}

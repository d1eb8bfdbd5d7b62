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
    using global::SBPKCS5;
    using global::SBPKCS7;
    using global::SBPKCS7Utils;
    using global::SBPKIAsync;
    using global::SBPKICommon;
    using global::SBPublicKeyCrypto;
    using global::SBRC4;
    using global::SBRDN;
    using global::SBRSA;
    using global::SBRabbit;
    using global::SBRevokedKeys;
    using global::SBSHA;
    using global::SBSMIMESignatures;
    using global::SBSocket;
    using global::SBSymmetricCrypto;
    using global::SBTSPClient;
    using global::SBTSPCommon;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial class TElCryptoProviderManager
    {
        public TElCryptoProviderManager() { }
    }
    public partial class TElCustomCryptoKey
    {
        public TElCustomCryptoKey() { }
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
        public partial class MetaClass
        {
            public MetaClass() { }
        }
    }
    public partial class __Global
    {
    }
}

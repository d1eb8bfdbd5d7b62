// Stand-in for the SBTSPCommon unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBTSPCommon
{
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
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
    public partial class TElTSPInfo
    {
        public TElTSPInfo() { }
        public dynamic FAccuracyMicro;
        public dynamic FAccuracyMilli;
        public dynamic FAccuracySec;
        public dynamic FAccuracySet;
        public dynamic FDisposed;
        public dynamic FNonce;
        public dynamic FSerialNumber;
        public dynamic FTSAName;
        public dynamic FTSANameSet;
        public dynamic FTime;
        protected internal virtual void Dispose(bool Disposing) { }
        public virtual SBTSPCommon.TElTSPInfo.MetaClass GetMetaClass() { throw Rechazo(); }
        public virtual byte[] Nonce { get { throw Rechazo(); } set { } }
        public partial class MetaClass
        {
            public MetaClass() { }
            public virtual SBTSPCommon.TElTSPInfo.MetaClass GetMetaClass() { throw Rechazo(); }
            public virtual System.Type ActualType { get { throw Rechazo(); } set { } }
            public virtual byte[] Nonce { get { throw Rechazo(); } set { } }
            public virtual object @new() { throw Rechazo(); }
        }
    }
}

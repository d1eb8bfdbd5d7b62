// Stand-in for the SBThreading unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBThreading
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
    using global::SBX509;
    public partial class TElThread
    {
        public TElThread() { }
        public TElThread(dynamic a0) { }
        public dynamic FreeOnTerminate;
        public dynamic Priority;
        public dynamic Terminated;
        public dynamic Resume() { throw Rechazo(); }
        public dynamic Terminate() { throw Rechazo(); }
        protected virtual void Execute () { }
        public virtual SBThreading.TElThread.MetaClass GetMetaClass () { throw Rechazo(); }
        public partial class MetaClass
        {
            public MetaClass() { }
            public virtual System.Type ActualType { get { throw Rechazo(); } set { } }
            public virtual object @new (bool CreateSuspended) { throw Rechazo(); }
        }
    }
}

// Stand-in for the SBUtils unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBUtils
{
    using global::SBCryptoProvWin32;
    public partial class ECertStorageError
    {
        public ECertStorageError() { }
    }
    public partial class TMessageDigest128
    {
        public TMessageDigest128() { }
    }
    public partial class TMessageDigest160
    {
        public TMessageDigest160() { }
    }
    public partial class TSBDisposableBase
    {
        public TSBDisposableBase() { }
        protected virtual void Dispose(bool Disposing) { }
    }
    public partial class TSBDisposableObjectList
    {
        public void Dispose() { foreach (var o in this) (o as IDisposable)?.Dispose(); Clear(); }
    }
    public partial class TSBLicenseTypes
    {
        public TSBLicenseTypes() { }
    }
}

// Stand-in for the SBX509Ext unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBX509Ext
{
    using global::SBWinCertStorage;
    public partial class TElCustomExtension
    {
        public TElCustomExtension() { }
        protected internal virtual byte[] GetOID() { throw Rechazo(); }
        protected internal virtual byte[] GetValue() { throw Rechazo(); }
        protected internal virtual void Clear() { }
        protected internal virtual void SetOID(byte[] Value) { }
        protected internal virtual void SetValue(byte[] Value) { }
    }
    public partial class TElGeneralName
    {
        public TElGeneralName() { }
    }
    public partial class TElGeneralNames
    {
        public TElGeneralNames() { }
    }
    public partial class TElNetscapeString
    {
        public TElNetscapeString() { }
    }
    public partial class TElUserNotice
    {
        public TElUserNotice() { }
    }
}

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
    using global::SBCryptoProvBuiltInSym;
    using global::SBWinCertStorage;
    public partial class EElCertificateException : Exception
    {
        public EElCertificateException() { }
        public EElCertificateException(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElCustomExtension
    {
        public TElCustomExtension() { }
        public dynamic Critical;
        public dynamic FValue;
        public dynamic OID;
        public dynamic Value;
        public dynamic RaiseInvalidExtensionError() { throw Rechazo(); }
        protected internal virtual byte[] GetOID() { throw Rechazo(); }
        protected internal virtual byte[] GetValue() { throw Rechazo(); }
        protected internal virtual void Clear() { }
        protected internal virtual void SetOID(byte[] Value) { }
        protected internal virtual void SetValue(byte[] Value) { }
    }
    public partial class TElExtensionWriter
    {
        public TElExtensionWriter() { }
        public TElExtensionWriter(dynamic a0, dynamic a1) { }
        public dynamic WriteExtensionSubjectKeyIdentifier() { throw Rechazo(); }
        public dynamic WriteExtensions() { throw Rechazo(); }
    }
    public partial class TElGeneralName
    {
        public TElGeneralName() { }
        public dynamic LoadFromTag(dynamic a0) { throw Rechazo(); }
        public dynamic SaveToTag(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElGeneralNames
    {
        public TElGeneralNames() { }
        public dynamic Count;
        public dynamic LoadFromTag(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic SaveToTag(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElNetscapeString : TElCustomExtension
    {
        public TElNetscapeString() { }
        public dynamic Clear() { throw Rechazo(); }
    }
    public partial class TElUserNotice
    {
        public TElUserNotice() { }
        public dynamic ExplicitText;
        public dynamic FExplicitText;
        public dynamic FNoticeNumbers;
        public dynamic FOrganization;
        public dynamic NoticeNumbersCount;
        public dynamic Organization;
        public dynamic this[dynamic index] { get { throw Rechazo(); } set { throw Rechazo(); } }
    }
}

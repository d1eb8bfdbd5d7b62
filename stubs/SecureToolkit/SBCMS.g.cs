// Stand-in for the SBCMS unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBCMS
{
    using global::SBWinCertStorage;
    public partial class TElCMSCRLValidatedID
    {
        public TElCMSCRLValidatedID() { }
    }
    public partial class TElCMSContent
    {
        public TElCMSContent() { }
    }
    public partial class TElCMSProperty
    {
        public TElCMSProperty() { }
        internal protected virtual byte[] GetObjectID() { throw Rechazo(); }
        internal protected virtual byte[] GetValue() { throw Rechazo(); }
        internal protected virtual void SetValue(byte[] Value) { }
        protected virtual void Dispose (bool Disposing) { }
    }
    public partial class TElCMSRevocationValues
    {
        public TElCMSRevocationValues() { }
    }
    public partial class TElCMSSignaturePolicy
    {
        public TElCMSSignaturePolicy() { }
    }
    public partial class TElCMSSigningCertificate
    {
        public TElCMSSigningCertificate() { }
    }
    public partial class TElCMSTimestamp
    {
        public TElCMSTimestamp() { }
    }
}

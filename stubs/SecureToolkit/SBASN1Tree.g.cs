// Stand-in for the SBASN1Tree unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBASN1Tree
{
    public partial class TElASN1ConstrainedTag
    {
        public TElASN1ConstrainedTag() { }
    }
    public partial class TElASN1DataSource
    {
        public TElASN1DataSource() { }
    }
    public partial class TElASN1SimpleTag
    {
        public TElASN1SimpleTag() { }
    }
    public partial class TElAccessDescription
    {
        public TElAccessDescription() { }
    }
    public partial class TElEncryptionParameters
    {
        public TElEncryptionParameters() { }
    }
    public partial class TElMessageSigner
    {
        public TElMessageSigner() { }
        public virtual int Sign(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, bool Detached) { throw Rechazo(); }
    }
    public partial class TElOCSPSingleResponse
    {
        public TElOCSPSingleResponse() { }
    }
    public partial class TElPKCS7Message
    {
        public TElPKCS7Message() { }
    }
    public partial class TElPolicyMapping
    {
        public TElPolicyMapping() { }
    }
    public partial class TElRSAOAEPEncryptionParameters
    {
        public TElRSAOAEPEncryptionParameters() { }
    }
    public partial class TElRSAPSSSignParameters
    {
        public TElRSAPSSSignParameters() { }
    }
    public partial class TElServerTSPInfo
    {
        public TElServerTSPInfo() { }
    }
    public partial class TElTSPClass
    {
        public TElTSPClass() { }
        protected virtual void Dispose(bool Disposing) { }
    }
}

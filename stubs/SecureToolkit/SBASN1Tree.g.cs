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
    using global::SBOCSPClient;
    using global::SBX509;
    public partial class EElOCSPError : Exception
    {
        public EElOCSPError() { }
        public EElOCSPError(dynamic a0) : base(Convert.ToString((object)a0)) { }
    }
    public partial class TElASN1ConstrainedTag : SBASN1Tree.TElASN1CustomTag
    {
        public TElASN1ConstrainedTag() { }
        public dynamic Count;
        public dynamic IsConstrained;
        public dynamic TagId;
        public dynamic TagOffset;
        public dynamic TagSize;
        public dynamic WriteHeader;
        public dynamic AddField(dynamic a0) { throw Rechazo(); }
        public dynamic CheckType(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic GetField(dynamic a0) { throw Rechazo(); }
        public dynamic LoadFromBuffer(dynamic a0) { throw Rechazo(); }
        public dynamic LoadFromBuffer(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic SaveToBuffer<T0,T1>(ref T0 a0, ref T1 a1) { throw Rechazo(); }
    }
    public partial class TElASN1CustomTag
    {
        public TElASN1CustomTag() { }
        public dynamic IsConstrained;
        public dynamic TagId;
        public dynamic CheckType(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic SaveToBuffer<T0,T1>(ref T0 a0, ref T1 a1) { throw Rechazo(); }
    }
    public partial class TElASN1DataSource
    {
        public TElASN1DataSource() { }
        public dynamic Size;
        public dynamic Clone(dynamic a0) { throw Rechazo(); }
        public dynamic Init(dynamic a0) { throw Rechazo(); }
        public dynamic Init(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic Read(dynamic a0, dynamic a1, dynamic a2, dynamic a3) { throw Rechazo(); }
        public dynamic ToBuffer() { throw Rechazo(); }
    }
    public partial class TElASN1SimpleTag : SBASN1Tree.TElASN1CustomTag
    {
        public TElASN1SimpleTag() { }
        public dynamic Content;
        public dynamic IsConstrained;
        public dynamic TagId;
        public dynamic WriteHeader;
        public dynamic SaveToBuffer<T0,T1>(ref T0 a0, ref T1 a1) { throw Rechazo(); }
    }
    public partial class TElAccessDescription
    {
        public TElAccessDescription() { }
        public dynamic FAccessMethod;
        public dynamic FGeneralName;
    }
    public partial class TElOCSPSingleResponse
    {
        public TElOCSPSingleResponse() { }
        public dynamic CertStatus;
        public dynamic NextUpdate;
        public dynamic RevocationTime;
        public dynamic ThisUpdate;
        public dynamic CertMatches(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic LoadFromTag(dynamic a0) { throw Rechazo(); }
        public dynamic SignerMatches(dynamic a0, dynamic a1) { throw Rechazo(); }
    }
    public partial class TElPolicyMapping
    {
        public TElPolicyMapping() { }
        public dynamic IssuerDomainPolicy;
        public dynamic SubjectDomainPolicy;
    }
    public partial class TElRSAOAEPEncryptionParameters
    {
        public TElRSAOAEPEncryptionParameters() { }
        public dynamic FHashAlgorithm;
        public dynamic FMGF;
        public dynamic FMGFHashAlgorithm;
        public dynamic FStrLabel;
        public dynamic HashAlgorithm;
        public dynamic MGFHashAlgorithm;
        public dynamic StrLabel;
        public dynamic Assign(dynamic a0) { throw Rechazo(); }
    }
    public partial class TElServerTSPInfo
    {
        public TElServerTSPInfo() { }
        public dynamic AccuracySet;
        public dynamic FAccuracyMicro;
        public dynamic FAccuracyMilli;
        public dynamic FAccuracySec;
        public dynamic FHashAlgorithm;
        public dynamic FNonce;
        public dynamic FSerialNumber;
        public dynamic TSAName;
        public dynamic TSANameSet;
        public dynamic Time;
    }
    public partial class TElTSPClass
    {
        public TElTSPClass() { }
        public dynamic FDisposed;
        protected virtual void Dispose(bool Disposing) { }
    }
}

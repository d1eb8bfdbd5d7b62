// Stand-in for the SBOCSPClient unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBOCSPClient
{
    using global::SBASN1Tree;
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
    public partial class TSBOCSPCertStatus
    {
        public TSBOCSPCertStatus() { }
        public static dynamic ocspCertStatusGood;
        public static dynamic ocspCertStatusRevoked;
    }
}

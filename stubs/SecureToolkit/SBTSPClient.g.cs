// Stand-in for the SBTSPClient unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBTSPClient
{
    public partial class TElCustomTSPClient
    {
        public TElCustomTSPClient() { }
        public dynamic Timestamp<T1,T2,T3>(dynamic a0, out T1 a1, out T2 a2, out T3 a3) { a1 = default; a2 = default; a3 = default; throw Rechazo(); }
        public dynamic HashAlgorithm;
        public dynamic IncludeCertificates;
    }
}

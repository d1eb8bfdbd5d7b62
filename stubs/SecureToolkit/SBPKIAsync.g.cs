// Stand-in for the SBPKIAsync unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPKIAsync
{
    public partial class TElPublicKeyAsyncCalculator
    {
        public TElPublicKeyAsyncCalculator() { }
        public dynamic Priority;
        public dynamic AddTokenToList(dynamic a0) { throw Rechazo(); }
        public dynamic BeginDSAGeneration(dynamic a0) { throw Rechazo(); }
        public dynamic BeginElgamalEncryption(dynamic a0, dynamic a1, dynamic a2) { throw Rechazo(); }
        public dynamic BeginElgamalSigning(dynamic a0, dynamic a1) { throw Rechazo(); }
        public dynamic BeginRSAGeneration(dynamic a0) { throw Rechazo(); }
        public dynamic EndDSAGeneration<T3>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3) { throw Rechazo(); }
        public dynamic EndRSAGeneration<T3>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3) { throw Rechazo(); }
        public dynamic Release(dynamic a0) { throw Rechazo(); }
    }
}

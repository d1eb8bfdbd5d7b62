// Stand-in for the SBPKCS11Manager unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPKCS11Manager
{
    using global::SBPKCS11Base;
    using global::SBWinCertStorage;
    public partial class TElPKCS11KeyObject : SBPKCS11Base.TElPKCS11Object
    {
        public TElPKCS11KeyObject() { }
        public TElPKCS11KeyObject(dynamic a0) { }
        public dynamic ReadBinaryAttribute<T1>(dynamic a0, out T1 a1) { a1 = default; throw Rechazo(); }
        public dynamic ReadBoolAttribute<T2>(dynamic a0, dynamic a1, out T2 a2) { a2 = default; throw Rechazo(); }
        internal protected virtual void LoadProperties() { }
    }
    public partial class TSBPKCS11Notification
    {
        public TSBPKCS11Notification() { }
        public static dynamic CKN_SURRENDER;
    }
}

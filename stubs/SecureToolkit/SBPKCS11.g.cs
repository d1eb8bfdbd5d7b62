// Stand-in for the SBPKCS11 unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBPKCS11
{
    using global::QUABELIO;
    public partial class Const
    {
        public Const() { }
        public static dynamic CKA_ALWAYS_AUTHENTICATE;
        public static dynamic CKA_DECRYPT;
        public static dynamic CKA_EXTRACTABLE;
        public static dynamic CKA_SENSITIVE;
        public static dynamic CKA_SIGN;
        public static dynamic CKA_SIGN_RECOVER;
        public static dynamic CKA_SUBJECT;
        public static dynamic CKA_UNWRAP;
    }
}

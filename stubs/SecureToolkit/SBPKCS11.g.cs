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
        public const uint CKA_DECRYPT = 261;
        public const uint CKA_EXTRACTABLE = 354;
        public const uint CKA_SENSITIVE = 259;
        public const uint CKA_SIGN = 264;
        public const uint CKA_SUBJECT = 257;
        public static dynamic CKA_ALWAYS_AUTHENTICATE;
        public static dynamic CKA_SIGN_RECOVER;
        public static dynamic CKA_UNWRAP;
    }
}

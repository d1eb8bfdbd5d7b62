// Stand-in for the MelveVo unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace MelveVo
{
    public partial class config_s
    {
        public config_s() { }
    }
    public partial class internal_state_s
    {
        public internal_state_s() { }
    }
}

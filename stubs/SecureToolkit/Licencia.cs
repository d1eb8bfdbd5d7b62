// Stand-in for the licence check of the crypto toolkit that 020 embeds. The toolkit is commercial and not in the
// repository; its licence check stays in force here: every key is refused, as the unlicensed toolkit does.
using System;

namespace SecureToolkit
{
    public static class Licencia
    {
        public const string Mensaje = "The toolkit licence key is not valid (no licence is installed).";

        /// <summary>
        /// The toolkit's own licence error, thrown by every member that needs the licence.
        /// </summary>
        public static Exception Rechazo()
        {
            return new SBUtils.EZalreNoError(Mensaje);
        }
    }
}

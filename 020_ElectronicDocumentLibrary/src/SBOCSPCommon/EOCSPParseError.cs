/*
 * Exception type for OCSP parse errors; both constructors pass their arguments unchanged to the
 * base error class, the second adding a numeric code.
 */
using System.Runtime.InteropServices;

namespace SBOCSPCommon
{
    /// <summary>
    /// Thrown when parse error is encountered.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class EOCSPParseError : SBUtils.EZalreNoError
    {
        public EOCSPParseError(string Message) : base(Message)
        {
        }

        public EOCSPParseError(string Message, int Code, int Fake = 0) : base(Message, Code, Fake)
        {
        }
    }
}

/*
 * Instruction codes with icNone as the zero value, followed by icCallIssuer and icReject.
 */
using SBUtils;
using QUABELIO;
using SBX509;
using SBX509Ext;
using SBASN1Tree;
using SBPublicKeyCrypto;

using SBCRL;

namespace SBCRL
{
    public enum TElInstructionCode
    {
        icNone,
        icCallIssuer,
        icReject
    }
}

/*
 * Event that exchanges an OCSP request stream for a reply stream, reporting success through
 * Succeeded.
 */
using QUABELIO;
using SBUtils;
using SBX509Ext;
using SBX509;
using SBCRL;
using SBPublicKeyCrypto;
using SBCustomCertStorage;
using SBASN1Tree;
using SBOCSPCommon;

using SBOCSPClient;

namespace SBOCSPClient
{
    public delegate void TSBOCSPValidationNeededEvent(object Sender, System.IO.Stream RequestStream, System.IO.Stream ReplyStream, ref bool Succeeded);
}

/*
 * Event in which a handler returns, by reference, the certificate matching a given lookup.
 */
using SBUtils;
using SBCMS;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBCustomCertStorage;
using SBCRL;
using SBPublicKeyCrypto;

using SBCMSUtils;

namespace SBCMSUtils
{
    public delegate void TSBCMSCertificateNeededEvent(object Sender, TElCertificateLookup Lookup, ref TElX509Certificate Cert);

}

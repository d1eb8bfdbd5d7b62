/*
 * Event that passes an ArrayList of certificate IDs, plus an enum choosing public-key or MAC
 * signatures.
 */
using System.Collections;
using SBCMS;
using SBCMSUtils;
using SBConstants;
using SBUtils;
using SBX509;
using SBPublicKeyCrypto;
using SBCustomCertStorage;

using SBMessages;

namespace SBMessages
{
    public delegate void TSBCertIDsEvent(object Sender, ArrayList CertIDs);

    public enum TSBMessageSignatureType
    {
        mstPublicKey,
        mstMAC
    }
}

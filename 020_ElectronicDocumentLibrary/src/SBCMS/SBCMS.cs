/*
 * Event signatures and option enums for CMS signing and verification. They cover hooks before the
 * crypto object signs or verifies, and hooks that supply revocation data or decide certificate
 * trust on demand. The enums cover signature state, signer identifier, timestamp kind and policy
 * qualifier.
 */
using SBCustomCertStorage;
using SBUtils;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBX509Ext;
using SBPublicKeyCrypto;
using SBRandom;
using SBCRL;
using SBOCSPClient;
using SBOCSPCommon;
using SBTSPCommon;

using SBCMS;

namespace SBCMS
{
    public enum TSBASN1DirectoryStringEncoding
    {
        dseTeletexString,
        dsePrintableString,
        dseUniversalString,
        dseUTF8String,
        dseBMPString
    }

    public delegate void TSBCMSBeforeSignEvent(object Sender, TElPublicKeyCrypto Crypto);

    public delegate void TSBCMSBeforeVerifyEvent(object Sender, TElPublicKeyCrypto Crypto);

    /// <summary>
    /// Crl is passed by reference so the handler can hand back a revocation list for the given
    /// certificate.
    /// </summary>
    public delegate void TSBCMSCRLNeededEvent(object Sender, TElCMSCRLValidatedID ID, TElX509Certificate Cert, ref TElCertificateRevocationList Crl);

    /// <summary>
    /// The handler sets Trusted by reference to decide whether Cert is accepted as trusted.
    /// </summary>
    public delegate void TSBCMSCertificateTrustedEvent(object Sender, TElX509Certificate Cert, ref bool Trusted);

    public enum TSBCMSItemType
    {
        citCertificate,
        citCRL,
        citOCSPResponse,
        citTimestamp
    }

    public delegate void TSBCMSItemValidatedEvent(object Sender, TSBCMSItemType ItemType, object Item, ref bool Valid);

    /// <summary>
    /// Works like the CRL hook but returns an OCSP response through Ocsp.
    /// </summary>
    public delegate void TSBCMSOCSPResponseNeededEvent(object Sender, TElCMSOCSPResponsesID ID, TElX509Certificate Cert, ref TElOCSPResponse Ocsp);

    public enum TSBCMSSignatureState
    {
        cssSigned,
        cssUnsigned
    }

    public enum TSBCMSSignerIdentifierType
    {
        sitESSCertID,
        sitOtherCertID
    }

    public enum TSBCMSSigningCertificateType
    {
        sctESSSigningCertificate,
        sctOtherSigningCertificate
    }

    public enum TSBCMSTimestampType
    {
        cvtGeneric,
        cvtESC,
        cvtCertsAndCRLs,
        cvtArchive
    }

    public enum TSBSigPolicyQualifierType
    {
        spqtURI,
        spqtUserNotice,
        spqtCustom
    }

}

/*
 * Signature validity results. One is a detailed CMS advanced list naming the failing part, from a
 * corrupted signature through chain, timestamp and revocation problems. The other is a four-value
 * basic list. Both put the valid case at zero.
 */
using SBCustomCertStorage;
using SBX509;
using SBPublicKeyCrypto;

using SBPKICommon;

namespace SBPKICommon
{
    public enum TSBCMSAdvancedSignatureValidity
    {
        casvValid,
        casvSignatureCorrupted,
        casvSignerNotFound,
        casvIncompleteChain,
        casvBadCountersignature,
        casvBadTimestamp,
        casvCertificateExpired,
        casvCertificateRevoked,
        casvCertificateCorrupted,
        casvUntrustedCA,
        casvRevInfoNotFound,
        casvTimestampInfoNotFound,
        casvFailure,
        casvUnknown
    }

    public enum TSBCMSSignatureValidity
    {
        csvValid,
        csvInvalid,
        csvSignerNotFound,
        csvGeneralFailure
    }
}

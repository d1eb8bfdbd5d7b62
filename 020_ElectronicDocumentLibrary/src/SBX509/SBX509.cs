/*
 * Certificate enums: an internal low, medium or high security level, and a validity result where
 * cvOk is zero and the self-signed, invalid and storage-error cases follow.
 */
using SBCustomCertStorage;
using QUABELIO;
using SBUtils;
using SBRSA;
using SBSHA1;
using SBMD;
using SBDN;
using SBMath;
using SBPublicKeyCrypto;
using SBASN1Tree;
using SBPublicKeyAlgorithms;
using SBConstants;
using SBLDAPTypes;
using ElmanovMLTNET;
using SBX509Ext;
using SBCRL;
using SBSHA256;
using SBStrUtils;
using SBOCSPCommon;

using SBX509;

namespace SBX509
{
    internal enum TSBCertSecurityLevel
    {
        cslLow,
        cslMedium,
        cslHigh
    }

    public enum TSBCertificateValidity
    {
        cvOk,
        cvSelfSigned,
        cvInvalid,
        cvStorageError
    }
    
}

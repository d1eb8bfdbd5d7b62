/*
 * PKCS#7 content types, from plain data through signed, enveloped, digested and encrypted to
 * authenticated data, with ctData as the zero value.
 */
using SBUtils;
using SBPublicKeyCrypto;
using SBCustomCertStorage;
using QUABELIO;
using SBASN1Tree;
using SBRandom;
using SBX509;
using SBMessages;
using SBMath;
using SBX509Ext;
using SBStrUtils;

using SBPKCS7;

namespace SBPKCS7
{
    public enum TSBPKCS7ContentType
    {
        ctData,
        ctSignedData,
        ctEnvelopedData,
        ctSignedAndEnvelopedData,
        ctDigestedData,
        ctEncryptedData,
        ctAuthenticatedData
    }
}

/*
 * Padding and mode enums for symmetric ciphers; cpNone and cmDefault are the zero values.
 */
using SBUtils;
using SBMath;

using SBSymmetricCrypto;

namespace SBSymmetricCrypto
{
    public enum TSBSymmetricCipherPadding
    {
        cpNone,
        cpPKCS5
    }

    public enum TSBSymmetricCryptoMode
    {
        cmDefault,
        cmECB,
        cmCBC,
        cmCTR,
        cmCFB8
    }
}

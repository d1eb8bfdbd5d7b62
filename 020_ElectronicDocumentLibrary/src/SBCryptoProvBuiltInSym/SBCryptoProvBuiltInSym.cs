/*
 * Padding and cipher mode enums whose members and order match TSBSymmetricCipherPadding and
 * TSBSymmetricCryptoMode, so their ordinals line up.
 */
using SBUtils;
using SBMath;
using SBSymmetricCrypto;
using SBCryptoProv;
using SBCustomCertStorage;
using SBRandom;

using SBCryptoProvBuiltInSym;

namespace SBCryptoProvBuiltInSym
{
    public enum TSBBuiltInSymmetricCipherPadding
    {
        cpNone,
        cpPKCS5
    }

    public enum TSBBuiltInSymmetricCryptoMode
    {
        cmDefault,
        cmECB,
        cmCBC,
        cmCTR,
        cmCFB8
    }
}

/*
 * Enums for built-in public key operations and RSA key formats. TSBBuiltInPublicKeyOperation lists
 * the same members, in the same order, as TSBPublicKeyOperation, so their ordinal values match.
 */
using System.Security.Cryptography;
using SBUtils;
using SBMath;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBRSA;
using SBDH;
using SBDSA;
using SBECC;
using SBPublicKeyCrypto;
using SBCryptoProv;
using SBCryptoProvBuiltIn;
using SBX509Ext;
using SBCustomCertStorage;
using SBRandom;

using SBCryptoProvBuiltInPKI;

namespace SBCryptoProvBuiltInPKI
{
    public enum TSBBuiltInPublicKeyOperation
    {
        pkoEncrypt,
        pkoDecrypt,
        pkoSign,
        pkoSignDetached,
        pkoVerify,
        pkoVerifyDetached
    }

    internal enum TSBBuiltInRSACryptoKeyFormat
    {
        rsaPKCS1,
        rsaOAEP,
        rsaPSS
    }
}

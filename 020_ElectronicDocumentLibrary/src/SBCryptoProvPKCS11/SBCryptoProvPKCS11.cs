/*
 * Internal operation and context-type enums for PKCS#11 crypto contexts. The operation list
 * matches the built-in one, but the context type has no hash kind.
 */
using SBPKCS11Base;
using SBMath;
using SBCryptoProv;
using SBSymmetricCrypto;
using SBPublicKeyCrypto;
using SBX509;
using SBUtils;

using SBCryptoProvPKCS11;

namespace SBCryptoProvPKCS11
{
    internal enum TSBPKCS11CryptoContextOperation
    {
        ccoUndefined,
        ccoEncrypt,
        ccoDecrypt,
        ccoSign,
        ccoVerify,
        ccoSignDetached,
        ccoVerifyDetached,
        ccoHash
    }

    internal enum TSBPKCS11CryptoContextType
    {
        cctUndefined,
        cctSymCrypto,
        cctPKICrypto
    }
}

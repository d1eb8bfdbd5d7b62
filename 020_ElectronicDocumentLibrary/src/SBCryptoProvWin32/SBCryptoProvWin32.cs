/*
 * Internal operation and context-type enums for Win32 crypto contexts, matching the PKCS#11 pair
 * member for member, with the undefined member as the zero value of each.
 */
using SBPKCS11Base;
using SBMath;
using SBCryptoProv;
using SBSymmetricCrypto;
using SBPublicKeyCrypto;
using SBX509;
using SBWinCrypt;
using SBWinCertStorage;
using SBUtils;

using SBCryptoProvWin32;

namespace SBCryptoProvWin32
{
    internal enum TSBWin32CryptoContextOperation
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

    internal enum TSBWin32CryptoContextType
    {
        cctUndefined,
        cctSymCrypto,
        cctPKICrypto
    }
}

/*
 * Internal enums that tag a built-in crypto context with the operation it performs and its kind.
 * The Undefined members are the zero values, so each enum's default value is its Undefined member.
 */
using System.Security.Cryptography;
using SBUtils;
using SBMath;
using QUABELIO;
using SBStrUtils;

using SBCryptoProvBuiltIn;

namespace SBCryptoProvBuiltIn
{
    internal enum TSBBuiltInCryptoContextOperation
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

    internal enum TSBBuiltInCryptoContextType
    {
        cctUndefined,
        cctSymCrypto,
        cctPKICrypto,
        cctHash
    }
}

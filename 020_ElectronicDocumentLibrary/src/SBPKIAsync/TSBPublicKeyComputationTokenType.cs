/*
 * Kinds of asynchronous public-key computation tokens, covering Elgamal, DSA, RSA and prime
 * generation work.
 */
using SBThreading;
using SBMath;

using SBPKIAsync;

namespace SBPKIAsync
{
    public enum TSBPublicKeyComputationTokenType
    {
        ttElgamalEncrypt,
        ttElgamalSign,
        ttDSASign,
        ttPrimeGeneration,
        ttDSAGeneration,
        ttRSAGeneration,
        ttElgamalGeneration
    }
}

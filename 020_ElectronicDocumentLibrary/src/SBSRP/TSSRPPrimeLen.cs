/*
 * Prime sizes in bits for SRP, from 1024 up to 8192, with sr1024 as the zero value.
 */
using QUABELIO;
using SBMath;
using SBMD;
using SBRandom;
using SBSHA512;
using SBUtils;

using SBSRP;

namespace SBSRP
{
    public enum TSSRPPrimeLen
    {
        sr1024,
        sr1536,
        sr2048,
        sr3072,
        sr4096,
        sr6144,
        sr8192
    }
}

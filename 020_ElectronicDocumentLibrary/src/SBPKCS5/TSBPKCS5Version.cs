/*
 * Version selector for PKCS#5 with two members, with sbP5v1 as the default zero value.
 */
using SBStrUtils;
using SBCustomCertStorage;
using SBSymmetricCrypto;
using SBMD;
using SBRandom;
using SBMath;
using SBConstants;
using QUABELIO;
using SBASN1Tree;
using SBPKCS7;
using SBUtils;

using SBPKCS5;

namespace SBPKCS5
{
    

    public enum TSBPKCS5Version
    {
        sbP5v1,
        sbP5v2
    }
}

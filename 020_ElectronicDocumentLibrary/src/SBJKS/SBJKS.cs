/*
 * Password callback that receives the old password and returns a new one through NewPass, with a
 * bool result.
 */
using SBCustomCertStorage;
using SBUtils;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBSHA1;
using SBMD;
using SBMath;
using SBRandom;
using SBSymmetricCrypto;
using SBRijndael;
using SBTwofish;
using SBDES;
using SBTripleDES;
using SBCryptoProv;
using SBCryptoProvBuiltIn;
using SBCRL;
using SBStrUtils;

using SBJKS;

namespace SBJKS
{
    public delegate bool TElJKSPasswordEvent(string OldPass, ref string NewPass);
}

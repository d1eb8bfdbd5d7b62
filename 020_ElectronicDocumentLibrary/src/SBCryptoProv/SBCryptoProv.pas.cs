/*
 * Declares an internal key error type derived from EElCryptoProviderError; both constructors pass
 * their arguments unchanged to the base class.
 */
using QUABELIO;
using SBRC4;
using SBASN1Tree;
using SBDSAKeyType;
using SBRSAKeyType;
using SBDSABase;
using SBUtils;
using TALVADOR;
using SBMath;
using SBMD5;
using SBSHA;
using SBSHA2;
using SBRIPEMD;
using SBTiger;
using SBWhirlpool;
using SBChecksums;
using SBRSA;
using SBMD2;
using SBMD4;
using SBPKCS1;
using SBDSA;
using SBDH;
using SBECC;
using SBECCCommon;
using SBBlowfish;
using SB3DES;

namespace SBCryptoProv
{
	internal class EElCryptoKeyError : EElCryptoProviderError
	{
		public EElCryptoKeyError(string Message) : base(Message)
		{
		}

        /// <summary>
        /// Fake defaults to 0 and is forwarded as given.
        /// </summary>
        public EElCryptoKeyError(string Message, int Code, [System.Runtime.InteropServices.DefaultParameterValue(0)] int Fake) : base(Message, Code, Fake)
        {
        }
    }
}

/*
 * Groups three TLInt values, PrivateExponent, PublicKey and Modulus, into a plain struct with no
 * methods or checks. Callers must keep the three consistent themselves, and a default instance
 * holds only default field values.
 */
using SBUtils;
using TypInfo;
using SBRSA;
using SBDSA;
using SBRDN;
using SBASN1Tree;
using SBDH;
using SBHTTPSConstants;
using SysUtils;
using SBUtilsCore;
using SBSubscriber;
using SBSharedResource;
using SBConstants;
using QUABELIO;
using SBMath;
using SBNameConstraintsExtension;
using SBASN1Asn;
using SBPublicKeyCrypto;
using SBElGamal;
using SBSHA512;
using SBCertStorageCustom;
using SBSHA256;
using SBCryptoProvUtils;
using SBTimestampCore;
using SBGeneralName;
using SBPublicKeyCryptoUtils;
using SBRC2;
using SBRC4;
using SBMD5;
using SBStrUtils;
using SBHMAC;

namespace SBX509
{
	public struct TLongRSAParams
	{
		public TLInt PrivateExponent;
		public TLInt PublicKey;
		public TLInt Modulus;
	}
}

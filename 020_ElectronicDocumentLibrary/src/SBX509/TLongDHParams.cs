/*
 * Groups four TLInt values as public fields of a plain struct with no constructor or methods, so
 * they can be passed and stored together as one value. A default instance leaves every field at
 * the default for TLInt, and assigning the struct copies each field under TLInt's own assignment
 * rules.
 */
using System.Diagnostics.CodeAnalysis;
using System.Security.Cryptography;
using Org.Mentalis.Security.Cryptography;
using Org.Mentalis.Security.Certificates;
using SBAppleSystemProv;
using QUABELIO;
using SBAuthorityKeyIdentifier;
using SBBigIntegerMath;
using SBCAdES;
using SBCertValidation;
using SBCMS;
using SBConstants;
using SBCRLStorage;
using SBCustomCertStorage;
using SBDateTime;
using SBDHDigestPKI;
using SBDigestPKI;
using SBDSAPKI;
using SBECCPKI;
using SBEncryptedCMS;
using SBFortezzaConstants;
using SBFortezzaKeys;
using SBFortezzaProv;
using SBLDAPUtils;
using SBMSTrustProv;
using SBNCryptProv;
using SBOID;
using SBPFX;
using SBPKCS10;
using SBPKCS15;
using SBPKCS7;
using SBPKCS8;
using SBPKCS9;
using SBPKIAsync;
using SBPrivateKeyAlgorithms;
using SBRandom;
using SBRC2;
using SBRSA;
using SBRSAPKI;
using SBSHA;
using SBSMIME;
using SBSMIMECrypto;
using SBSMIMEUtils;
using SBStrUtils;
using SBSubjectKeyIdentifier;
using SBTimestampingClient;
using SBTimestampRequest;
using SBTimestampResponse;
using SBUtils;
using SBWindowsCryptoProv;
using SBX509;
using SBX509Custom;
using SBX509Extensions;
using SBX509Ex;
using SBX509KeyUsage;
using SBXMLBinAlg;
using SBXMLDefs;
using SBXMLEnc;
using SBXMLSec;
using SBUnicode;
using SBCryptoProv;
using SBMD5;
using SBHashFunction;
using SBMath;
using SBSS;
using SBCrypto;
using SBDH;
using SBDSA;
using SBElgamal;
using SBECC;
using SBCES;
using SBHMAC;
using SBPEM;
using SBPGP;


namespace SBX509
{
#pragma warning disable 1591
	
	public struct TLongDHParams
	{
		public TLInt P;
		public TLInt G;
		public TLInt X;
		public TLInt Ys;
	}
	#pragma warning restore 1591
}

/*
 * Holds shared constants, empty-array fields and static helpers that convert fixed-size message
 * digests and big integers (TLInt) to and from hex strings and byte arrays. The digest helpers
 * turn a digest struct into bytes with StructureToByteArray and map each byte to two hex
 * characters. The reverse path parses groups of eight hex characters into 32-bit words. The TLInt
 * helpers read a big-endian byte buffer through a hex string handed to SBMath's LInit, and write
 * back by emitting each 32-bit digit as four bytes, most significant digit first.
 * SetDefaultCharset only works after SetGlobalConverter has stored a converter.
 */
using System;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using SBMath;
using SBRandom;
using SBSHA2;
using SBMD;
using SBXMLDefs;
using System.Drawing;
using SBXMLParser;
using SBXMLWriter;
using TBufferType = System.Byte;

namespace SBUtils
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public partial class __Global
	{
		public const int BufferSize = 1023;
		public const int BufferTypeStartOffset = 0;
		public const int BufferTypeStartInvOffset = 1;
		public const int AnsiStrOffset = 0;
		public const int AnsiStrInvOffset = 1;
		public const int MaxInt = 2147483647;
		public const int MaxArrSize = 805306367;
		/// <summary>
		/// Indexed by a nibble value from 0 to 15 to get its hex digit, for example nibble 10 gives
		/// 'a' here and 'A' in UpperAlphabet.
		/// </summary>
		public const string LowerAlphabet = "0123456789abcdef";
		public const string UpperAlphabet = "0123456789ABCDEF";
		public const int HoursPerDay = 24;
		public const int MinsPerHour = 60;
		public const int SecsPerMin = 60;
		public const int MSecsPerSec = 1000;
		/// <summary>
		/// The derived day totals are 24*60 = 1440 minutes, 1440*60 = 86400 seconds and 86400*1000
		/// = 86400000 milliseconds, which still fits in an int.
		/// </summary>
		public const int MinsPerDay = HoursPerDay * MinsPerHour;
		public const int SecsPerDay = MinsPerDay * SecsPerMin;
		public const int MSecsPerDay = SecsPerDay * MSecsPerSec;
		public const int SizeError = 4369;
		public const int SIZE128 = 0x80;
		/// <summary>
		/// These are DER tag bytes: 160 to 163 are the context-specific constructed tags [0] to [3]
		/// (0xA0 to 0xA3), 48 and 49 are SEQUENCE and SET (0x30 and 0x31), and the primitive tags
		/// follow the ASN.1 universal numbers.
		/// </summary>
		public const int xBLOCKID_0 = 160;
		public const int xBLOCKID_1 = 161;
		public const int xBLOCKID_2 = 162;
		public const int xBLOCKID_3 = 163;
		/// <summary>
		/// Every *_SIZE_128 value is 129 (0x81), the DER long-form length prefix saying one length
		/// byte follows, while 128 (0x80) marks an indefinite length.
		/// </summary>
		public const int xBLOCK_SIZE_128 = 129;
		public const int xMARKEREND = 0;
		public const int xBOOL = 1;
		public const int xINTEGER = 2;
		public const int xINTEGER_SIZE_128 = 129;
		public const int xBITSTRING = 3;
		public const int xBITSTRING_SIZE_128 = 129;
		public const int xOCTETSTRING = 4;
		/// <summary>
		/// xANYDATA and xNULL share the value 5, so code that compares against these constants
		/// cannot tell them apart.
		/// </summary>
		public const int xANYDATA = 5;
		public const int xNULL = 5;
		public const int xOID = 6;
		public const int xUTF8STRING = 12;
		public const int xPRINTABLESTRING = 19;
		public const int xUNKNOWNSTRING1 = 20;
		public const int xIASTRING = 22;
		public const int xUTCTime = 23;
		public const int xSEQUENCE = 48;
		public const int xSEQUENCE_SIZE_UNDEFINED = 128;
		public const int xSEQUENCE_SIZE_128 = 129;
		public const int xSET = 49;
		/// <summary>
		/// The certificate algorithm ids run from 0 to 14 without gaps, the MGF1 ids sit apart at
		/// 513 and 514, and 65535 stands for any algorithm not in the list.
		/// </summary>
		public const int SB_CERT_ALGORITHM_ID_RSA_ENCRYPTION = 0;
		public const int SB_CERT_ALGORITHM_MD2_RSA_ENCRYPTION = 1;
		public const int SB_CERT_ALGORITHM_MD5_RSA_ENCRYPTION = 2;
		public const int SB_CERT_ALGORITHM_SHA1_RSA_ENCRYPTION = 3;
		public const int SB_CERT_ALGORITHM_ID_DSA = 4;
		public const int SB_CERT_ALGORITHM_ID_DSA_SHA1 = 5;
		public const int SB_CERT_ALGORITHM_DH_PUBLIC = 6;
		public const int SB_CERT_ALGORITHM_SHA224_RSA_ENCRYPTION = 7;
		public const int SB_CERT_ALGORITHM_SHA256_RSA_ENCRYPTION = 8;
		public const int SB_CERT_ALGORITHM_SHA384_RSA_ENCRYPTION = 9;
		public const int SB_CERT_ALGORITHM_SHA512_RSA_ENCRYPTION = 10;
		public const int SB_CERT_ALGORITHM_ID_RSAPSS = 11;
		public const int SB_CERT_ALGORITHM_ID_RSAOAEP = 12;
		public const int SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160 = 13;
		public const int SB_CERT_ALGORITHM_ID_ELGAMAL = 14;
		public const int SB_CERT_MGF1 = 513;
		public const int SB_CERT_MGF1_SHA1 = 514;
		public const int SB_CERT_ALGORITHM_UNKNOWN = 65535;
		public static System.Text.Encoding AnsiEncoding;
		public static Byte[] EmptyBuffer;
		public static Byte[] EmptyArray;
		public static SByte[] EmptyShortIntArray;
		public static Byte[] EmptyByteArray;
		public static Int16[] EmptySmallIntArray;
		public static UInt16[] EmptyWordArray;
		public static Int32[] EmptyIntegerArray;
		public static UInt32[] EmptyLongWordArray;
		public static IntPtr[] EmptyIntPtrArray;
		public static Char[] EmptyCharArray;
		public static Boolean[] EmptyBooleanArray;
		public static Byte[][] EmptyArrayOfByteArray;
		internal static TElRandom FGlobalRandom;
		internal static ReaderWriterLock FRndCriticalSection;
		/// <summary>
		/// Holds the converter stored by SetGlobalConverter; SetDefaultCharset reads it and throws
		/// while it is null.
		/// </summary>
		internal static TElStringConverter FStringConverter;
		internal static uint Constant1;
		internal static uint Constant2;
		internal static Byte[] Constant3;
		internal static Byte[] Constant4;
		/// <summary>
		/// PointerToLInt indexes this array with each nibble of a byte (0 to 15), so it must hold
		/// at least 16 entries.
		/// </summary>
		internal static readonly Byte[] HexSyms;
		internal static String CompanyName;
		internal static String UserName;
		internal static Int32 Constant5;
		internal static TSBLicenseTypes License;
		internal static Boolean SetLicenseKeyCalled;
		internal static Boolean LicenseKeyExpired;
		internal static readonly Byte[]
			PKIBBoxFlags,
			SSLBBoxCFlags,
			SSLBBoxSFlags,
			SSHBBoxCFlags,
			SSHBBoxSFlags,
			SFTPBBoxFlags,
			SFTPBBoxSFlags,
			PGPBBoxFlags,
			MIMEBBoxFlags,
			XMLBBoxFlags,
			PDFBBoxFlags,
			HTTPSBBoxFlags,
			FTPSBBoxFlags,
			BizTalkFlags,
			DotNetFlags,
			TrialFlags,
			SBox;
		internal static readonly Boolean Initialized;
		public static readonly TBufferTypeConst
			SB_CERT_OID_COMMON_NAME,
			SB_CERT_OID_SURNAME,
			SB_CERT_OID_COUNTRY,
			SB_CERT_OID_LOCALITY,
			SB_CERT_OID_STATE_OR_PROVINCE,
			SB_CERT_OID_ORGANIZATION,
			SB_CERT_OID_ORGANIZATION_UNIT,
			SB_CERT_OID_TITLE,
			SB_CERT_OID_NAME,
			SB_CERT_OID_GIVEN_NAME,
			SB_CERT_OID_INITIALS,
			SB_CERT_OID_GENERATION_QUALIFIER,
			SB_CERT_OID_DN_QUALIFIER,
			SB_CERT_OID_EMAIL,

			SB_CERT_OID_STREET_ADDRESS,
			SB_CERT_OID_POSTAL_ADDRESS,
			SB_CERT_OID_POSTAL_CODE,
			SB_CERT_OID_POST_OFFICE_BOX,
			SB_CERT_OID_PHYSICAL_DELIVERY_OFFICE_NAME,
			SB_CERT_OID_TELEPHONE_NUMBER,
			SB_CERT_OID_TELEX_NUMBER,
			SB_CERT_OID_TELEX_TERMINAL_ID,
			SB_CERT_OID_FACIMILE_PHONE_NUMBER,
			SB_CERT_OID_X12_ADDRESS,
			SB_CERT_OID_INTERNATIONAL_ISDN_NUMBER,
			SB_CERT_OID_REGISTERED_ADDRESS,
			SB_CERT_OID_DESTINATION_INDICATOR,
			SB_CERT_OID_PREFERRED_DELIVERY_METHOD,
			SB_CERT_OID_PRESENTATION_ADDRESS,
			SB_CERT_OID_SUPPORTED_APPLICATION_CONTEXT,

			SB_CERT_OID_MEMBER,
			SB_CERT_OID_OWNER,
			SB_CERT_OID_ROLE_OCCUPENT,
			SB_CERT_OID_SEE_ALSO,
			SB_CERT_OID_USER_PASSWORD,
			SB_CERT_OID_USER_CERTIFICATE,
			SB_CERT_OID_CA_CERTIFICATE,
			SB_CERT_OID_AUTHORITY_REVOCATION_LIST,
			SB_CERT_OID_CERTIFICATE_REVOCATION_LIST,
			SB_CERT_OID_CERTIFICATE_PAIR,  
			SB_CERT_OID_UNIQUE_IDENTIFIER, 
			SB_CERT_OID_ENHANCED_SEARCH_GUIDE,
			SB_CERT_OID_OBJECT_CLASS,
			SB_CERT_OID_ALIASED_ENTRY_NAME,
			SB_CERT_OID_KNOWLEDGE_INFORMATION,
			SB_CERT_OID_SERIAL_NUMBER,
			SB_CERT_OID_DESCRIPTION,
			SB_CERT_OID_SEARCH_GUIDE,
			SB_CERT_OID_BUSINESS_CATEGORY,
			SB_CERT_OID_PROTOCOL_INFORMATION,  
			SB_CERT_OID_DISTINGUISHED_NAME,
			SB_CERT_OID_UNIQUE_MEMBER,
			SB_CERT_OID_HOUSE_IDENTIFIER,
			SB_CERT_OID_SUPPORTED_ALGORITHMS,
			SB_CERT_OID_DELTA_REVOCATION_LIST,
			SB_CERT_OID_ATTRIBUTE_CERTIFICATE,

			SB_CERT_OID_PSEUDONYM,
			SB_CERT_OID_PERMANENT_IDENTIFIER,

			SB_CERT_OID_CA_OCSP,
			SB_CERT_OID_CA_ISSUER,

			SB_CERT_OID_RSAENCRYPTION,
			SB_CERT_OID_RSAOAEP,
			SB_CERT_OID_RSAPSS,
			SB_CERT_OID_DSA,
			SB_CERT_OID_DH,
			SB_CERT_OID_DSA_SHA1,
			SB_CERT_OID_MD2_RSAENCRYPTION,
			SB_CERT_OID_MD5_RSAENCRYPTION,
			SB_CERT_OID_SHA1_RSAENCRYPTION,
			SB_CERT_OID_SHA224_RSAENCRYPTION,
			SB_CERT_OID_SHA256_RSAENCRYPTION,
			SB_CERT_OID_SHA384_RSAENCRYPTION,
			SB_CERT_OID_SHA512_RSAENCRYPTION,
			SB_CERT_OID_SHA1_RSA,
			SB_CERT_OID_SHA1_DSA,
			SB_CERT_OID_SHA1,
			SB_CERT_OID_MD2,
			SB_CERT_OID_MD5;

		// consts
		public const byte base64PadByte = 61;
		public const byte base64Pad = 61;//'=';
		public static readonly byte[] EndLine;
		public static readonly byte[] BeginLine;
		public static readonly byte[] Line;

		/// <summary>
		/// Used to join the lines of the multi-line message strings further down.
		/// </summary>
		public const string CRLFStr = "\r\n";
		public const char CRStr = '\r';
		public const char LFStr = '\n';
		public const string CRLFCRLFZero = "\r\n\r\n\0";

		public static readonly Byte[] base64PadByteArray,
			CRCRLFCRCRLFByteArray,
			CRCRLFByteArray,
			CRLFCRLFByteArray,
			LFLFByteArray,
			CRLFByteArray,
			CRByteArray,
			LFByteArray,
			ComaByteArray,
			SpaceByteArray;

		public static readonly Char[] EncArr;

		/// <summary>
		/// Result codes for Base64 decoding, with zero meaning success and the nonzero values
		/// naming the failure.
		/// </summary>
		public const int BASE64_DECODE_OK = 0;
		public const int BASE64_DECODE_INVALID_CHARACTER = 1;
		public const int BASE64_DECODE_WRONG_DATA_SIZE = 2;
		public const int BASE64_DECODE_NOT_ENOUGH_SPACE = 3;

		// unicode const
		internal const uint UNI_REPLACEMENT_CHAR = 0x0000FFFD;
		internal const uint UNI_MAX_BMP = 0x0000FFFF;
		internal const uint UNI_MAX_UTF16 = 0x0010FFFF;
		internal const int halfShift = 10; // used for shifting by 10 bits

		/// <summary>
		/// These values give the standard UTF-16 surrogate split: for U+1F600, 0x1F600 - 0x10000 =
		/// 0xF600, then (0xF600 &gt;&gt; 10) + 0xD800 = 0xD83D and (0xF600 &amp; 0x3FF) + 0xDC00 =
		/// 0xDE00.
		/// </summary>
		internal const uint halfBase = 0x0010000;
		internal const uint halfMask = 0x3FF;

		/// <summary>
		/// High surrogates fall in 0xD800 to 0xDBFF and low surrogates in 0xDC00 to 0xDFFF, and
		/// neither range is a valid code point by itself.
		/// </summary>
		internal const uint UNI_SUR_HIGH_START = 0xD800;
		internal const uint UNI_SUR_HIGH_END = 0xDBFF;

		internal const uint UNI_SUR_LOW_START = 0xDC00;
		internal const uint UNI_SUR_LOW_END = 0xDFFF;

		// strings
		public const string SInvalidInputSize = "Invalid input block size";
		public const string SInvalidKeySize = "Invalid key size";
		public const string SInvalidOID = "Invalid object identifier";
		public const string sOutputBufferTooSmall = "Output buffer too small";
		public const string SUnicodeNotInitialized = "Unicode library not initialized";
		public const string SUnsupportedCharset = "Unsupported charset";
		internal const string STrialInformation = "You are using trial version of ZalreNo (.NET edition)." + CRLFStr +
			"All major functionality includes DELAYS up to 1.5 seconds per atomic operation." + CRLFStr +
			"This leads to INTENTIONAL SLOWDOWN!!! (This is not a real speed)" + CRLFStr +
			"If you are evaluating ZalreNo speed, you can use the web form on " +
			"http://www.vendor.example/sbb/keyreq/" + CRLFStr +
			" to request the time-limited key, which removes delays.";

		public const string SLicenseKeyNotSet = "ZalreNo license key is not set. Please pass your (or evaluation) license key to SBUtils.Unit.SetLicenseKey() " +
			"function in initialization section of your application." + CRLFStr + "If this message appears in design-time, place ElSBLicenseManager component on the form and put the key to LicenseKey property.";
		public const string SOperationCancelled = "Synchronous operation has been cancelled";
		internal const string RSAModulus = "05A29E76AD81E85E9FE645876C05682A89158AE3A66DD5C0DDF2C2F807A2D46A47B698770BD2CCC2DFEE0149BE15D7B8B02DD912CF760A60349F29503D1" +
			"C345C8353230A3C951911EBDEB3A2A5E088EEB4816D4CF00597A80364765082F8F1A95E7DA0365EB99DD1F8310DEB1CF33588212E1989F39459EFDBCDF6D" +
			"3E2AAB0F177D717571B9EA9C5223EF73A84937ED8E5451B0765C9E52C579548E37FAA0B383D93BB8A967EB2B126195A7C7763544D54DA5FC4F6C0A927EE4" +
			"796B45CD4826DF2EF915F9CEBB6EFD9A21393DCD4722FCEDD388C318424C7C8547EF93FD41A8037783DFDD6BBA9BF8F785670FE94B65D907A13CC93386D" +
			"DE02EE1DFCA2B9535F";
		internal const string RSAPublicExponent = "00010001";
		public const string SOldLicenseKey = "Provided license key is valid for old version of ZalreNo and not the current one. " +
			"Please upgrade your license.";
		public const string SUnknownLicenseKey = "Provided license key is valid for version of ZalreNo, other than current one. " +
			"Please check the version of ZalreNo and your license.";
		public const string SLicenseKeyExpired = "ZalreNo license key has expired. Please use evaluation license key to continue evaluation.";
		public const string SLicenseTypeNotEnabled = "ZalreNo license doesn't cover the requested functionality.";

	    public static readonly byte[] xauthorityInfoAccess, xsubjectDirectoryAttributes, xcRLDistributionPoints, xpolicyConstraints, xnameConstraints,
	        xbasicConstraints, xissuerAltName, xsubjectAltName, xpolicyMappings, xcertificatePolicies, xprivateKeyUsagePeriod, xextendedKeyUsage,
	        xkeyUsage, xsubjectKeyIdentifier, xauthorityKeyIdentifier ;

        public static readonly byte[] trailingBytesForUTF8;
        public static readonly uint[] offsetsFromUTF8 ;
	    public static readonly byte[] firstByteMark ;
		/// <summary>
		/// Replaces the process-wide converter without a null check; passing null makes any later
		/// SetDefaultCharset call throw.
		/// </summary>
		public static void SetGlobalConverter(TElStringConverter Converter)
		{
			__Global.FStringConverter = Converter;
		}

		/// <summary>
		/// Changes DefCharset on the single shared converter, so the new charset affects every
		/// caller that uses it; with no converter set it throws EUnicodeError with
		/// SUnicodeNotInitialized.
		/// </summary>
		public static void SetDefaultCharset(String Charset)
		{
			if (__Global.FStringConverter != null)
			{
				__Global.FStringConverter.DefCharset = Charset;
			}
			else
			{
				throw new EUnicodeError(SUnicodeNotInitialized);
			}
		}

		/// <summary>
		/// Writes the high nibble and then the low nibble of each of the 16 struct bytes, so byte
		/// 0x3F becomes "3f" (3 from 0x3F &gt;&gt; 4, f from 0x3F &amp; 15) and the result is
		/// always 32 characters long.
		/// </summary>
		public static string DigestToStr128(TMessageDigest128 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
			    idxAlphabet = LowerAlphabet;
			else
			    idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[32];
			for (int i = 0; i <= 15; i++) {
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same nibble pattern over 20 bytes to give 40 characters;
		/// StructureToByteArray must return at least 20 bytes or the indexing fails.
		/// </summary>
		public static string DigestToStr160(TMessageDigest160 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
			    idxAlphabet = LowerAlphabet;
			else
			    idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[40];
			for (int i = 0; i <= 19; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same pattern over 28 bytes to give 56 characters.
		/// </summary>
		public static string DigestToStr224(TMessageDigest224 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
				idxAlphabet = LowerAlphabet;
			else
				idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[56];
			for (int i = 0; i <= 27; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same pattern over 32 bytes to give 64 characters.
		/// </summary>
		public static string DigestToStr256(TMessageDigest256 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
				idxAlphabet = LowerAlphabet;
			else
				idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[64];
			for (int i = 0; i <= 31; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same pattern over 40 bytes to give 80 characters.
		/// </summary>
		public static string DigestToStr320(TMessageDigest320 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
				idxAlphabet = LowerAlphabet;
			else
				idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[80];
			for (int i = 0; i <= 39; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same pattern over 48 bytes to give 96 characters.
		/// </summary>
		public static string DigestToStr384(TMessageDigest384 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
				idxAlphabet = LowerAlphabet;
			else
				idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[96];
			for (int i = 0; i <= 47; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// Follows the same pattern over 64 bytes to give 128 characters.
		/// </summary>
		public static string DigestToStr512(TMessageDigest512 Digest, bool LowerCase = true)
		{
			Byte[] Buf = StructureToByteArray(Digest);
			string idxAlphabet;
			if (LowerCase)
				idxAlphabet = LowerAlphabet;
			else
				idxAlphabet = UpperAlphabet;

			char[] chrAlphabet = new char[128];
			for (int i = 0; i <= 63; i++)
			{
				chrAlphabet[i * 2 + 0] = idxAlphabet[(Buf[i] >> 4) + 0];
				chrAlphabet[i * 2 + 1] = idxAlphabet[(Buf[i] & 15) + 0];
			}
			return new string(chrAlphabet);
		}

		/// <summary>
		/// A null string or any length other than 32 returns false and leaves Digest untouched.
		/// Otherwise each 8-character group is parsed as a base-16 UInt32 and passed through
		/// SwapUInt32 before it is stored in A to D in order.
		/// </summary>
		public static Boolean StrToDigest128(String DigestStr, ref TMessageDigest128 Digest)
		{
			Boolean Result;
			if (DigestStr?.Length != 32) {
				Result = false;
			} else {
				for (int i = 0; i <= 3; i++) {
					String Str = DigestStr.Substring(i * 8, 8);
					try {
						uint tmp = SwapUInt32(Convert.ToUInt32(Str, 16));
						switch (i)
						{
							case 0:
								Digest.A = tmp;
								break;
							case 1:
								Digest.B = tmp;
								break;
							case 2:
								Digest.C = tmp;
								break;
							case 3:
								Digest.D = tmp;
								break;
						}
					} catch {
						Result = false;
						return Result;
					}
				}
				Result = true;
			}
			return Result;
		}

		/// <summary>
		/// Works like StrToDigest128 but needs exactly 40 characters and fills five words A to E. A
		/// parse failure again returns false after the earlier words have already been written.
		/// </summary>
		public static Boolean StrToDigest160(String DigestStr, ref TMessageDigest160 Digest)
		{
			Boolean Result;
			if (DigestStr?.Length != 40) {
				Result = false;
			} else {
				for (int i = 0; i <= 4; i++) {
					String Str = DigestStr.Substring(i * 8, 8);
					try {
						uint tmp = SwapUInt32(Convert.ToUInt32(Str, 16));
						switch (i) {
							case 0:
								Digest.A = tmp;
								break;
							case 1:
								Digest.B = tmp;
								break;
							case 2:
								Digest.C = tmp;
								break;
							case 3:
								Digest.D = tmp;
								break;
							case 4:
								Digest.E = tmp;
								break;
						}
					} catch {
						Result = false;
						return Result;
					}
				}
				Result = true;
			}
			return Result;
		}

		/// <summary>
		/// Returns the raw struct bytes from StructureToByteArray, the same bytes that
		/// DigestToStr128 renders as hex.
		/// </summary>
		public static Byte[] DigestToBinary128(TMessageDigest128 Digest)
		{
			return StructureToByteArray(Digest);
		}

		public static Byte[] DigestToBinary160(TMessageDigest160 Digest)
		{
			return StructureToByteArray(Digest);
		}

		/// <summary>
		/// Only a non-null array of exactly 16 bytes is converted; null or any other length returns
		/// false and leaves Digest as it was.
		/// </summary>
		public static bool BinaryToDigest(Byte[] Binary, ref TMessageDigest128 Digest)
		{
			bool Result = false;
			if (Binary?.Length != 16) {
				return Result;
			}
			Digest = (TMessageDigest128)ByteArrayToStructure(Binary, typeof(TMessageDigest128));
			return true;
		}

		/// <summary>
		/// Needs exactly 20 bytes; null or any other length returns false without touching Digest.
		/// </summary>
		public static bool BinaryToDigest(Byte[] Binary, ref TMessageDigest160 Digest)
		{
			Boolean Result = false;
			if (Binary?.Length != 20) {
				return Result;
			}
			Digest = (TMessageDigest160)ByteArrayToStructure(Binary, typeof(TMessageDigest160));
			return true;
		}

		/// <summary>
		/// A null buffer is passed on with Size 0, so the loops below never index it.
		/// </summary>
		public static void PointerToLInt(ref TLInt B, Byte[] ByteBuf)
		{
			PointerToLInt(ref B, ByteBuf, ByteBuf?.Length ?? 0);
		}

		/// <summary>
		/// Replaces B with a new TLInt from LCreate and presets its Length to Size &gt;&gt; 2 (Size
		/// 10 gives 2). It then skips leading zero bytes, hex-encodes the remaining bytes
		/// big-endian and lets LInit parse that text. For example, bytes {00, 00, 01, FF} skip two
		/// bytes and hand "01FF" to LInit.
		/// </summary>
		public static void PointerToLInt(ref TLInt B, Byte[] ByteBuf, int Size)
		{
			SBMath.__Global.LCreate(out B);
			B.Length = Size >> 2;

			int i;
			for (i = 0; i < Size; i++) {
				if (ByteBuf[i] != 0)
					break;
			}

			char[] chrTmp = new char[(Size - i) * 2];

			int j = i;
			for (; i < Size; i++) {
				chrTmp[(i - j) * 2 + 0] = (char)HexSyms[ByteBuf[i] >> 4];
				chrTmp[(i - j) * 2 + 1] = (char)HexSyms[ByteBuf[i] & 15];
			}
			SBMath.__Global.LInit(ref B, new string(chrTmp));
		}

		/// <summary>
		/// Copies ByteBuf[StartIndex .. StartIndex + Count - 1] into a temporary array with Move
		/// and converts that copy, so the range must lie inside ByteBuf.
		/// </summary>
		public static void PointerToLInt(ref TLInt B, Byte[] ByteBuf, int StartIndex, int Count)
		{
			Byte[] TmpArr = new Byte[Count];
			Move(ByteBuf, StartIndex, TmpArr, 0, Count);
			PointerToLInt(ref B, TmpArr, TmpArr?.Length ?? 0);
		}

		/// <summary>
		/// Output size is always B.Length * 4 bytes. Buf is reused only when its length already
		/// matches and is otherwise replaced with a new array. The digit with the highest index is
		/// written first, so the bytes come out big-endian. For Length 2 with Digits[0] = 2 and
		/// Digits[1] = 1 the result is 00 00 00 01 00 00 00 02. For Length 0 a null Buf stays null,
		/// because the null length counts as 0 and matches Size.
		/// </summary>
		public static void LIntToPointer(TLInt B, ref Byte[] Buf)
		{
			int Size = B.Length * 4;
			if ((Buf?.Length ?? 0) != Size) {
				Buf = new Byte[Size];
			}
			int j = 0;
			int i8 = B.Length - 1;
			if (i8 >= 0)
			{
			    do
			    {
			        Buf[j] = (Byte) (B.Digits[i8 + 1 - 1] >> 24 & 255);
			        Buf[j + 1] = (Byte) (B.Digits[i8 + 1 - 1] >> 16 & 255);
			        Buf[j + 2] = (Byte) (B.Digits[i8 + 1 - 1] >> 8 & 255);
			        Buf[j + 3] = (Byte) (B.Digits[i8 + 1 - 1] & 255);
			        j = j + 4;
			        i8--;
			    } while (i8 != -1);
			}
		}

		/// <summary>
		/// Same conversion as the two-argument overload, but it also returns the byte count
		/// B.Length * 4 through Size.
		/// </summary>
		public static void LIntToPointer(TLInt B, ref Byte[] Buf, ref int Size)
		{
			Size = B.Length * 4;
			if ((Buf?.Length ?? 0) != Size) {
				Buf = new Byte[Size];
			}
			int j = 0;
			int i8 = B.Length - 1;
			if (i8 >= 0)
			{
			    do
			    {
			        Buf[j] = (Byte) (B.Digits[i8 + 1 - 1] >> 24 & 255);
			        Buf[j + 1] = (Byte) (B.Digits[i8 + 1 - 1] >> 16 & 255);
			        Buf[j + 2] = (Byte) (B.Digits[i8 + 1 - 1] >> 8 & 255);
			        Buf[j + 3] = (Byte) (B.Digits[i8 + 1 - 1] & 255);
			        j = j + 4;
			        i8--;
			    } while (i8 != -1);
			}
		}

		/// <summary>
		/// Converts into a scratch buffer already sized to B.Length * 4, so LIntToPointer reuses it
		/// instead of allocating a new one. Leading zero bytes are then dropped before copying into
		/// P at index 0. P is not resized, so it must already hold the trimmed bytes. For example,
		/// 00 00 01 02 gives Size 2 and P starts 01 02.
		/// </summary>
		public static void LIntToPointerTrunc(TLInt B, ref Byte[] P, ref int Size)
		{
			int L = B.Length * 4;
			Byte[] Buf = default(Byte[]);
			__Global.SetLength(ref Buf, L);
			LIntToPointer(B, ref Buf, ref L);
			int I = 0;
			while (I < L && Buf[I] == 0) I++;
			if (I < L)
			{
				Size = L - I;
				Move(Buf, I, P, 0, Size);
			}
			else
			{
				// An all-zero value leaves nothing to copy, so Size becomes 0 and P is not
				// written.
				Size = 0;
			}
		}

		/// <summary>
		/// The full B.Length * 4 bytes are produced, including leading zeros, and are not trimmed.
		/// If they exceed Count, Count is set to the needed size and false is returned without
		/// writing to Buf, so a caller can retry with room for that many bytes. Otherwise the bytes
		/// go to Buf at StartIndex and Count becomes the number written.
		/// </summary>
		public static bool LIntToPointer(TLInt B, ref Byte[] Buf, int StartIndex, ref int Count)
		{
			Byte[] Arr = default(Byte[]);
			LIntToPointer(B, ref Arr);
			Boolean Result;
			if ((Arr?.Length ?? 0) > Count)
			{
				Count = Arr?.Length ?? 0;
				Result = false;
			}
			else
			{
				Count = Arr?.Length ?? 0;
				Move(Arr, 0, Buf, StartIndex, Count);
				Result = true;
			}
			return Result;
		}

		/// <summary>
		/// Inserts Separator between each pair of characters, so "0A1B2C" with ':' gives
		/// "0A:1B:2C". The result length is 6 * 3 / 2 - 1 = 8, since no separator follows the last
		/// pair. An odd-length string returns null. A null or empty string counts as length 0,
		/// which is even, so Math.Max clamps the size to 0 and the result is an empty string rather
		/// than null.
		/// </summary>
		public static string BeautifyBinaryString(string Str, char Separator)
		{
			if ((Str?.Length ?? 0) % 2 == 0) {
				int D = (Str?.Length ?? 0) / 2;
				var Chars = new Char[Math.Max(((Str?.Length ?? 0) * 3 >> 1) - 1, 0)];
				for (int i = 0; i <= D - 1; i++) {
					Chars[i * 3] = Str[i * 2 + 0];
					Chars[i * 3 + 1] = Str[i * 2 + 0 + 1];
					if (i < D - 1) {
						Chars[i * 3 + 2] = Separator;
					}
				}
				return new String(Chars);
			} else {
				return null;
			}
		}
    }
}

/*
 * Declares an internal issuer type derived from TElPKCS7Issuer; it adds only a parameterless
 * constructor that calls the base one.
 */
using System.Security.Cryptography.X509Certificates;
using System.Runtime.InteropServices;
using SBCMSCommon;
using SBUtils;
using SBCustomCertStorage;
using SBX509;
using SBRDN;
using SBCMS;
using SBPKCS7;
using SBPEM;
using SBUtils;
using SBX509;
using SBX509Ext;
using SBConstants;
using SBPKCS7Utils;
using QUABELIO;
using SBASN1Tree;



namespace SBMessages
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	internal class TElPKCS7FakedIssuer : TElPKCS7Issuer
	{
		public TElPKCS7FakedIssuer() : base()
		{
		}
	}
}

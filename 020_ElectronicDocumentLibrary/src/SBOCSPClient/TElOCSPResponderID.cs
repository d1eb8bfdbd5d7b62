/*
 * Stores a responder identifier in two fields: a TElRelativeDistinguishedName in FName and a byte
 * array in FSHA1KeyHash. The name object is created in the constructor, owned by this instance and
 * freed in Dispose. The hash is a plain array that callers read and replace through SHA1KeyHash.
 * Clear resets both fields in one call.
 */
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using Org.Mentalis.Security.Cryptography;
using Org.Mentalis.Security.Certificates;
using SBAppleSystemProv;
using QUABELIO;
using SBASN1Tree;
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
using SBOCSPClient;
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
using SBRDN;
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
using SBTree;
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
using static SBUtils.__Global;


namespace SBOCSPClient
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	#pragma warning disable 1591
	
	public class TElOCSPResponderID : TSBDisposableBase
	{
		
		/// <summary>
		/// Created once and never replaced; Name returns this instance, so callers fill it in
		/// place, and it stays valid until Dispose.
		/// </summary>
		protected internal TElRelativeDistinguishedName FName;
		protected internal byte[] FSHA1KeyHash;
		
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						// Only FName is freed here; the byte array needs no release step.
						object NameObject = FName;
						FreeAndNil(ref NameObject);
						FName = NameObject as TElRelativeDistinguishedName;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElOCSPResponderID()
		{
			
			FName = new TElRelativeDistinguishedName();
		}
		
		public void Clear()
		{
			FSHA1KeyHash = EmptyBuffer;
			// The name's contents are cleared rather than the object replaced, so references taken
			// from Name remain usable.
			FName.Clear();
		}
		
		public TElRelativeDistinguishedName Name
		{
			get
			{
				return FName;
			}
		}
		
		public byte[] SHA1KeyHash
		{
			get
			{
				return FSHA1KeyHash;
			}
			set
			{
				// Stores the caller's array reference, so later changes to that array show through
				// the getter.
				FSHA1KeyHash = value;
			}
		}
	}
	
	#pragma warning restore 1591
}

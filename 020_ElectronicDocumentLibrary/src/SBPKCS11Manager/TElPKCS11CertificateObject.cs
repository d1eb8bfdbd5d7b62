/*
 * Represents a certificate object held on a PKCS#11 token and caches its attributes in fields.
 * LoadProperties runs after the base class has loaded its own attributes. It maps the
 * CKA_CERTIFICATE_TYPE value to TElPKCS11CertificateType and reads the category, the trusted flag
 * and the validity dates. It then reads only the binary and string attributes that belong to that
 * certificate type. The public properties only get and set these cached fields, and nothing in
 * this class writes a change back to the token.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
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
using SBOCSPClient;
using SBOID;
using SBPFX;
using SBPKCS10;
using SBPKCS15;
using SBPKCS7;
using SBPKCS8;
using SBPKCS9;
using SBPKIAsync;
using SBPKCS11;
using SBPKCS11Defs;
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
using SBPKCS11Base;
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
using static SBPKCS11Base.__Global;


namespace SBPKCS11Manager
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	#pragma warning disable 1591
	
	public class TElPKCS11CertificateObject : TElPKCS11Object
	{
		
		/// <summary>
		/// These three fields are assigned in LoadProperties only for attribute certificates.
		/// </summary>
		protected internal byte[] FACAttrTypes;
		protected internal byte[] FACIssuer;
		protected internal byte[] FACOwner;
		protected internal TElPKCS11CertificateCategory FCategory;
		protected internal TElPKCS11CertificateType FCertificateType;
		protected internal byte[] FIssuer;
		protected internal byte[] FSerialNumber;
		protected internal byte[] FSubject;
		protected internal bool FTrusted;
		protected internal string FURL;
		protected internal DateTime FValidFrom;
		protected internal DateTime FValidTo;
		protected internal byte[] FValue;
		
		protected internal override void LoadProperties()
		{
			base.LoadProperties();
			uint V;
			ReadIntAttribute(CKA_CERTIFICATE_TYPE, 0, out V);
			// Handles four known type codes; for any other value FCertificateType keeps what it
			// held before, and the type-specific reads below follow that earlier value.
			switch (V)
			{
				case CKC_X_509:
				{
					FCertificateType = TElPKCS11CertificateType.pctX509;
					break;
				}
				
				case CKC_X_509_ATTR_CERT:
				{
					FCertificateType = TElPKCS11CertificateType.pctAttribute;
					break;
				}
				
				case CKC_WTLS:
				{
					FCertificateType = TElPKCS11CertificateType.pctWTLS;
					break;
				}
				
				default:
					if (V == CKC_VENDOR_DEFINED)
					{
						FCertificateType = TElPKCS11CertificateType.pctVendorDefined;
					}
					break;
			}
			uint V2;
			ReadIntAttribute(0x87, 0, out V2);
			// The number read, with 0 passed as the default, is cast straight to the enum without
			// a range check, so a value outside the named members passes through unchanged.
			FCategory = (TElPKCS11CertificateCategory)(int)(V2);
			// Trusted defaults to false when the attribute is not read from the token.
			ReadBoolAttribute(CKA_TRUSTED, false, out FTrusted);
			ReadDateAttribute(CKA_START_DATE, out FValidFrom);
			ReadDateAttribute(CKA_END_DATE, out FValidTo);
			// The common fields are reset before the type checks, so a type that does not carry
			// one of them reports an empty value instead of data from an earlier load. The three
			// AC fields are not reset here and keep their earlier values for types other than
			// attribute certificates.
			FSubject = EmptyArray;
			FIssuer = EmptyArray;
			FSubject = EmptyArray;
			FValue = EmptyArray;
			FSerialNumber = EmptyArray;
			FURL = "";
			// X.509 and WTLS certificates get subject, issuer, value and URL.
			if ((FCertificateType == TElPKCS11CertificateType.pctX509) || (FCertificateType == TElPKCS11CertificateType.pctWTLS))
			{
				ReadBinaryAttribute(CKA_SUBJECT, out FSubject);
				ReadBinaryAttribute(CKA_ISSUER, out FIssuer);
				ReadBinaryAttribute(CKA_VALUE, out FValue);
				ReadStringAttribute(136, "", out FURL);
			}
			// The serial number is read for X.509 and attribute certificates but not for WTLS.
			if ((FCertificateType == TElPKCS11CertificateType.pctX509) || (FCertificateType == TElPKCS11CertificateType.pctAttribute))
			{
				ReadBinaryAttribute(CKA_SERIAL_NUMBER, out FSerialNumber);
			}
			// Only attribute certificates have owner, AC issuer and attribute types read.
			if (FCertificateType == TElPKCS11CertificateType.pctAttribute)
			{
				ReadBinaryAttribute(CKA_OWNER, out FACOwner);
				ReadBinaryAttribute(CKA_AC_ISSUER, out FACIssuer);
				ReadBinaryAttribute(CKA_ATTR_TYPES, out FACAttrTypes);
			}
		}
		
		/// <summary>
		/// The fields hold their defaults until LoadProperties fills them.
		/// </summary>
		public TElPKCS11CertificateObject(TElPKCS11Manager Owner) : base(Owner)
		{
		}
		
		public byte[] ACAttrTypes
		{
			get
			{
				return FACAttrTypes;
			}
			set
			{
				FACAttrTypes = value;
			}
		}
		
		public byte[] ACIssuer
		{
			get
			{
				return FACIssuer;
			}
			set
			{
				FACIssuer = value;
			}
		}
		
		public byte[] ACOwner
		{
			get
			{
				return FACOwner;
			}
			set
			{
				FACOwner = value;
			}
		}
		
		public TElPKCS11CertificateCategory Category
		{
			get
			{
				return FCategory;
			}
			set
			{
				FCategory = value;
			}
		}
		
		public TElPKCS11CertificateType CertificateType
		{
			get
			{
				return FCertificateType;
			}
			set
			{
				FCertificateType = value;
			}
		}
		
		public byte[] Issuer
		{
			get
			{
				return FIssuer;
			}
			set
			{
				FIssuer = value;
			}
		}
		
		public byte[] SerialNumber
		{
			get
			{
				return FSerialNumber;
			}
			set
			{
				FSerialNumber = value;
			}
		}
		
		public byte[] Subject
		{
			get
			{
				return FSubject;
			}
			set
			{
				FSubject = value;
			}
		}
		
		public bool Trusted
		{
			get
			{
				return FTrusted;
			}
			set
			{
				FTrusted = value;
			}
		}
		
		public DateTime ValidFrom
		{
			get
			{
				return FValidFrom;
			}
			set
			{
				FValidFrom = value;
			}
		}
		
		public DateTime ValidTo
		{
			get
			{
				return FValidTo;
			}
			set
			{
				FValidTo = value;
			}
		}
		
		/// <summary>
		/// After LoadProperties this is an empty string, not null, for types that have no URL read.
		/// </summary>
		public string URL
		{
			get
			{
				return FURL;
			}
			set
			{
				FURL = value;
			}
		}
		
		/// <summary>
		/// Holds the raw CKA_VALUE bytes, read only for the X.509 and WTLS types.
		/// </summary>
		public byte[] Value
		{
			get
			{
				return FValue;
			}
			set
			{
				FValue = value;
			}
		}
	}
	
	#pragma warning restore 1591
}

/*
 * Aggregates the extension objects of an X.509 certificate. It holds one instance for each of 24
 * named extension kinds, an open list of further TElCustomExtension entries, and an integer
 * Included value. The constructor allocates every named extension up front, so the getters return
 * a usable object unless a setter has stored something else. ClearExtensions resets all of it in
 * one pass. The extra list is read by index through the OtherExtensions indexer, resized through
 * OtherCount and shrunk by position through RemoveOther.
 */
using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Messaging;
using System.Security.Cryptography.X509Certificates;

using SBConstants;
using SBUtils;
using SBRDN;
using SBASN1Tree;
using QUABELIO;
using SBX509;
using SBSHA1;
using SBSHA2;
using SBHashFunction;
using SBMD5;
using SBBlowfish;
using SBTwofish;
using SBCAST;
using SBRC2;
using SBRC4;
using SBRijndael;
using SBPEM;
using SBCustomCertStorage;
using SBCertificateValidation;
using SBDSACrypto;
using SBSymmetricCrypto;
using SBRSA;
using SBSEED;
using SBRabbit;
using SBRandom;
using SBZLibCommon;
using SBZLibCompression;
using SBZLibDecompression;
using SBGOST3411;
using SBGZip;
using SBDES;
using SBMD4;
using SBTripleDES;
using SBGOST28147;
using SBV3Extensions;
using SBV2Extensions;
using SBECDSA;
using SBECNamedCurves;
using SBECCommon;
using SBX509V1;
using SBCertKeyMatch;
using SBConnection;
using SBPublicKeyCrypto;
using SBCommonCertStorage;
using SBBase64;
using SBCustomCryptoProvider;
using SBHTTPFilterConnection;
using SBCRL;
using SBECFortress;
using SBPluggableCrypto;
using SBICMessageReceiver;
using SBInetUtils;
using SBDHPublicKeyCrypto;
using SBGOST341194;
using SBRSAPKCS12PKCS15;
using SBCryptoProvBuiltInHash;
using SBCryptoProvBuiltInSym;
using SBCryptoProvMSSTR;
using SBCCCmn;
using SBCrypto;
using TALVADOR;
using SBMAC;
using SBSCEP;
using SBECIES;
using SBKeyStorage;

namespace SBX509Ext
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElCertificateExtensions
	{
		#region Internal Members
		protected internal TElAuthorityKeyIdentifierExtension FAuthorityKeyIdentifier;
		protected internal TElSubjectKeyIdentifierExtension FSubjectKeyIdentifier;
		protected internal TElKeyUsageExtension FKeyUsage;
		protected internal TElPrivateKeyUsagePeriodExtension FPrivateKeyUsagePeriod;
		protected internal TElCertificatePoliciesExtension FCertificatePolicies;
		protected internal TElPolicyMappingsExtension FPolicyMappings;
		/// <summary>
		/// Subject and issuer alternative names share one type. The constructor tells them apart
		/// only by the boolean it passes in.
		/// </summary>
		protected internal TElAlternativeNameExtension FSubjectAlternativeName;
		protected internal TElAlternativeNameExtension FIssuerAlternativeName;
		protected internal TElBasicConstraintsExtension FBasicConstraints;
		protected internal TElNameConstraintsExtension FNameConstraints;
		protected internal TElPolicyConstraintsExtension FPolicyConstraints;
		protected internal TElExtendedKeyUsageExtension FExtendedKeyUsage;
		protected internal TElCRLDistributionPointsExtension FCRLDistributionPoints;
		protected internal TElAuthorityInformationAccessExtension FAuthorityInformationAccess;
		protected internal TElNetscapeCertTypeExtension FNetscapeCertType;
		protected internal TElNetscapeComment FNetscapeComment;
		protected internal TElNetscapeCAPolicy FNetscapeCAPolicy;
		protected internal TElNetscapeCARevokeURL FNetscapeCARevokeURL;
		protected internal TElNetscapeRevokeURL FNetscapeRevokeURL;
		protected internal TElNetscapeServerName FNetscapeServerName;
		protected internal TElNetscapeBaseURL FNetscapeBaseURL;
		protected internal TElNetscapeRenewalURL FNetscapeRenewalURL;
		protected internal TElCommonName FCommonName;
		protected internal TElSubjectDirectoryAttributesExtension FSubjectDirectoryAttributes;
		/// <summary>
		/// Included stores and returns this value unchanged. The only place this class changes it
		/// itself is ClearExtensions, which sets it to 0.
		/// </summary>
		protected internal int FIncluded;
        /// <summary>
        /// Holds extensions beyond the named fields, in insertion order. GetOtherExtensions,
        /// OtherCount and RemoveOther all index into this list.
        /// </summary>
        protected internal ArrayList FOtherList;
        
        protected internal void ClearOtherList()
        {
        	FOtherList.Clear();
        }

		protected internal TElCustomExtension GetOtherExtensions(int Index)
		{
			TElCustomExtension Result;
			// An out-of-range index makes ArrayList throw. An entry that is not a
			// TElCustomExtension comes back as null through the as cast.
			Result = FOtherList[Index] as TElCustomExtension;
			return Result;
		}

		protected internal int GetOtherCount()
		{
			int Result;
			Result = FOtherList.Count;
			return Result;
		}

		/// <summary>
		/// Shrinking drops entries from the end, so indices below Value keep their objects, while
		/// growing appends fresh TElCustomExtension objects. For example, with 3 entries, Value 1
		/// removes index 2 and then index 1, while Value 5 adds new entries at indices 3 and 4. A
		/// Value equal to the current count changes nothing.
		/// </summary>
		protected internal void SetOtherCount(int Value)
		{
			if (Value < FOtherList.Count)
			{
				while (FOtherList.Count > Value)
				{
					TElCustomExtension ext = FOtherList[FOtherList.Count-1] as TElCustomExtension;
					FOtherList.RemoveAt(FOtherList.Count-1);
				}
				return;
			}
			if (Value > FOtherList.Count)
			{
				while (FOtherList.Count < Value)
					FOtherList.Add(new TElCustomExtension());
			}
		}
		#endregion
		/// <summary>
		/// Every named extension gets its own instance here. ClearExtensions relies on this,
		/// because it calls Clear on each field without a null test.
		/// </summary>
		public TElCertificateExtensions()
		{
			FAuthorityKeyIdentifier = new TElAuthorityKeyIdentifierExtension();
    		FSubjectKeyIdentifier = new TElSubjectKeyIdentifierExtension();
    		FKeyUsage = new TElKeyUsageExtension();
    		FPrivateKeyUsagePeriod = new TElPrivateKeyUsagePeriodExtension();
    		// The false and true arguments are the only thing that distinguishes the subject
    		// instance from the issuer instance.
    		FSubjectAlternativeName = new TElAlternativeNameExtension(false);
    		FIssuerAlternativeName = new TElAlternativeNameExtension(true);
    		FBasicConstraints = new TElBasicConstraintsExtension();
    		FExtendedKeyUsage = new TElExtendedKeyUsageExtension();
    		FPolicyMappings = new TElPolicyMappingsExtension();
    		FNameConstraints = new TElNameConstraintsExtension();
    		FPolicyConstraints = new TElPolicyConstraintsExtension();
    		FCertificatePolicies = new TElCertificatePoliciesExtension();
    		FCRLDistributionPoints = new TElCRLDistributionPointsExtension();
    		FAuthorityInformationAccess = new TElAuthorityInformationAccessExtension();
    		FNetscapeCertType = new TElNetscapeCertTypeExtension();
    		FNetscapeCAPolicy = new TElNetscapeCAPolicy();
    		FNetscapeCARevokeURL = new TElNetscapeCARevokeURL();
    		FNetscapeRevokeURL = new TElNetscapeRevokeURL();
    		FNetscapeServerName = new TElNetscapeServerName();
    		FNetscapeBaseURL = new TElNetscapeBaseURL();
    		FNetscapeRenewalURL = new TElNetscapeRenewalURL();
    		FNetscapeComment = new TElNetscapeComment();
    		FCommonName = new TElCommonName();
    		FSubjectDirectoryAttributes = new TElSubjectDirectoryAttributesExtension();
    		FOtherList = new ArrayList();
		}

		/// <summary>
		/// An index at or past Count returns false instead of throwing. A successful removal shifts
		/// every later entry down by one, so indices held by callers past Index change.
		/// </summary>
		public bool RemoveOther(int Index)
		{
			bool Result;
			if (Index < FOtherList.Count)
			{
				FOtherList.RemoveAt(Index);
				Result = true;
			}
			else 
				Result = false;
			return Result;
		}

		/// <summary>
		/// Each named extension is reset through its own Clear rather than replaced, so objects
		/// callers obtained earlier from the properties are emptied too. Every field must be
		/// non-null at this point, including any that was assigned through a setter.
		/// </summary>
		public void ClearExtensions()
		{
			FAuthorityKeyIdentifier.Clear();
    		FSubjectKeyIdentifier.Clear();
    		FKeyUsage.Clear();
    		FPrivateKeyUsagePeriod.Clear();
    		FCertificatePolicies.Clear();
    		FPolicyMappings.Clear();
    		FSubjectAlternativeName.Clear();
    		FIssuerAlternativeName.Clear();
    		FBasicConstraints.Clear();
    		FNameConstraints.Clear();
    		FPolicyConstraints.Clear();
    		FExtendedKeyUsage.Clear();
    		FCRLDistributionPoints.Clear();
    		FAuthorityInformationAccess.Clear();
    		FNetscapeCertType.Clear();
    		FNetscapeComment.Clear();
    		FNetscapeCAPolicy.Clear();
    		FNetscapeCARevokeURL.Clear();
    		FNetscapeRevokeURL.Clear();
    		FNetscapeServerName.Clear();
    		FNetscapeBaseURL.Clear();
    		FNetscapeRenewalURL.Clear();
    		FCommonName.Clear();
    		FSubjectDirectoryAttributes.Clear();
            // The extra extensions are removed from the list outright, unlike the named ones,
            // which stay in place with their content cleared.
            ClearOtherList();
            FIncluded = 0;
		}
    
		#region Properties
		 public TElAuthorityKeyIdentifierExtension AuthorityKeyIdentifier
		{
			get {
				return FAuthorityKeyIdentifier;
			}
		}

		 public TElSubjectKeyIdentifierExtension SubjectKeyIdentifier
		{
			get {
				return FSubjectKeyIdentifier;
			}
		}

		 /// <summary>
		 /// This setter, like the others here, replaces the held instance by plain assignment. The
		 /// new object is the one that later ClearExtensions calls reset, and the previous one is
		 /// no longer reached through this class.
		 /// </summary>
		 public TElKeyUsageExtension KeyUsage
		{
			get {
				return FKeyUsage;
			}
			set {
				FKeyUsage = value;
			}
		}

		 public TElPrivateKeyUsagePeriodExtension PrivateKeyUsagePeriod
		{
			get {
				return FPrivateKeyUsagePeriod;
			}
			set {
				FPrivateKeyUsagePeriod = value;
			}
		}

		 /// <summary>
		 /// Read-only, as are AuthorityKeyIdentifier, SubjectKeyIdentifier, NameConstraints,
		 /// ExtendedKeyUsage, CRLDistributionPoints, AuthorityInformationAccess and
		 /// SubjectDirectoryAttributes. Callers change the content through the returned object,
		 /// which the public members cannot swap out.
		 /// </summary>
		 public TElCertificatePoliciesExtension CertificatePolicies
		{
			get {
				return FCertificatePolicies;
			}
		}

		 public TElPolicyMappingsExtension PolicyMappings
		{
			get {
				return FPolicyMappings;
			}
			set {
				FPolicyMappings = value;
			}
		}

		 public TElAlternativeNameExtension SubjectAlternativeName
		{
			get {
				return FSubjectAlternativeName;
			}
			set {
				FSubjectAlternativeName = value;
			}
		}

		 public TElAlternativeNameExtension IssuerAlternativeName
		{
			get {
				return FIssuerAlternativeName;
			}
			set {
				FIssuerAlternativeName = value;
			}
		}

		 public TElBasicConstraintsExtension BasicConstraints
		{
			get {
				return FBasicConstraints;
			}
			set {
				FBasicConstraints = value;
			}
		}

		 public TElNameConstraintsExtension NameConstraints
		{
			get {
				return FNameConstraints;
			}
		}

		 public TElPolicyConstraintsExtension PolicyConstraints
		{
			get {
				return FPolicyConstraints;
			}
			set {
				FPolicyConstraints = value;
			}
		}

		 public TElExtendedKeyUsageExtension ExtendedKeyUsage
		{
			get {
				return FExtendedKeyUsage;
			}
		}

		 public TElCRLDistributionPointsExtension CRLDistributionPoints
		{
			get {
				return FCRLDistributionPoints;
			}
		}

		 public TElAuthorityInformationAccessExtension AuthorityInformationAccess
		{
			get {
				return FAuthorityInformationAccess;
			}
		}

		 public TElNetscapeCertTypeExtension NetscapeCertType
		{
			get {
				return FNetscapeCertType;
			}
			set {
				FNetscapeCertType = value;
			}
		}

		 public TElNetscapeComment NetscapeComment
		{
			get {
				return FNetscapeComment;
			}
			set {
				FNetscapeComment = value;
			}
		}

		 public TElNetscapeBaseURL NetscapeBaseURL
		{
			get {
				return FNetscapeBaseURL;
			}
			set {
				FNetscapeBaseURL = value;
			}
		}

		 public TElNetscapeRevokeURL NetscapeRevokeURL
		{
			get {
				return FNetscapeRevokeURL;
			}
			set {
				FNetscapeRevokeURL = value;
			}
		}

		 public TElNetscapeCARevokeURL NetscapeCARevokeURL
		{
			get {
				return FNetscapeCARevokeURL;
			}
			set {
				FNetscapeCARevokeURL = value;
			}
		}

		 public TElNetscapeRenewalURL NetscapeRenewalURL
		{
			get {
				return FNetscapeRenewalURL;
			}
			set {
				FNetscapeRenewalURL = value;
			}
		}

		 public TElNetscapeCAPolicy NetscapeCAPolicy
		{
			get {
				return FNetscapeCAPolicy;
			}
			set {
				FNetscapeCAPolicy = value;
			}
		}

		 public TElNetscapeServerName NetscapeServerName
		{
			get {
				return FNetscapeServerName;
			}
			set {
				FNetscapeServerName = value;
			}
		}

		 public TElCommonName CommonName
		{
			get {
				return FCommonName;
			}
			set {
				FCommonName = value;
			}
		}

		 public TElSubjectDirectoryAttributesExtension SubjectDirectoryAttributes
		{
			get {
				return FSubjectDirectoryAttributes;
			}
		}

		 /// <summary>
		 /// Exposed as OtherExtensions to languages with named indexed properties. It is read-only,
		 /// so through the public members new entries are added only by raising OtherCount and then
		 /// configuring the objects returned here.
		 /// </summary>
		 [IndexerName("OtherExtensions" )]
		 public TElCustomExtension this[int Index]
		{
			get {
				return GetOtherExtensions(Index);
			}
		}

		 /// <summary>
		 /// Reads report the list length, and writes resize the list through SetOtherCount, either
		 /// trimming from the end or appending empty entries.
		 /// </summary>
		 public int OtherCount
		{
			get {
				return GetOtherCount();
			}
			set {
				SetOtherCount(value);
			}
		}

		 public int Included
		{
			get {
				return FIncluded;
			}
			set {
				FIncluded = value;
			}
		}
		#endregion
	}
}

/*
 * Holds the CMS package's shared constants: public bit flags that choose what a signing operation
 * inserts, internal message texts, and internal object identifiers stored as raw byte strings. The
 * flag values are distinct powers of two, so callers combine them with bitwise OR and test each
 * one with AND. Texts containing {0} are patterns that take one value, such as an error code; the
 * other texts are used as they stand.
 */
namespace SBCMS
{
	using System;

	/// <summary>
	/// Only the cso flags are public; the texts and identifiers are internal, so only code in this
	/// assembly can read them.
	/// </summary>
	public class __Global
	{
		/// <summary>
		/// Each flag takes one bit (0x01, 0x02, 0x04, 0x08, 0x10 and 0x20), so any mix fits in the
		/// low six bits of an int. For example, inserting message digests and signing time together
		/// gives 0x01 | 0x02 = 3.
		/// </summary>
		public const int csoInsertMessageDigests = 0x00000001;
		public const int csoInsertSigningTime = 0x00000002;
		public const int csoInsertContentType = 0x00000004;
		public const int csoUseGeneralizedTimeFormat = 0x00000008;
		public const int csoIncludeCertToMessage = 0x00000010;
		public const int csoIncludeCertToAttributes = 0x00000020;

		/// <summary>
		/// These five texts, through SUnsupportedAlgorithm, each carry one {0} placeholder for a
		/// single value; every other text in this class has none.
		/// </summary>
		internal const string SFailedToLoadCMSCode = "Failed to load CMS message, error {0}";
		internal const string SFailedToSaveCMSCode = "Failed to save CMS message, error {0}";
		internal const string SFailedToTimestampSignature = "Failed to timestamp signature (error {0})";
		internal const string SInvalidTSPCMS = "Invalid TSP CMS (error {0})";
		internal const string SUnsupportedAlgorithm = "Unsupported algorithm: {0}";
		internal const string SNoSignedData = "No signed data found";
		internal const string SNoSignedMessage = "No signed message found";
		internal const string SInvalidCountersignature = "Invalid countersignature";
		internal const string SPrivateKeyNotFound = "Private key not found";
		internal const string SCannotSaveToSourceStream = "Cannot save message to source stream";

		/// <summary>
		/// Each identifier turns a list of byte values into chars with Convert.ToChar and
		/// concatenates them after an empty string, so every char holds one value below 256. The
		/// two SPQ identifiers differ only in their last byte.
		/// </summary>
		internal static readonly SBUtils.TBufferTypeConst SB_OID_SPQ_URI = "" + Convert.ToChar(43) + Convert.ToChar(06) + Convert.ToChar(01) + Convert.ToChar(05) + Convert.ToChar(05) + Convert.ToChar(07) + Convert.ToChar(02) + Convert.ToChar(01);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_SPQ_UNOTICE = "" + Convert.ToChar(43) + Convert.ToChar(06) + Convert.ToChar(01) + Convert.ToChar(05) + Convert.ToChar(05) + Convert.ToChar(07) + Convert.ToChar(02) + Convert.ToChar(02);
		/// <summary>
		/// The six CTI identifiers share every byte but the last, which runs 1 through 6 in
		/// declaration order.
		/// </summary>
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_ORIGIN = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(1);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_RECEIPT = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(2);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_DELIVERY = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(3);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_SENDER = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(4);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_APPROVAL = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(5);
		internal static readonly SBUtils.TBufferTypeConst SB_OID_CTI_PROOF_OF_CREATION = "" + Convert.ToChar(42) + Convert.ToChar(134) + Convert.ToChar(72) + Convert.ToChar(134) + Convert.ToChar(247) + Convert.ToChar(13) + Convert.ToChar(1) + Convert.ToChar(9) + Convert.ToChar(16) + Convert.ToChar(6) + Convert.ToChar(6);

		internal const string SInvalidSignerID = "Invalid signer identifier";
		internal const string SInvalidOtherHash = "Invalid other hash";
		internal const string SInvalidSignaturePolicy = "Invalid signature policy";
		internal const string SInvalidPolicyQualifier = "Invalid policy qualifier";
		internal const string SInvalidContentHints = "Invalid content hints";
		internal const string SInvalidContentReference = "Invalid content reference";
		internal const string SInvalidSignerLocation = "Invalid signer location";
		internal const string SInvalidCertificateRefs = "Invalid certificate references";
		internal const string SInvalidRevocationRefs = "Invalid revocation references";
		internal const string SInvalidCRLValidatedID = "Invalid CRL validated ID";
		internal const string SInvalidCRLIdentifier = "Invalid CRL Identifier";
		internal const string SInvalidResponsesID = "Invalid OCSP responses ID";
		internal const string SInvalidOCSPIdentifier = "Invalid OCSP Identifier";
		internal const string SInvalidTimestampType = "Invalid timestamp type";
		internal const string SInvalidSigningCertificate = "Invalid signing certificate";
		internal const string SIncompleteChain = "Certificate chain is not complete";
		internal const string SInvalidRevocationValues = "Invalid revocation values";
		internal const string SInvalidMessageImprint = "Invalid message imprint";
		internal const string SCancelledByUser = "Cancelled by user";
		internal const string SESSCertIDSupportsSHA1Only = "ESSCertID type supports only SHA1 hash algorithm";
		internal const string SInvalidHashValue = "Invalid hash value";
		internal const string SUnknownElementInSignatureChain = "Unknown element in signature chain";
	}
}

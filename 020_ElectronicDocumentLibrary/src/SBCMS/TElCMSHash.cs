/*
 * Holds a hash algorithm code, its parameters and a hash value, and moves them to and from a
 * two-child ASN.1 SEQUENCE in a tag tree the caller owns. SaveToTag writes an AlgorithmIdentifier
 * child and an octet-string child. LoadFromTag checks for that same shape and fills the fields,
 * mapping between the integer code and the algorithm OID with SBUtils helpers.
 */
using System.Runtime.InteropServices;
using SBUtils;
using SBConstants;
using SBSharedResource;
using SBASN1Tree;
using QUABELIO;

namespace SBCMS
{
	//  OtherHash ::= SEQUENCE {
	//   hashAlgorithm AlgorithmIdentifier,
	//   hashAlgorithmParameters [0] IMPLICIT OCTET STRING OPTIONAL,
	//   hashValue OCTET STRING }
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElCMSHash
	{
		/// <summary>
		/// Integer algorithm code. It is converted to an OID when saving and back from the OID when
		/// loading.
		/// </summary>
		internal protected int FHashAlgorithm;
		internal protected byte[] FHashAlgorithmParams;
		internal protected byte[] FHashValue;

		internal protected void SaveToTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
		{
			TElASN1ConstrainedTag algId;
			Tag.TagId = (int)QUABELIO.Const.SB_ASN1_SEQUENCE;
			// AddField(true) adds a constructed child for the AlgorithmIdentifier. The parameters
			// are written inside it, not as a separate field.
			algId = Tag.GetField(Tag.AddField(true)) as SBASN1Tree.TElASN1ConstrainedTag;
			SBPKCS7.__Global.SaveAlgorithmIdentifier(algId, SBUtils.__Global.GetOIDByAlgorithm(FHashAlgorithm), FHashAlgorithmParams, 0);

			TElASN1SimpleTag hashTag = Tag.GetField(Tag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
			hashTag.TagId = (int)QUABELIO.Const.SB_ASN1_OCTETSTRING;
			hashTag.Content = FHashValue;
		}

		internal protected void LoadFromTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
		{
			// Exactly two children are accepted, a constructed SEQUENCE followed by an OCTET
			// STRING. Any other count, order or type throws before a field changes.
			if ( (Tag.TagId != (int)QUABELIO.Const.SB_ASN1_SEQUENCE) || (Tag.Count != 2) ||
				!Tag.GetField(0).CheckType((int)QUABELIO.Const.SB_ASN1_SEQUENCE, true) ||
				!Tag.GetField(1).CheckType((int)QUABELIO.Const.SB_ASN1_OCTETSTRING, false))
				throw new EElCMSError("Invalid other hash");

			TElASN1ConstrainedTag tAlgID = Tag.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
			TElASN1SimpleTag tVal = Tag.GetField(1) as SBASN1Tree.TElASN1SimpleTag;

			byte[] oid = null;
			// The helper writes the parameters straight into FHashAlgorithmParams. The OID goes to
			// a local and is then mapped to the integer code.
			SBPKCS7.__Global.ProcessAlgorithmIdentifier(tAlgID, ref oid, ref FHashAlgorithmParams, false);
			FHashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(oid, false);
			FHashValue = tVal.Content;
		}

		public TElCMSHash() : base()
		{
		}

		public void Clear()
		{
			// Resets the algorithm to the code 32767 and both buffers to empty. The constructor
			// does not call this, so a new object starts with 0 and null fields.
			FHashAlgorithm = 32767;
			FHashAlgorithmParams = SBUtils.__Global.EmptyBuffer;
			FHashValue = SBUtils.__Global.EmptyBuffer;
		}

		public int HashAlgorithm
		{
			get
			{
				return FHashAlgorithm;
			}
			set
			{
				FHashAlgorithm = value;
			}
		}

		public byte[] HashAlgorithmParams
		{
			get
			{
				return FHashAlgorithmParams;
			}
			set
			{
				FHashAlgorithmParams = value;
			}
		}

		public byte[] HashValue
		{
			get
			{
				return FHashValue;
			}
			set
			{
				FHashValue = value;
			}
		}
	}
}

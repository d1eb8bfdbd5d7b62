/*
 * Encodes and decodes a CMS content reference as an ASN.1 SEQUENCE of one object identifier and
 * two octet strings, keeping each part as raw bytes in its own field. GetValue builds that
 * sequence from the three fields, and SetValue parses a buffer back into them after checking its
 * shape. GetObjectID supplies the identifier for the attribute. The properties read and write the
 * fields directly, so all three should be set before GetValue is called.
 */
using System.Runtime.InteropServices;
using SBUtils;
using SBConstants;

namespace SBCMS
{
	//  ContentReference ::= SEQUENCE {
	//      contentType       OBJECT IDENTIFIER,
	//      contentIdentifier OCTET STRING,
	//      originatorSignatureValue OCTET STRING }
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElCMSContentReference : TElCMSProperty
	{
		/// <summary>
		/// Content bytes of the contentType OBJECT IDENTIFIER. The tag type is set separately in
		/// GetValue, so these hold only the content.
		/// </summary>
		internal protected byte[] FContentType;
		internal protected byte[] FContentIdentifier;
		internal protected byte[] FOriginatorSignatureValue;

		internal protected override byte[] GetObjectID()
		{
			return SBConstants.__Global.SB_OID_CONTENT_REFERENCE;
		}

		internal protected override byte[] GetValue()
		{
			SBASN1Tree.TElASN1ConstrainedTag tag;
			SBASN1Tree.TElASN1SimpleTag stag;
			int len;
			byte[] value;

			value = null;
			tag = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				tag.TagId = (int)QUABELIO.Const.SB_ASN1_SEQUENCE;

				// Each AddField(false) appends a primitive child. The children go in the order the
				// ASN.1 sequence lists them, which SetValue relies on by position.
				stag = tag.GetField(tag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				stag.TagId = (int)QUABELIO.Const.SB_ASN1_OBJECT;
				stag.Content = FContentType;

				stag = tag.GetField(tag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				stag.TagId = (int)QUABELIO.Const.SB_ASN1_OCTETSTRING;
				stag.Content = FContentIdentifier;

				stag = tag.GetField(tag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				stag.TagId = (int)QUABELIO.Const.SB_ASN1_OCTETSTRING;
				stag.Content = FOriginatorSignatureValue;

				len = 0;
				// The first call starts with a null buffer and zero length and leaves the needed
				// size in len. SetLength then sizes the buffer, and the second call writes the
				// encoding into it.
				tag.SaveToBuffer(ref value, ref len);
				SBUtils.__Global.SetLength(ref value, len);

				tag.SaveToBuffer(ref value, ref len);
				SBUtils.__Global.SetLength(ref value, len);
			}
			finally
			{
				// FreeAndNil takes an object reference, so the tag passes through a local and
				// back. The finally block frees the tree whether or not encoding throws.
				object tagObj = tag;
				SBUtils.__Global.FreeAndNil(ref tagObj);
				tag = tagObj as SBASN1Tree.TElASN1ConstrainedTag;
			}

			return value;
		}

		internal protected override void SetValue(byte[] Value)
		{
			SBASN1Tree.TElASN1ConstrainedTag tag;

			tag = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				if (!tag.LoadFromBuffer(Value))
					throw new EElCMSError("Invalid content reference");

				// The buffer must hold exactly one top-level element, and it must be a constructed
				// SEQUENCE. Extra top-level elements or another type throw.
				if ((tag.Count != 1) || (!tag.GetField(0).CheckType((int)(QUABELIO.Const.SB_ASN1_SEQUENCE), true)))
					throw new EElCMSError("Invalid content reference");

				SBASN1Tree.TElASN1ConstrainedTag rTag = tag.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
				// Children are checked by position and must be OID, OCTET STRING, OCTET STRING. A
				// missing or fourth child throws.
				if ((rTag.Count != 3) || 
					!rTag.GetField(0).CheckType((int)(QUABELIO.Const.SB_ASN1_OBJECT), false) ||
					!rTag.GetField(1).CheckType((int)(QUABELIO.Const.SB_ASN1_OCTETSTRING), false) ||
					!rTag.GetField(2).CheckType((int)(QUABELIO.Const.SB_ASN1_OCTETSTRING), false))
					throw new EElCMSError("Invalid content reference");

				// Fields are assigned only after every check passes, so on any error the previous
				// values stay unchanged.
				FContentType = (rTag.GetField(0) as SBASN1Tree.TElASN1SimpleTag).Content;
				FContentIdentifier = (rTag.GetField(1) as SBASN1Tree.TElASN1SimpleTag).Content;
				FOriginatorSignatureValue = (rTag.GetField(2) as SBASN1Tree.TElASN1SimpleTag).Content;
			}
			finally
			{
				object tagObj = tag;
				SBUtils.__Global.FreeAndNil(ref tagObj);
				tag = tagObj as SBASN1Tree.TElASN1ConstrainedTag;
			}
		}

		public TElCMSContentReference() : base()
		{
		}

		public byte[] ContentType
		{
			get
			{
				return FContentType;
			}
			set
			{
				FContentType = value;
			}
		}

		public byte[] ContentIdentifier
		{
			get
			{
				return FContentIdentifier;
			}
			set
			{
				FContentIdentifier = value;
			}
		}

		public byte[] OriginatorSignatureValue
		{
			get
			{
				return FOriginatorSignatureValue;
			}
			set
			{
				FOriginatorSignatureValue = value;
			}
		}

	}

}

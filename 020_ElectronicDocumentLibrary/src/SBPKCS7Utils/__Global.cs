/*
 * Writes a PKCS#7 attribute collection into an ASN.1 tag tree. Each attribute becomes a SEQUENCE
 * (tag 48) holding its type as an OID (tag 6) and a SET (tag 49) of its values.
 */
using System.Runtime.InteropServices;
using SBASN1Tree;
using SBUtils;
using SBConstants;

namespace SBPKCS7Utils
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class __Global
	{
		public static void SaveAttributes(TElASN1ConstrainedTag Tag, TElPKCS7Attributes Attributes, byte TagID)
		{
			// The caller chooses the outer tag id. Existing fields of Tag are not cleared, so new
			// attributes are appended after them.
			Tag.TagId = TagID;
			for (int i = 0; i < Attributes.Count; i++)
			{
				TElASN1ConstrainedTag SeqTag = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
				SeqTag.TagId = 48;
				TElASN1SimpleTag Data = SeqTag.GetField(SeqTag.AddField(false)) as TElASN1SimpleTag;
				Data.TagId = 6;
				Data.Content = SBUtils.__Global.CloneBuffer(Attributes.FAttributes[i] as byte[]);
				SeqTag = SeqTag.GetField(SeqTag.AddField(true)) as TElASN1ConstrainedTag;
				SeqTag.TagId = 49;
				for (int j = 0; j < Attributes.get_Values(i).Count; j++)
				{
					Data = SeqTag.GetField(SeqTag.AddField(false)) as TElASN1SimpleTag;
					// Values are written without a header, so each value buffer must already be a
					// complete DER element with its own tag and length.
					Data.WriteHeader = false;
					Data.Content = SBUtils.__Global.CloneBuffer(Attributes.get_Values(i)[j] as byte[]);
				}
			}
		}

		public __Global()
		{
		}
	}
}

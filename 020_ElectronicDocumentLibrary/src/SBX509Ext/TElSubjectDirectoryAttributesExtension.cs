/*
 * Parses a certificate extension value into a list of attributes, each an OID with the encoded
 * values of its set; malformed parts are skipped rather than raising errors.
 */
using System;
using System.Security.Cryptography;


using SBUtils;
using SBConstants;
using SBASN1Tree;

using SBRDN;
using SBX509;

using SBTypes;

using SBSHA;


using SBMessages;
using SBMessageUtils;
using SBPKCS10;
using SBBlackbox;
using SBCryptoProv;

using SBPublicKeyCrypto;

using SBRandom;
using SBMath;

using SBPKCS7;
using SBPKCS7Utils;

namespace SBX509Ext
{
public class TElSubjectDirectoryAttributesExtension : TElCustomExtension
{

private TElPKCS7Attributes FAttributes;

protected internal override void Clear()
{
	base.Clear();
	// Only the attribute list is emptied; the OID is fixed by GetOID, and SetOID ignores any
	// value.
	FAttributes.Count = 0;
}

protected internal override byte[] GetOID()
{
	byte[] result;
	result = (byte[])(SBUtils.TBufferTypeConst)"U\u001D\t";
	return result;
}

protected internal override void SetOID(byte[] Value)
{
}

protected internal override void SetValue(byte[] Value)
{
	TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();

	try
	{

	base.SetValue(Value);
	FAttributes.Count = 0;

	// An unparsable buffer, or one whose single top-level field fails the type-48 check, leaves
	// the list empty with no error, though base.SetValue has already stored the raw value.
	if (!Tag.LoadFromBuffer(Value))
		return;
	if (!((Tag.Count == 1) && Tag.GetField(0).CheckType(48, true)))
		return;

	TElASN1ConstrainedTag SeqOfSeqOfSeqOfOIDAndSetOfValue = (TElASN1ConstrainedTag)(Tag.GetField(0));
	for (int i = 0, stop__1 = (int)( SeqOfSeqOfSeqOfOIDAndSetOfValue.Count - 1); i <= stop__1; i++)
	{
		// Entries failing the type-48 check, or not exactly a tag-6 field followed by a tag-49
		// set, are skipped, so indexes in Attributes need not match positions in the encoding.
		if (! SeqOfSeqOfSeqOfOIDAndSetOfValue.GetField(i).CheckType(48, true))
			continue;

		TElASN1ConstrainedTag SeqOfOIDAndSetOfValue = (TElASN1ConstrainedTag)(SeqOfSeqOfSeqOfOIDAndSetOfValue.GetField(i));
		if (!((SeqOfOIDAndSetOfValue.Count == 2) && SeqOfOIDAndSetOfValue.GetField(0).CheckType(6, false) && SeqOfOIDAndSetOfValue.GetField(1).CheckType(49, true)))
		{
			continue;
		}
		// The list grows by one and the new last slot gets the OID bytes; the set's values are
		// then appended to that same slot.
		FAttributes.Count = FAttributes.Count + 1;
		FAttributes[ FAttributes.Count - 1] = ((TElASN1SimpleTag)(SeqOfOIDAndSetOfValue.GetField(0))).Content;

		TElASN1ConstrainedTag SetOfValue = (TElASN1ConstrainedTag)(SeqOfOIDAndSetOfValue.GetField(1));
		int SavePos;
		byte[] Buffer = null;
		for (int j = 0, stop__2 = (int)( SetOfValue.Count - 1); j <= stop__2; j++)
		{
			SavePos = 0;
			SetOfValue.GetField(j).SaveToBuffer(ref Buffer, ref SavePos);
			SBUtils.__Global.SetLength(ref Buffer, SavePos);

			SetOfValue.GetField(j).SaveToBuffer(ref Buffer, ref SavePos);
			SBUtils.__Global.SetLength(ref Buffer, SavePos);
			FAttributes.get_Values(FAttributes.Count - 1).Add(Buffer);
		}
	}

	}
	finally
	{
		object tempObject = Tag;
		SBUtils.__Global.FreeAndNil(ref tempObject);
		Tag = (TElASN1ConstrainedTag)(tempObject);
	}
	
}

public TElSubjectDirectoryAttributesExtension() : base()
{
	FAttributes = new TElPKCS7Attributes();
}

public TElPKCS7Attributes Attributes
{
	get {
		return FAttributes;
	}
}

}

}

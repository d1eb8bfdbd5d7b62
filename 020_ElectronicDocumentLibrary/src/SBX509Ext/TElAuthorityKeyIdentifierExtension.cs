/*
 * Holds three optional parts of a certificate extension value: a key identifier, issuer general
 * names and a serial number. SetValue parses the encoded sequence into these fields. GetValue
 * returns the stored encoding when one exists, and otherwise builds a new sequence from the
 * properties.
 */
using System;
using System.Collections;
using SBUtils;

namespace SBX509Ext {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElAuthorityKeyIdentifierExtension : TElCustomExtension
{
	protected internal byte[] FKeyIdentifier;
	protected internal TElGeneralNames FAuthorityCertIssuer;
	protected internal byte[] FAuthorityCertSerial;

	/// <summary>
	/// The issuer collection is replaced rather than emptied, so a collection fetched earlier
	/// through AuthorityCertIssuer no longer affects this extension.
	/// </summary>
	protected internal override void Clear()
	{
		SBUtils.__Global.SetLength( ref FKeyIdentifier, 0);
		SBUtils.__Global.SetLength( ref FAuthorityCertSerial, 0);

		FAuthorityCertIssuer = new TElGeneralNames();
	}

	/// <summary>
	/// Fixed OID bytes; SetOID ignores its argument, so the OID cannot change.
	/// </summary>
	protected internal override byte[] GetOID()
	{
      	return (byte[])(TBufferTypeConst)"\x55\x1d\x23";
	}

  	protected internal override void SetOID(byte[] Value)
  	{
  	}

	/// <summary>
	/// Parts must appear in the order [0], [1], [2], and each is optional; the cursor i advances
	/// only past a recognised part, and unrecognised trailing fields are ignored. A malformed outer
	/// structure raises the invalid-extension error.
	/// </summary>
	protected internal override void SetValue(byte[] Value)
	{
		base.SetValue( Value );

		SBASN1Tree.TElASN1ConstrainedTag Tag = new SBASN1Tree.TElASN1ConstrainedTag();
        try{
		if (Tag.LoadFromBuffer(Value))
		{
			if ((Tag.Count == 1) && (Tag.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true)))
			{
				SBASN1Tree.TElASN1ConstrainedTag SeqTag = (SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0);

				int i = 0;
				// The key identifier is accepted either as primitive [0] with raw content, or as
				// constructed [0] wrapping an OCTET STRING. An empty or non-OCTET STRING wrapper
				// is skipped, but the cursor still moves past it.
				if ((i < SeqTag.Count) && SeqTag.GetField(i).CheckType(0x80, false))
				{
					FKeyIdentifier = ((SBASN1Tree.TElASN1SimpleTag)SeqTag.GetField(i)).Content;
					i++;
				}
				else if ((i < SeqTag.Count) && (SeqTag.GetField(i).CheckType(0xA0, true)))
				{
					if ((((SBASN1Tree.TElASN1ConstrainedTag)SeqTag.GetField(i)).Count > 0) && 
						(((SBASN1Tree.TElASN1ConstrainedTag)SeqTag.GetField(i)).GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_OCTETSTRING,false)))
					{
						FKeyIdentifier = ((SBASN1Tree.TElASN1SimpleTag)((SBASN1Tree.TElASN1ConstrainedTag)SeqTag.GetField(i)).GetField(0)).Content;
					}
					i++;
				}

				if ((i < SeqTag.Count) && (SeqTag.GetField(i).CheckType(0xA1, true)))
				{																						 
					FAuthorityCertIssuer.LoadFromTag( (SBASN1Tree.TElASN1ConstrainedTag)SeqTag.GetField(i), true );
					i++;
				}

				if ((i < SeqTag.Count) && (SeqTag.GetField(i).CheckType(0x82, false)))
				{
					// The serial content is passed through RotateInteger before being stored.
					FAuthorityCertSerial = SBUtils.__Global.RotateInteger(((SBASN1Tree.TElASN1SimpleTag)SeqTag.GetField(i)).Content);
				}
			}
			else
			{
				RaiseInvalidExtensionError();				
			}
		}
		else
		{
			RaiseInvalidExtensionError();
		}
        } finally { object TempObject = Tag; SBUtils.__Global.FreeAndNil(ref TempObject); }
	}

	/// <summary>
	/// A non-empty FValue is returned unchanged; only when it is empty is the sequence built from
	/// the properties.
	/// </summary>
	protected internal override byte[] GetValue()
	{
		if (FValue != null && FValue.Length > 0) return FValue;
		ArrayList FieldValues = new ArrayList();
        try{
		byte[] B;

		// Write KeyIdentifier
		B = QUABELIO.__Global.WriteOctetString(KeyIdentifier);
		// Overwriting the first byte retags the OCTET STRING as primitive context [0]. The key
		// identifier is written even when it is empty.
		B[0] = 0x80;
		FieldValues.Add(B);

		// Write AuthorityCertIssuer
		if (AuthorityCertIssuer.Count > 0)
		{
            // The general names are encoded with the two-pass sizing pattern, then their first
            // byte is set to 0xA1 to mark constructed [1].
            SBASN1Tree.TElASN1ConstrainedTag Tag = new SBASN1Tree.TElASN1ConstrainedTag();
            try{
			AuthorityCertIssuer.SaveToTag( Tag );

			int n = 0;
			Tag.SaveToBuffer( ref B, ref n );
			SBUtils.__Global.SetLength( ref B, n );
			Tag.SaveToBuffer( ref B, ref n );
			SBUtils.__Global.SetLength( ref B, n );
            }finally{ object TempObject = Tag; SBUtils.__Global.FreeAndNil(ref TempObject); }
        

			B[0] = 0xA1;
			FieldValues.Add(B);
		}

		// Write AuthorityCertSerial
		B = AuthorityCertSerial;
		// The serial is added only when non-empty, as a primitive [2] element.
		if (B != null && B.Length != 0)
		{
			FieldValues.Add(QUABELIO.__Global.WritePrimitive(0x82, B));
		}

		// Write Sequence
		return QUABELIO.__Global.WriteSequence(FieldValues);
        } finally { object TempObject = FieldValues; SBUtils.__Global.FreeAndNil(ref TempObject); }
}

	/// <summary>
	/// Creating the collection here means AuthorityCertIssuer is never null.
	/// </summary>
	public TElAuthorityKeyIdentifierExtension() : base()
	{
       	FAuthorityCertIssuer = new TElGeneralNames();
	}

	// property implementation
    public byte[] KeyIdentifier
    {
		get	{
			return FKeyIdentifier;
		}
		set	{
			FKeyIdentifier = value;
		}
	}

	public TElGeneralNames AuthorityCertIssuer
	{
		get	{
			return FAuthorityCertIssuer;
		}
	}

	public byte[] AuthorityCertSerial
	{
		get	{
			return FAuthorityCertSerial;
		}
		set	{
			FAuthorityCertSerial = value;
		}
	}
}
}

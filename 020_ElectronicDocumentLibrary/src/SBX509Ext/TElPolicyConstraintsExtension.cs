/*
 * Holds two integer constraints of an extension with a fixed OID. SetValue fills them from an
 * encoded sequence of optional context-tagged integers [0] and [1]. The property setters change
 * only the fields.
 */
using System;
using SBUtils;

namespace SBX509Ext {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElPolicyConstraintsExtension : TElCustomExtension
{
	protected internal int FRequireExplicitPolicy;
	protected internal int FInhibitPolicyMapping;

	/// <summary>
	/// Zero is also what a field keeps when SetValue finds no matching element after a Clear.
	/// </summary>
	protected internal override void Clear()
	{
		FRequireExplicitPolicy = 0;
		FInhibitPolicyMapping = 0;

	}

	protected internal override byte[] GetOID()
	{
		return (byte[])(TBufferTypeConst)"\x55\x1d\x24";
	}

  	protected internal override void SetOID(byte[] Value)
  	{
  	}

	/// <summary>
	/// [0] is recognised only as the first element, and [1] either first or right after [0]. An
	/// absent element leaves its field unchanged, and a malformed outer structure raises the
	/// invalid-extension error. Tag is freed even on error.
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
				SBASN1Tree.TElASN1ConstrainedTag SeqTag = (SBASN1Tree.TElASN1ConstrainedTag)(Tag.GetField(0));

				int i = 0;
				if ((i < SeqTag.Count) && SeqTag.GetField(i).CheckType(0x80, false))
				{
					FRequireExplicitPolicy = SBASN1Tree.__Global.ASN1ReadInteger((SBASN1Tree.TElASN1SimpleTag)(SeqTag.GetField(i)));
					i++;
				}

				if ((i < SeqTag.Count) && SeqTag.GetField(i).CheckType(0x81, false))
				{
					FInhibitPolicyMapping = SBASN1Tree.__Global.ASN1ReadInteger((SBASN1Tree.TElASN1SimpleTag)(SeqTag.GetField(i)));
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

	public TElPolicyConstraintsExtension() : base()
	{
	}

	// property implementation
	public int RequireExplicitPolicy
    {
		get	{
			return FRequireExplicitPolicy;
		}
		
		set	{
			FRequireExplicitPolicy = (int)value;
		}
	}

    public int InhibitPolicyMapping
    {
		get	{
			return FInhibitPolicyMapping;
		}
		
		set	{
			FInhibitPolicyMapping = (int)value;
		}
	}
}
}

/*
 * Holds one of three hold instruction codes and maps it to and from a DER OBJECT IDENTIFIER.
 * SetValue reads the tag and a one-byte length, then compares the content with two known OIDs; any
 * other content, including malformed input, becomes icNone. GetValue writes the OID for the
 * current code back out. SetOID ignores its argument, so the extension OID is fixed.
 */
using System;
using System.Runtime.InteropServices;
using SBUtils;

namespace SBCRL
{
	/// <summary>
	/// Represents the HoldInstructionCode CRL extension.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElHoldInstructionCodeCRLExtension : SBX509Ext.TElCustomExtension
	{
		private TElInstructionCode FCode;

		protected internal override void Clear()
		{
			FCode = TElInstructionCode.icNone;
		}

		protected internal override byte[] GetOID()
		{
			return (byte[])__Global.SB_OID_EXT_HOLDINSTRUCTIONCODE;
		}

		protected internal override void SetOID(byte[] Value)
		{
		}

		protected internal override void SetValue(byte[] Value)
		{
			byte[] B = null;
			int S;
			// Needs more than 3 bytes, the OBJECT tag first, and a length byte no greater than the
			// bytes after the two header bytes; for a 5-byte value, a length of 3 passes and 4
			// fails.
			if ((((Value != null) ? Value.Length : 0) > 3) && (Value[0] == QUABELIO.__Global.SB_ASN1_OBJECT) && (Value[1] <= Value.Length - 2))
			{
				// The second byte is used directly as the content length, so only the single-byte
				// length form is read.
				S = Value[1];
				SBUtils.__Global.SetLength(ref B, S);
				SBUtils.__Global.Move(Value, 2, B, 0, S);

				if (SBUtils.__Global.CompareContent(B, __Global.SB_OID_EXT_HIC_CALLISSUER))
				{
					FCode = TElInstructionCode.icCallIssuer;
				}
				else
				{
					if (SBUtils.__Global.CompareContent(B, __Global.SB_OID_EXT_HIC_REJECT))
					{
						FCode = TElInstructionCode.icReject;
					}
					else
					{
						// A well-formed OID that matches neither known code also maps to icNone.
						FCode = TElInstructionCode.icNone;
					}
				}
			}
			else
			{
				FCode = TElInstructionCode.icNone;
			}
		}

		protected internal override byte[] GetValue()
		{
			byte[] Result = null;
			if (FCode == TElInstructionCode.icNone)
			{
				// The encoding is built as a string: the OBJECT tag, the OID length as one
				// character in short form, then the OID content.
				Result = (byte[])(SBUtils.TBufferTypeConst)("\u0006" + new String((char)__Global.SB_OID_EXT_HIC_NONE.Length(), 1) + (string)__Global.SB_OID_EXT_HIC_NONE);
			}
			else
			{
				if (FCode == TElInstructionCode.icCallIssuer)
				{
					Result = (byte[])(SBUtils.TBufferTypeConst)("\u0006" + new String((char)__Global.SB_OID_EXT_HIC_CALLISSUER.Length(), 1) + (string)__Global.SB_OID_EXT_HIC_CALLISSUER);
				}
				else
				{
					// Every code other than icNone and icCallIssuer is encoded as the reject OID.
					Result = (byte[])(SBUtils.TBufferTypeConst)("\u0006" + new String((char)__Global.SB_OID_EXT_HIC_REJECT.Length(), 1) + (string)__Global.SB_OID_EXT_HIC_REJECT);
				}
			}
			return Result;
		}

		public TElHoldInstructionCodeCRLExtension() : base()
		{
			
		}

		
		public TElInstructionCode Code
		{
			get
			{
				return FCode;
			}
			set
			{
				FCode = value;
			}
		}
	}
}

/*
 * Decodes the Netscape certificate type extension from a single BIT STRING into the CertType flag
 * set. A renewal URL extension type is also declared and adds nothing to TElNetscapeString.
 */
using System.Runtime.InteropServices;
using SBUtils;

namespace SBX509Ext
{
	/// <summary>
	/// Represents X509 certificate Netscape certificate type extension.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElNetscapeCertTypeExtension : TElCustomExtension
	{
		
		protected internal int FCertType;

		protected internal override void SetValue(byte[] Value)
		{
			// The raw value is handed to the base class first, and is then decoded here.
			base.SetValue(Value);
			SBASN1Tree.TElASN1ConstrainedTag CT = new SBASN1Tree.TElASN1ConstrainedTag();
			byte B = 0;
			try
			{
				if (CT.LoadFromBuffer(Value))
				{
					if ((CT.Count == 1) && CT.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_BITSTRING, false))
					{
						// The first content byte of a BIT STRING counts the unused bits, so the
						// flags come from the second byte; content of one byte or less gives no
						// flags.
						if ((((SBASN1Tree.TElASN1SimpleTag)(CT.GetField(0))).Content != null ? ((SBASN1Tree.TElASN1SimpleTag)(CT.GetField(0))).Content.Length : 0) > 1)
						{
							B = ((SBASN1Tree.TElASN1SimpleTag)(CT.GetField(0))).Content[1];
						}
						else
						{
							B = 0;
						}
						// Maps the bits from the high end down: 128 to 1, 64 to 2, 32 to 4, 16 to
						// 8, then 4 to 16, 2 to 32 and 1 to 64, while 8 is ignored. A byte of 160
						// (128+32) gives 5. The flags are ORed into the current CertType.
						if ((B & 128) == 128)
						{
							CertType |= 1;
						}
						if ((B & 64) == 64)
						{
							CertType |= 2;
						}
						if ((B & 32) == 32)
						{
							CertType |= 4;
						}
						if ((B & 16) == 16)
						{
							CertType |= 8;
						}
						if ((B & 4) == 4)
						{
							CertType |= 16;
						}
						if ((B & 2) == 2)
						{
							CertType |= 32;
						}
						if ((B & 1) == 1)
						{
							CertType |= 64;
						}
					}
					else
					{
						// Any shape other than exactly one BIT STRING raises the invalid extension
						// error, as does a value that fails to parse.
						RaiseInvalidExtensionError();
					}
				}
				else
				{
					RaiseInvalidExtensionError();
				}
			}
			finally
			{
				object Obj = CT;
				SBUtils.__Global.FreeAndNil(ref Obj);
				CT = Obj as SBASN1Tree.TElASN1ConstrainedTag;
			}
		}

		protected internal override void Clear()
		{
			base.Clear();
			// Resets the flags after the base class clears its own state.
			FCertType = 0;
		}

		public TElNetscapeCertTypeExtension() : base()
		{
			
		}

		
		public int CertType
		{
			get
			{
				return FCertType;
			}
			set
			{
				FCertType = value;
			}
		}

	}

	/// <summary>
	/// Represents X509 certificate Netscape renewal URL extension.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElNetscapeRenewalURL : TElNetscapeString
	{
		public TElNetscapeRenewalURL() : base()
		{
			
		}
	}
}

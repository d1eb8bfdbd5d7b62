/*
 * Holds the notBefore and notAfter dates of an X.509 extension identified by a fixed three-byte
 * OID. SetValue parses the encoded value, expecting one SEQUENCE with optional context-tagged
 * times, and raises the invalid-extension error on any other shape. Clear resets the dates to the
 * widest possible range.
 */
using System;
using System.Runtime.InteropServices;
using SBUtils;
using SBConstants;
using SBASN1Tree;
using SBX509;

namespace SBX509Ext
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElPrivateKeyUsagePeriodExtension : TElCustomExtension
	{
		protected internal DateTime FNotBefore;
		protected internal DateTime FNotAfter;

		protected internal override void Clear()
		{
			// MinValue and MaxValue make an unset period cover all dates.
			FNotBefore = DateTime.MinValue;
			FNotAfter = DateTime.MaxValue;
		}

		protected internal override byte[] GetOID()
		{
			// A new array is returned on each call, so callers can modify it without affecting
			// other callers.
			return new byte[] { 0x55, 0x1D, 0x10 };
		}

		protected internal override void SetOID(byte[] Value)
		{
		}

		protected internal override void SetValue(byte[] Value)
		{
			// The base handling runs before parsing, so the base class sees Value even when this
			// method later raises the invalid-extension error.
			base.SetValue(Value);
			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			try
			{
				if (Tag.LoadFromBuffer(Value))
				{
					// Exactly one top-level element is required, and it must be a constructed
					// SEQUENCE (48). Any other layout raises the invalid-extension error.
					if ((Tag.Count == 1) && Tag.GetField(0).CheckType(48, true))
					{
						TElASN1ConstrainedTag seq = Tag.GetField(0) as TElASN1ConstrainedTag;
                        int i;
                        i = 0;
                        // The optional [0] element (primitive, 128) is the notBefore time. The
                        // index moves on only when it is present, so [1] may sit at position 0 or
                        // 1.
                        if ((i < seq.Count) && seq.GetField(i).CheckType(128, false))
                        {
                            FNotBefore = SBUtils.__Global.GeneralizedTimeToDateTime(SBUtils.__Global.StringOfBytes((seq.GetField(i) as TElASN1SimpleTag).Content));
                            i++;
                        }
                        // Both times are parsed as GeneralizedTime. A field that is missing keeps
                        // the value it already had, since this method does not reset it.
                        if ((i < seq.Count) && seq.GetField(i).CheckType(129, false))
                        {
                            FNotAfter = SBUtils.__Global.GeneralizedTimeToDateTime(SBUtils.__Global.StringOfBytes((seq.GetField(i) as TElASN1SimpleTag).Content));
                        }
					}
					else
						RaiseInvalidExtensionError();
				}
				else
					RaiseInvalidExtensionError();
			}
			finally
			{
                // The temporary tag is released in the finally block, so it is freed both on
                // success and when the invalid-extension error is raised.
                object tagObject = Tag;
                SBUtils.__Global.FreeAndNil(ref tagObject);
                Tag = tagObject as TElASN1ConstrainedTag;
			}
		}

		public TElPrivateKeyUsagePeriodExtension()
		{
		}

		public DateTime NotBefore
		{
			get { return FNotBefore; }
			set { FNotBefore = value; }
		}

		public DateTime NotAfter
		{
			get { return FNotAfter; }
			set { FNotAfter = value; }
		}
	}
}

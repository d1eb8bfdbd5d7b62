/*
 * Wraps a CRL extension whose value is a list of general names. SetValue parses the encoded value
 * into the Issuer collection, GetValue serializes that collection back, and the OID is a fixed
 * constant.
 */
using System.Runtime.InteropServices;
using SBX509Ext;
using SBASN1Tree;
using SBUtils;
using SBConstants;

namespace SBCRL
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElCertificateIssuerCRLExtension : TElCustomExtension
	{
		private TElGeneralNames FIssuer;
		protected internal override void Clear()
		{
			FIssuer = new TElGeneralNames();
		}

		protected internal override byte[]  GetOID()
		{
			return __Global.SB_OID_EXT_CERTIFICATEISSUER;
		}

		/// <summary>
		/// The argument is ignored, so GetOID always returns the same constant.
		/// </summary>
		protected internal override void SetOID(byte[] Value)
		{
		}

		protected internal override void SetValue(byte[] Value)
		{
			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			// A failed parse, an empty value or a primitive first element leaves FIssuer as it
			// was, and no error is raised.
			if (Tag.LoadFromBuffer(Value) && (Tag.Count >= 1) && Tag.GetField(0).IsConstrained)
			{
				FIssuer.LoadFromTag(Tag.GetField(0) as TElASN1ConstrainedTag, false);
			}
		}

		protected internal override byte[]  GetValue()
		{
			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			FIssuer.SaveToTag(Tag);
			int i = 0;
            byte[] ret = null;
            SBUtils.__Global.SetLength(ref ret, 0);
			// The save runs twice. The first pass, on an empty buffer, leaves in i the size to
			// allocate, and the second pass writes into the buffer sized to it.
			Tag.SaveToBuffer(ref ret, ref i);
            SBUtils.__Global.SetLength(ref ret, i);
			Tag.SaveToBuffer(ref ret, ref i);
            SBUtils.__Global.SetLength(ref ret, i);
			return ret;
		}

		public TElCertificateIssuerCRLExtension()
		{
			FIssuer = new TElGeneralNames();
		}

		public TElGeneralNames Issuer
		{
			get { return FIssuer; }
		}
	}
}

/*
 * Produces a signature carrying S/MIME authenticated attributes. Sign hashes the input itself and
 * fills four attributes on a temporary TElMessageSigner: content type, signing time, message
 * digest and a capability list. It then delegates the actual signing to that temporary signer. The
 * temporary signer is freed in every case, including the early return.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using SBPKCS7Utils;
using SBMessages;
using SBCustomCertStorage;

using SBX509;

using SBRSA;

using SBRSAPKCS1;

using SBASN1Tree;

using SBUtils;

using SBPKCS7;

using SBConstants;

using SBCMSStructures;
using SBHashFunction;
using SBPSSParams;

namespace SBSMIMESignatures
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElSMIMEMessageSigner : TElMessageSigner
	{
		/// <summary>
		/// It is left at the DateTime default unless set. That default, year 1, falls before 1950,
		/// so it is encoded as GeneralizedTime.
		/// </summary>
		private DateTime FSigningTime;

		public override int Sign(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, bool Detached)
		{
			int result = 0;
			byte[] MdValue = null;
			TElMessageSigner Signer = new TElMessageSigner(null);
			try
			{
				Signer.HashAlgorithm = HashAlgorithm;
				// Only the hash algorithm and the certificate storage are carried over to the
				// temporary signer.
				Signer.CertStorage = CertStorage;

				TElHashFunction hashObj = new TElHashFunction(HashAlgorithm, null);
				hashObj.Update(InBuffer, 0, (InBuffer != null) ? InBuffer.Length : 0);
				byte[] Md = hashObj.Finish();

				// An empty digest stops signing with code 8200 before any attribute is built.
				if ((Md != null) && (Md.Length > 0))
				{
                    // Wraps the digest as a DER OCTET STRING, with tag 4 and a single length byte.
                    // A 32-byte digest gives 34 bytes: 4, 32, then the digest. The single length
                    // byte only encodes correctly for digests shorter than 128 bytes.
                    SBUtils.__Global.SetLength(ref MdValue, ((Md != null) ? Md.Length : 0) + 2);
					MdValue[0] = 4;
					MdValue[1] = (byte)((Md != null) ? Md.Length : 0);
                    SBUtils.__Global.Move(Md, 0, MdValue, 2, (Md != null) ? Md.Length : 0);
				}
				else
				{
					result = 8200;
					return result;
				}

				// The count is set first so that indexes 0 to 3 exist before they are assigned.
				Signer.AuthenticatedAttributes.Count = 4;
				TElPKCS7Attributes AuthenticatedAttributes = Signer.AuthenticatedAttributes;

				AuthenticatedAttributes[0] = __Global.OID_CONTENT_TYPE;
				byte[] DataOid = SBConstants.__Global.SB_OID_PKCS7_DATA;
				byte[] ContentTypeValue = null;
				// Encodes the data OID as a complete DER OID element, with tag 6 and a one-byte
				// length. The header is needed because attribute values are written without one.
				SBUtils.__Global.SetLength(ref ContentTypeValue, DataOid.Length + 2);
				ContentTypeValue[0] = 6;
				ContentTypeValue[1] = (byte)DataOid.Length;
				SBUtils.__Global.Move(DataOid, 0, ContentTypeValue, 2, DataOid.Length);
				AuthenticatedAttributes.Values[0].Add(ContentTypeValue);

				AuthenticatedAttributes[1] = __Global.OID_SIGNING_TIME;
				byte[] SignTime;
				// Dates from 1950 up to, but not including, 2050 use UTCTime (tag 23), and all
				// others use GeneralizedTime (tag 24). For example, 2049-12-31 gives UTCTime and
				// 2050-01-01 gives GeneralizedTime.
				if (FSigningTime >= new DateTime(2050, 1, 1) || FSigningTime < new DateTime(1950, 1, 1))
				{
					SignTime = SBUtils.__Global.BytesOfString(SBUtils.__Global.DateTimeToGeneralizedTime(FSigningTime));
					SignTime = SBMessages.__Global.FormatAttributeValue(24, SignTime);
				}
				else
				{
					SignTime = SBUtils.__Global.BytesOfString(SBUtils.__Global.DateTimeToUTCTime(FSigningTime));
					SignTime = SBMessages.__Global.FormatAttributeValue(23, SignTime);
				}
				AuthenticatedAttributes.Values[1].Add(SignTime);

				AuthenticatedAttributes[2] = __Global.OID_MESSAGE_DIGEST;
				AuthenticatedAttributes.Values[2].Add(MdValue);

				AuthenticatedAttributes[3] = __Global.OID_SMIME_CAPABILITIES;
				// The capability list is a SEQUENCE of SEQUENCEs, each holding an algorithm OID
				// and, for RC2, an INTEGER parameter. Entries are written in this order: 3DES, RC2
				// with 128, AES-128, AES-192, AES-256, RC2 with 64, DES and SHA1-RSA.
				TElASN1ConstrainedTag caps = new TElASN1ConstrainedTag();
				caps.TagId = 48;
				TElASN1SimpleTag tag;
				TElASN1ConstrainedTag pair;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = __Global.OID_DES_EDE3_CBC;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = __Global.OID_RC2_CBC;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 2;
				// The INTEGER 128 is written as 0x00 0x80. The leading zero keeps the value from
				// reading as negative, whereas the 64 further down fits in the single byte 0x40.
				tag.Content = new byte[] { 0x00, 0x80 };
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = SBConstants.__Global.SB_OID_AES128_CBC;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = SBConstants.__Global.SB_OID_AES192_CBC;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = SBConstants.__Global.SB_OID_AES256_CBC;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = __Global.OID_RC2_CBC;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 2;
				tag.Content = new byte[] { 0x40 };
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = __Global.OID_DES_CBC;
				pair = caps.GetField(caps.AddField(true)) as TElASN1ConstrainedTag;
				pair.TagId = 48;
				tag = pair.GetField(pair.AddField(false)) as TElASN1SimpleTag;
				tag.TagId = 6;
				tag.Content = SBConstants.__Global.SB_OID_SHA1_RSA;
				int i = 0;
                byte[] caps_buf = null;
				caps.SaveToBuffer(ref caps_buf, ref i);
                SBUtils.__Global.SetLength(ref caps_buf, i);
				// The buffer is sized by the first pass and filled by the second, in the same way
				// as other two-pass saves.
				caps.SaveToBuffer(ref caps_buf, ref i);
                SBUtils.__Global.SetLength(ref caps_buf, i);
				AuthenticatedAttributes.Values[3].Add(caps_buf);

				result = Signer.Sign(InBuffer, ref OutBuffer, ref OutSize, Detached);
			}
			finally
			{
                object signerObject = Signer; 
                SBUtils.__Global.FreeAndNil(ref signerObject);
                Signer = signerObject as TElMessageSigner;
			}
			return result;
		}

		public TElSMIMEMessageSigner(Component AOwner) : base(AOwner)
		{
		}

		public TElSMIMEMessageSigner()
		{
		}

		public DateTime SigningTime
		{
			get { return FSigningTime; }
			set { FSigningTime = value; }
		}
	}
}

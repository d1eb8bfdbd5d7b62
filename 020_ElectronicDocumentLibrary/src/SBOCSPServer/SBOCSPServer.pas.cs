/*
 * Builds DER pieces for OCSP server responses. Each writer hands an array of already encoded
 * elements to the QUABELIO Write helpers, which add the enclosing tag. The helpers produce the
 * nonce extension, an encoded name, the top-level response, a SHA-1 algorithm identifier, and
 * SHA-1 digests of data or of a certificate's public key.
 */
using SBUtils;

namespace SBOCSPServer
{
	public sealed class __Global
	{
		/// <summary>
		/// Produces SEQUENCE { SEQUENCE { OID nonce, OCTET STRING value } }; the outer sequence is
		/// a list that holds this one extension.
		/// </summary>
		internal static byte[] WriteNonce(byte[]/* of byte */ value)
		{
			byte[] /* of byte */ b = default(byte[]/* of byte */);
			byte[][] c = new byte[2][];
			SBUtils.__Global.SetLength(ref c, 2);
			c[0] = QUABELIO.__Global.WriteOID((byte[])SBOCSPCommon.__Global.SB_OCSP_OID_NONCE);
			c[1] = QUABELIO.__Global.WriteOctetString(value);
			b = QUABELIO.__Global.WriteSequence(c);
			// The two-slot array is reused: it is shrunk to one slot that holds the inner
			// extension sequence.
			SBUtils.__Global.SetLength(ref c, 1);
			c[0] = b;
			return QUABELIO.__Global.WriteSequence(c);
		}

		internal static byte[] WriteName(SBRDN.TElRelativeDistinguishedName n)
		{
			SBASN1Tree.TElASN1ConstrainedTag NT = new SBASN1Tree.TElASN1ConstrainedTag();
			int i;
			byte[] /* of byte */ result = null;
			try
			{
				n.SaveToTag(NT);
				i = 0;
				// The first SaveToBuffer call measures the length, the buffer is sized, and the
				// second call fills it.
				NT.SaveToBuffer(ref result, ref i);
				SBUtils.__Global.SetLength(ref result, i);
				//allocating buffer
				NT.SaveToBuffer(ref result, ref i);
				SBUtils.__Global.SetLength(ref result, i);
			}
			finally
			{
				object Obj = NT;
				SBUtils.__Global.FreeAndNil(ref Obj);
				NT = Obj as SBASN1Tree.TElASN1ConstrainedTag;
			}
			return result;
		}

		/// <summary>
		/// Encodes SEQUENCE { ENUMERATED rs, explicit tag { SEQUENCE { OID basic response, OCTET
		/// STRING b } } }; when b is null or empty, only the status is written.
		/// </summary>
		internal static byte[] WriteResponse(int rs, byte[] b)
		{
			byte[] result = null;
			byte[][] v = new byte[2][];
			byte[] r = null;
			SBUtils.__Global.SetLength(ref v, 2);
			// The status is three bytes, tag then length 1 then rs as a byte, so only the low 8
			// bits of rs are kept.
			SBUtils.__Global.SetLength(ref r, 3);
			r[0] = QUABELIO.__Global.SB_ASN1_ENUMERATED;
			r[1] = 1;
			r[2] = (byte)rs;
			byte[] /* of byte */ rb = default(byte[]/* of byte */);
			if (((b != null) ? b.Length : 0) > 0)
			{
				v[0] = QUABELIO.__Global.WriteOID((byte[])SBOCSPCommon.__Global.SB_OCSP_OID_BASIC_RESPONSE);
				v[1] = QUABELIO.__Global.WriteOctetString(b);
				rb = QUABELIO.__Global.WriteExplicit(QUABELIO.__Global.WriteSequence(v));
				SBUtils.__Global.SetLength(ref v, 0);
				
			}
			// The status goes in the first slot and the wrapped response bytes, when present, in
			// the second, which keeps the order of the output fixed.
			SBUtils.__Global.SetLength(ref v, 1);
			v[0] = r;
			if (((b != null) ? b.Length : 0) > 0)
			{
				SBUtils.__Global.SetLength(ref v, 2);
				v[1] = rb;
			}
			result = QUABELIO.__Global.WriteSequence(v);
			return result;
		}

		internal static byte[] SHA1Digest(byte[] d)
		{
			byte[] result = null;
			SBUtils.TMessageDigest160 h = default(SBUtils.TMessageDigest160);
			h = SBSHA.__Global.HashSHA1(d);
			// Turns the SHA-1 digest record into a 20-byte array.
			result = SBUtils.__Global.DigestToBinary160(h);
			return result;
		}

		internal static byte[] WriteHashAlgorithm()
		{
			byte[] result = null;
			byte[][] v = new byte[2][];

			SBUtils.__Global.SetLength(ref v, 2);
			// An AlgorithmIdentifier with the SHA-1 with RSA OID and NULL parameters.
			v[0] = QUABELIO.__Global.WriteOID((byte[])SBUtils.__Global.SB_CERT_OID_SHA1_RSAENCRYPTION);
			v[1] = QUABELIO.__Global.WriteNULL();
			result = QUABELIO.__Global.WriteSequence(v);
			return result;
		}

		internal static byte[] publicKeyHash(SBX509.TElX509Certificate cert)
		{
			byte[] info = null;
			// Hashes whatever bytes GetPublicKeyBlob returns for the certificate.
			cert.GetPublicKeyBlob(out info);
			return SHA1Digest(info);
		}
		private __Global()
		{
		}
	}
}

/*
 * Builds the values used to identify a certificate for OCSP: digests of an issuer name and a
 * public key, a nonce extension block and a SHA-1 algorithm identifier, all encoded with the
 * QUABELIO writers. The two GetOCSPCertID overloads differ only in where the issuer name comes
 * from: a certificate's IssuerRDN or a TElPKCS7Issuer's Issuer. Both hash with the caller's
 * DigestAlg rather than fixed SHA-1. No state is kept between calls.
 */
using QUABELIO;
using SBASN1Tree;
using SBConstants;
using SBCryptoProv;
using SBOCSPCommon;
using SBHashFunction;
using SBSHA;
using SBPKCS7;
using SBRDN;
using SBUtils;
using SBX509;
using SBX509Ext;

namespace SBOCSPClient
{
	public sealed class __Global
	{
		internal const string SInvalidOCSPResponse  = "Invalid OCSP response";
		internal const string SInvalidSingleResponse  = "Invalid single OCSP response";
		internal const string SUnsupportedSignatureAlgorithm = "Unsupported signature algorithm";
		
		private __Global() {}

		
		/// <summary>
		/// Hashes d with SHA-1 and converts the 160-bit digest record into a 20-byte array.
		/// </summary>
		internal static byte[] SHA1Digest(byte[] d)
		{
			TMessageDigest160 digest = SBSHA.__Global.HashSHA1(d);
			return SBUtils.__Global.DigestToBinary160(digest);
		}

		/// <summary>
		/// Hashes the encoded issuer field of cert itself, not the subject name of a separate
		/// issuer certificate.
		/// </summary>
		internal static byte[] issuerNameHash(TElX509Certificate cert)
		{
			return SHA1Digest(cert.WriteIssuer());
		}

		internal static byte[] publicKeyHash(TElX509Certificate cert)
		{
			byte[] data;
			cert.GetPublicKeyBlob(out data);
			return SHA1Digest(data);
		}

		/// <summary>
		/// Wraps value as an OCTET STRING beside the nonce OID in an inner SEQUENCE, then places
		/// that SEQUENCE alone inside an outer SEQUENCE, giving a one-entry list. The elements
		/// array is shrunk to length 1 and reused for the outer level.
		/// </summary>
		internal static byte[] WriteNonce(byte[] value)
		{
			byte[][] elements = default(byte[][]);
			SBUtils.__Global.SetLength(ref elements, 2);
			elements[0] = QUABELIO.__Global.WriteOID((byte[])SBOCSPCommon.__Global.SB_OCSP_OID_NONCE);
			elements[1] = QUABELIO.__Global.WriteOctetString(value);
			byte[] nonceSeq = QUABELIO.__Global.WriteSequence(elements);
			SBUtils.__Global.SetLength(ref elements, 1);
			elements[0] = nonceSeq;
			return QUABELIO.__Global.WriteSequence(elements);
		}

		/// <summary>
		/// Encodes SEQUENCE { SHA-1 OID, NULL }, an algorithm identifier with explicit NULL
		/// parameters.
		/// </summary>
		internal static byte[] WriteHashAlgorithm() {
			byte[] data = (byte[])SBUtils.__Global.SB_CERT_OID_SHA1;
			byte[][] elements = default(byte[][]);
			
			SBUtils.__Global.SetLength(ref elements, 2);
			elements[0] = QUABELIO.__Global.WriteOID(data);
			elements[1] = QUABELIO.__Global.WriteNULL();
			return QUABELIO.__Global.WriteSequence(elements);
		}

		/// <summary>
		/// IssuerNameHash is the DigestAlg hash of the DER-encoded issuer name of Cert, and
		/// IssuerKeyHash is the hash of Issuer's public key blob. With a null Issuer or an empty
		/// blob, IssuerKeyHash becomes EmptyBuffer rather than a digest of no data. IssuerNameHash
		/// is always a digest, even of an empty name.
		/// </summary>
		internal static void GetOCSPCertID(TElX509Certificate Cert, TElX509Certificate Issuer, int DigestAlg, ref byte[] IssuerNameHash, ref byte[] IssuerKeyHash) {
			TElASN1ConstrainedTag issuerRDNr;
			int tagLen;
			byte[] issuerDNr = null;
			issuerRDNr = new TElASN1ConstrainedTag();
			try
			{
				Cert.IssuerRDN.SaveToTag(issuerRDNr);
				tagLen = 0;
				// Two-pass write: the first call, made with no buffer, reports the needed size in
				// tagLen; the buffer is then sized to it and the second call fills it. The final
				// SetLength trims the buffer to the length actually written.
				issuerRDNr.SaveToBuffer(ref issuerDNr, ref tagLen);
				SBUtils.__Global.SetLength(ref issuerDNr, tagLen);
				issuerRDNr.SaveToBuffer(ref issuerDNr, ref tagLen);
				SBUtils.__Global.SetLength(ref issuerDNr, tagLen);
			}
			finally
			{
				// FreeAndNil takes an object reference, so the tag goes through a local variable
				// and back; the finally block frees it even if encoding throws.
				object tagObject = issuerRDNr;
				SBUtils.__Global.FreeAndNil(ref tagObject);
				issuerRDNr = (TElASN1ConstrainedTag)tagObject;
			}
			byte[] PublicKeyData = null;
			if (Issuer != null)
			{
				tagLen = 0;
				Issuer.GetPublicKeyBlob(ref PublicKeyData, ref tagLen);
				SBUtils.__Global.SetLength(ref PublicKeyData, tagLen);
				Issuer.GetPublicKeyBlob(ref PublicKeyData, ref tagLen);
				SBUtils.__Global.SetLength(ref PublicKeyData, tagLen);
			}
			else
			{
				SBUtils.__Global.SetLength(ref PublicKeyData, 0);
			}
			TElHashFunction HashFunction = new TElHashFunction(DigestAlg, (TElCustomCryptoProvider)null);
			try
			{
				HashFunction.Update(issuerDNr, 0, (issuerDNr != null) ? issuerDNr.Length : 0);
				IssuerNameHash = HashFunction.Finish();
				// Reset starts a fresh digest, so the key hash covers only the key blob and not
				// the name bytes as well.
				HashFunction.Reset();
				if ((PublicKeyData != null ? PublicKeyData.Length : 0) > 0)
				{
					HashFunction.Update(PublicKeyData, 0, (PublicKeyData != null) ? PublicKeyData.Length : 0);
					IssuerKeyHash = HashFunction.Finish();
				}
				else
				{
					IssuerKeyHash = SBUtils.__Global.EmptyBuffer;
				}
			}
			finally
			{
				object hashObject = HashFunction;
				SBUtils.__Global.FreeAndNil(ref hashObject);
				HashFunction = (TElHashFunction)hashObject;
			}
		}
		
		/// <summary>
		/// Same steps as the certificate overload, except that the issuer name is taken from the
		/// signer's Issuer record.
		/// </summary>
		internal static void GetOCSPCertID(TElPKCS7Issuer Signer, TElX509Certificate Issuer, int DigestAlg, ref byte[] IssuerNameHash, ref byte[] IssuerKeyHash)
		{
			TElASN1ConstrainedTag issuerRDNr;
			int tagLen;
			byte[] issuerDNr = null;
			issuerRDNr = new TElASN1ConstrainedTag();
			try
			{
				Signer.Issuer.SaveToTag(issuerRDNr);
				tagLen = 0;
				issuerRDNr.SaveToBuffer(ref issuerDNr, ref tagLen);
				SBUtils.__Global.SetLength(ref issuerDNr, tagLen);
				issuerRDNr.SaveToBuffer(ref issuerDNr, ref tagLen);
				SBUtils.__Global.SetLength(ref issuerDNr, tagLen);
			}
			finally
			{
				object tagObject = issuerRDNr;
				SBUtils.__Global.FreeAndNil(ref tagObject);
				issuerRDNr = (TElASN1ConstrainedTag)tagObject;
			}
			byte[] PublicKeyData = null;
			if (Issuer != null)
			{
				tagLen = 0;
				Issuer.GetPublicKeyBlob(ref PublicKeyData, ref tagLen);
				SBUtils.__Global.SetLength(ref PublicKeyData, tagLen);
				Issuer.GetPublicKeyBlob(ref PublicKeyData, ref tagLen);
				SBUtils.__Global.SetLength(ref PublicKeyData, tagLen);
			}
			else
			{
				SBUtils.__Global.SetLength(ref PublicKeyData, 0);
			}
			TElHashFunction HashFunction = new TElHashFunction(DigestAlg, (TElCustomCryptoProvider)null);
			try
			{
				HashFunction.Update(issuerDNr, 0, (issuerDNr != null) ? issuerDNr.Length : 0);
				IssuerNameHash = HashFunction.Finish();
				HashFunction.Reset();
				if ((PublicKeyData != null ? PublicKeyData.Length : 0) > 0)
				{
					HashFunction.Update(PublicKeyData, 0, (PublicKeyData != null) ? PublicKeyData.Length : 0);
					IssuerKeyHash = HashFunction.Finish();
				}
				else
				{
					IssuerKeyHash = SBUtils.__Global.EmptyBuffer;
				}
			}
			finally
			{
				object hashObject = HashFunction;
				SBUtils.__Global.FreeAndNil(ref hashObject);
				HashFunction = (TElHashFunction)hashObject;
			}
		}
	}
}

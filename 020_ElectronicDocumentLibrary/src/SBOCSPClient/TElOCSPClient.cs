/*
 * Builds OCSP requests for the certificates in CertStorage and parses the responder's reply into
 * per-certificate status, update times and revocation data. CreateRequest finds each certificate's
 * issuer in IssuerCertStorage to form the CertIDs, optionally adds a nonce and, when
 * IncludeSignature is set, signs with the first SigningCertStorage entry that has a private key.
 * ProcessReply strips Base64 if present, walks the OCSPResponse and BasicOCSPResponse layers and
 * sizes the per-certificate arrays. It then hands the ResponseData bytes to ParseResponseData and
 * checks the signature with ValidateResponseSignature. Results are read back by index, where index
 * i is the i-th certificate of CertStorage, so that storage must be the same one used for the
 * request when the reply is processed.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using SBUtils;
using SBConstants;
using SBStrUtils;
using SBSHA1;
using SBASN1Tree;
using SBRDN;
using SBPKCS12;
using SBX509;
using SBCustomCertStorage;
using SBPublicKeyCrypto;
using SBCryptoProv;
using SBCustomCrypto;
using SBConvert;
using SBStopwatch;
using SBOCSPCommon;
using SBOCSPResponse;
using SBPKCS7;
using SBPEM;
using QUABELIO;
using SBBlowfish;
using SBWordCrypt;
using static SBUtils.__Global;
using static SBASN1Tree.__Global;
using static QUABELIO.__Global;
using static SBPEM.__Global;
using static SBPKCS7.__Global;
using static SBOCSPCommon.__Global;
using static SBOCSPClient.__Global;

namespace SBOCSPClient
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	[ToolboxItem(false)]
	public class TElOCSPClient : TElOCSPClass
	{
		/// <summary>
		/// Certificates whose status is asked for; its order fixes the index used by every
		/// per-certificate result array. Set by the caller and not freed by Dispose.
		/// </summary>
		protected TElCustomCertStorage FCertStorage;
		/// <summary>
		/// Searched by subject name to find each requested certificate's issuer, whose public key
		/// hash goes into the CertID.
		/// </summary>
		protected TElCustomCertStorage FIssuerCertStorage;
		/// <summary>
		/// Created in the constructor and owned by this object; refilled from the certificates
		/// embedded in each successfully parsed reply.
		/// </summary>
		protected TElCustomCertStorage FReplyCertificates;
		protected DateTime FReplyProducedAt;
		/// <summary>
		/// FThisUpdate, FNextUpdate, FRevocationTime, FRevocationReason and FCertStatus are
		/// parallel arrays, reallocated by ProcessReply to CertStorage.Count and filled by
		/// ParseResponseData at the position of each matching response.
		/// </summary>
		protected DateTime[] FThisUpdate;
		protected DateTime[] FNextUpdate;
		protected DateTime[] FRevocationTime;
		protected Int32[] FRevocationReason;
		protected Int16[] FCertStatus;
		/// <summary>
		/// Sent as the nonce request extension only when it holds at least one byte.
		/// </summary>
		protected byte[] FNonce;
		/// <summary>
		/// Value of the nonce extension found in the last parsed ResponseData, if any.
		/// </summary>
		protected byte[] FReplyNonce;
		protected TElRelativeDistinguishedName FServerName;
		/// <summary>
		/// Holds the responder key hash when the responder is identified by key; reset to an empty
		/// buffer when it is identified by name.
		/// </summary>
		protected byte[] FServerCertKeyHash;
		protected Int32 FNesting;
		protected Int32 FParseState;
		protected Int32 FParseState2;
		protected Int32 FParseCert;
		/// <summary>
		/// First content byte of the reply's responseStatus; reset to 2 at the start of each
		/// ProcessReply.
		/// </summary>
		protected Int16 FRespStatus;
		protected TElASN1Parser FASN1Parser;
		protected bool FIncludeSignature;
		protected TElOCSPResponse FResponse;

		/// <summary>
		/// Out-of-range indexes, including any index before a reply has allocated the array, yield
		/// 2, the same value the parser stores for the [2] status choice.
		/// </summary>
		protected Int16 GetCertStatus(Int32 Index)
		{
			Int16 result;
			if ((Index < 0) || (Index >= ((FCertStatus != null) ? ((Int32)(FCertStatus.Length)) : ((Int32)(0)))))
			{
				result = 2;
			}
			else
			{
				result = FCertStatus[Index];
			}
			return result;
		}

		/// <summary>
		/// Returns a zero-tick DateTime for an index outside the array, so callers cannot tell an
		/// unset time from a bad index by this value alone.
		/// </summary>
		protected DateTime GetThisUpdate(Int32 Index)
		{
			DateTime result;
			if ((Index < 0) || (Index >= ((FThisUpdate != null) ? ((Int32)(FThisUpdate.Length)) : ((Int32)(0)))))
			{
				result = new DateTime(0);
			}
			else
			{
				result = FThisUpdate[Index];
			}
			return result;
		}

		protected DateTime GetNextUpdate(Int32 Index)
		{
			DateTime result;
			if ((Index < 0) || (Index >= ((FNextUpdate != null) ? ((Int32)(FNextUpdate.Length)) : ((Int32)(0)))))
			{
				result = new DateTime(0);
			}
			else
			{
				result = FNextUpdate[Index];
			}
			return result;
		}

		protected DateTime GetRevocationTime(Int32 Index)
		{
			DateTime result;
			if ((Index < 0) || (Index >= ((FRevocationTime != null) ? ((Int32)(FRevocationTime.Length)) : ((Int32)(0)))))
			{
				result = new DateTime(0);
			}
			else
			{
				result = FRevocationTime[Index];
			}
			return result;
		}

		/// <summary>
		/// The stored reason is read only when the certificate's status is 1 (the [1] choice); any
		/// other status or an out-of-range index returns 1. Going through GetCertStatus first also
		/// keeps the array access within bounds.
		/// </summary>
		protected Int32 GetRevocationReason(Int32 Index)
		{
			Int32 result;
			if (GetCertStatus(Index) == 1)
			{
				result = FRevocationReason[Index];
			}
			else
			{
				result = 1;
			}
			return result;
		}

		protected void SetCertStorage(TElCustomCertStorage Value)
		{
			FCertStorage = Value;
		}

		protected void SetIssuerCertStorage(TElCustomCertStorage Value)
		{
			FIssuerCertStorage = Value;
		}

		/// <summary>
		/// Parses a ResponseData structure into the per-certificate arrays, the produced-at time,
		/// the responder identity and the reply nonce. Data is loaded into a wrapper tag whose
		/// first field is the ResponseData sequence; certificatesField then walks that sequence's
		/// fields in order, skipping the optional version. SignCert receives the certificate from
		/// Certificates that matches the responder identity, or stays unchanged when none matches.
		/// Any structural mismatch returns false, possibly after some array entries have been
		/// written.
		/// </summary>
		protected bool ParseResponseData(byte[] Data, TElCustomCertStorage Certificates, ref TElX509Certificate SignCert)
		{
			TMessageDigest160 hash = default(TMessageDigest160);
			byte[] oid = null, nonce = null;
			bool result = false;
			TElASN1ConstrainedTag tag;
			TElASN1ConstrainedTag id;
			Int32 certificatesField;
			TElASN1CustomTag f;
			TElASN1ConstrainedTag rd;
			TElASN1SimpleTag rID;
			TElASN1SimpleTag st;
			Int32 certIndex;
			TElCertificateLookup Lookup;
			Int32 tmpForFor2;
			Int32 TagIndex;
			TElASN1ConstrainedTag responses;
			TElASN1ConstrainedTag singleResp;
			Int32 i;
			TElASN1SimpleTag dataObj;
			TElASN1ConstrainedTag respExts;
			TElASN1ConstrainedTag el;
			TElASN1ConstrainedTag rdata;
			tag = new TElASN1ConstrainedTag();
			try
			{
				if (!tag.LoadFromBuffer(Data))
				{
					return result;
				}
			}
			catch
			{
				return result;
			}
			if (tag.Count == 0)
			{
				return result;
			}
			id = tag.GetField(0) as TElASN1ConstrainedTag;
			if (id.Count < 1)
			{
				return result;
			}
			certificatesField = 0;
			// An explicit [0] version is accepted only when it wraps a single INTEGER equal to 0;
			// when present it shifts every later field by one.
			if (id.GetField(certificatesField).CheckType(SB_ASN1_A0, true))
			{
				el = id.GetField(certificatesField) as TElASN1ConstrainedTag;
				if (!((el.Count == 1) && el.GetField(0).CheckType(SB_ASN1_INTEGER, false)	&& (ASN1ReadInteger(el.GetField(0) as TElASN1SimpleTag) == 0)))
				{
					return result;
				}
				certificatesField++;
			}
			if (id.Count <= certificatesField) return result;

			rdata = id.GetField(certificatesField) as TElASN1ConstrainedTag;
			if (rdata.Count < 1)
			{
				return result;
			}
			f = rdata.GetField(0);
			// A constructed responder ID is taken as a name: it fills ServerName and the embedded
			// certificates are searched by subject RDN. A primitive one is taken as a key hash,
			// converted to a SHA-1 digest and matched with FindByHashSHA1.
			if (f.IsConstrained)
			{
				FServerCertKeyHash = EmptyBuffer;
				rd = f as TElASN1ConstrainedTag;
				if ((rd == null) || !rd.IsConstrained)
				{
					return result;
				}
				FServerName.LoadFromTag(rd, false);
				Lookup = new TElCertificateLookup(null);
				Lookup.Options = 2;
				Lookup.SubjectRDN.Assign(FServerName);
				Lookup.Criteria = 2;
				Lookup.Options = 3;
				certIndex = Certificates.FindFirst(Lookup);
				if (certIndex != -1)
				{
					SignCert = Certificates[certIndex];
				}
			}
			else
			{
				rID = f as TElASN1SimpleTag;
				FServerCertKeyHash = CloneBuffer(rID.Content);
				BinaryToDigest(rID.Content, ref hash);
				certIndex = Certificates.FindByHashSHA1(hash);
				if (certIndex != -1)
				{
					SignCert = Certificates[certIndex];
				}
			}
			certificatesField++;
			if ((id.Count <= certificatesField) || !id.GetField(certificatesField).CheckType(SB_ASN1_GENERALIZEDTIME, false))
			{
				return result;
			}
			rID = id.GetField(certificatesField) as TElASN1SimpleTag;
			FReplyProducedAt = GeneralizedTimeToDateTime(StringOfBytes(rID.Content));
			certificatesField++;
			if ((id.Count <= certificatesField) || !id.GetField(certificatesField).CheckType(SB_ASN1_SEQUENCE, true))
			{
				return result;
			}
			responses = id.GetField(certificatesField) as TElASN1ConstrainedTag;
			// More responses than requested certificates is rejected; fewer is allowed and leaves
			// the trailing array entries at the values from ProcessReply.
			if (responses.Count > ((FCertStatus != null) ? ((Int32)(FCertStatus.Length)) : ((Int32)(0))))
			{
				return result;
			}
			// Responses are matched to certificates by position: response n must carry the serial
			// number and issuer name hash of CertStorage[n]. For example, with certificates A then
			// B requested, a reply listing B first fails the serial check on the first response
			// and the parse returns false.
			tmpForFor2 = (responses.Count - 1);
			TagIndex = 0;
			if (TagIndex <= tmpForFor2)
			{
				tmpForFor2++;
				do
				{
					// Each entry is cleared before parsing so nothing from a previous reply
					// survives; a status tag matching none of the switch cases leaves status 0.
					FThisUpdate[TagIndex] = new DateTime(0);
					FNextUpdate[TagIndex] = new DateTime(0);
					FRevocationTime[TagIndex] = new DateTime(0);
					FRevocationReason[TagIndex] = 0;
					FCertStatus[TagIndex] = 0;
					singleResp = responses.GetField(TagIndex) as TElASN1ConstrainedTag;
					if ((singleResp == null) || !singleResp.IsConstrained)
					{
						return result;
					}
					if (singleResp.Count < 3)
					{
						return result;
					}
					el = singleResp.GetField(0) as TElASN1ConstrainedTag;
					if ((el == null) || !el.IsConstrained || (el.Count < 4))
					{
						return result;
					}
					respExts = el.GetField(0) as TElASN1ConstrainedTag;
					if ((respExts == null) || !respExts.IsConstrained || (respExts.Count < 1))
					{
						return result;
					}
					dataObj = respExts.GetField(0) as TElASN1SimpleTag;
					// Only CertIDs whose hash algorithm OID is SHA-1 are accepted, matching the
					// algorithm used when the request was written.
					if (!CompareMem(dataObj.Content, SB_CERT_OID_SHA1.Data))
					{
						return result;
					}
					dataObj = el.GetField(3) as TElASN1SimpleTag;
					if (!CompareMem(dataObj.Content, FCertStorage[TagIndex].SerialNumber))
					{
						return result;
					}
					dataObj = el.GetField(1) as TElASN1SimpleTag;
					if (!CompareMem(dataObj.Content, issuerNameHash(FCertStorage[TagIndex])))
					{
						return result;
					}
					f = singleResp.GetField(1);
					switch (f.TagId)
					{
						case 0x80:
						{
							FCertStatus[TagIndex] = 0;
							break;
						}
						// Both primitive and constructed forms of the [1] tag count as revoked,
						// but revocation time and reason are read only from the constructed form.
						case 0x81:
						case (SB_ASN1_A1):
						{
							FCertStatus[TagIndex] = 1;

							if (f.IsConstrained)
							{
								rd = f as TElASN1ConstrainedTag;
								
								st = rd.GetField(0) as TElASN1SimpleTag;
								if ((st != null) && (st.TagId == SB_ASN1_GENERALIZEDTIME))
								{
									FRevocationTime[TagIndex] = GeneralizedTimeToDateTime(StringOfBytes(st.Content));
								}
								
								if (rd.Count >= 2)
								{
									// The reason must be an explicit [0] wrapping exactly one
									// ENUMERATED; it is converted with EnumToReasonFlag before
									// being stored.
									if (rd.GetField(1).CheckType(SB_ASN1_A0, true) && (rd.GetField(1) as TElASN1ConstrainedTag).Count	== 1
										&& (rd.GetField(1) as TElASN1ConstrainedTag).GetField(0).CheckType(SB_ASN1_ENUMERATED, false)) 
									{
										st = (rd.GetField(1) as TElASN1ConstrainedTag).GetField(0) as TElASN1SimpleTag;
										if ((st != null) && (st.Content != null) && (st.Content.Length > 0))
										{
											FRevocationReason[TagIndex] = EnumToReasonFlag(ASN1ReadInteger(st));
										}
									}
								}
							}
							break;
						}
						case 0x82:
						case (SB_ASN1_A2):
						{
							FCertStatus[TagIndex] = 2;
							break;
						}
					}
					// thisUpdate is mandatory in every single response; its absence fails the
					// whole parse.
					st = singleResp.GetField(2) as TElASN1SimpleTag;
					if ((st == null) || (st.TagId != SB_ASN1_GENERALIZEDTIME))
					{
						return result;
					}
					FThisUpdate[TagIndex] = GeneralizedTimeToDateTime(StringOfBytes(st.Content));
					// nextUpdate is optional and read only from an explicit [0] wrapping one
					// GeneralizedTime; otherwise the zero value set above remains.
					if (singleResp.Count > 3)
					{
						f = singleResp.GetField(3);
						if (f.CheckType(SB_ASN1_A0, true) && ((f as TElASN1ConstrainedTag).Count == 1))
						{
							f = (f as TElASN1ConstrainedTag).GetField(0);
							if (f.CheckType(SB_ASN1_GENERALIZEDTIME, false)) 
							{
								st = f as TElASN1SimpleTag;
								FNextUpdate[TagIndex] = GeneralizedTimeToDateTime(StringOfBytes(st.Content));
							}
						}
					}
					TagIndex++;
				} while (TagIndex != tmpForFor2);
			}
			certificatesField++;
			// Optional response extensions inside [1]. Each Extension is read as OID, optional
			// BOOLEAN critical flag and OCTET STRING value; only the nonce OID is kept, copied
			// into FReplyNonce.
			if ((id.Count > certificatesField) && id.GetField(certificatesField).CheckType(SB_ASN1_A1, true)) 
			{
				el = id.GetField(certificatesField) as TElASN1ConstrainedTag;
				if ((el.Count != 1) || !el.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
				{
					return result;
				}
				el = el.GetField(0) as TElASN1ConstrainedTag;
				tmpForFor2 = (el.Count - 1);
				TagIndex = 0;
				if (TagIndex <= tmpForFor2)
				{
					tmpForFor2++;
					do
					{
						if (el.GetField(TagIndex).CheckType(SB_ASN1_SEQUENCE, true))
						{
							respExts = el.GetField(TagIndex) as TElASN1ConstrainedTag;
							i = 0;
							if ((respExts.Count > i) && respExts.GetField(i).CheckType(SB_ASN1_OBJECT, false))
							{
								oid = ((respExts.GetField(i) as TElASN1SimpleTag).Content);
								i++;
							}
							if ((respExts.Count > i) && respExts.GetField(i).CheckType(SB_ASN1_BOOLEAN, false))
							{
								i++;
							}
							if ((respExts.Count > i) && respExts.GetField(i).CheckType(SB_ASN1_OCTETSTRING, false))
							{
								nonce = ((respExts.GetField(i) as TElASN1SimpleTag).Content);
							}
							if (CompareContent(oid, SB_OCSP_OID_NONCE))
							{
								FReplyNonce = CloneBuffer(nonce);
							}
						}
						TagIndex++;
					} while (TagIndex != tmpForFor2);
				}
			}
			return true;
		}

		/// <summary>
		/// Transport hook: this version empties Reply and returns 0 without contacting any server;
		/// descendants can override it.
		/// </summary>
		protected virtual Int32 PerformRequest(ref Int16 ServerResult, ref byte[] Reply)
		{
			SetLength(ref Reply, 0);
			return 0;
		}

		/// <summary>
		/// Only sha1WithRSAEncryption is handled; any other algorithm OID yields false. When the
		/// reply gave no matching certificate, the OnCertificateNeeded handler, if assigned, is
		/// asked for one before verification. Verification uses PKCS#1 with the algorithm prefix,
		/// so the signature must carry a DigestInfo over ReplyBuf.
		/// </summary>
		protected bool ValidateResponseSignature(byte[] ReplyBuf, byte[] SignatureAlg, byte[] SignatureBody, TElX509Certificate SignCertificate)
		{
			bool result = false;
			if (CompareMem(SignatureAlg, SB_CERT_OID_SHA1_RSAENCRYPTION.Data))
			{
				if ((SignCertificate == null) && (FOnCertificateNeeded != null))
					FOnCertificateNeeded(this, ref SignCertificate);
				if (SignCertificate == null)
					return result;

				TElRSAPublicKeyCrypto rsa = new TElRSAPublicKeyCrypto();
				TElRSAKeyMaterial material = new TElRSAKeyMaterial();
				material.Assign(SignCertificate.KeyMaterial);
				rsa.KeyMaterial = material;
				rsa.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
				rsa.UseAlgorithmPrefix = true;
				if (rsa.VerifyDetached(ReplyBuf, 0, ((ReplyBuf != null) ? ((Int32)(ReplyBuf.Length)) : ((Int32)(0))), 
					SignatureBody, 0, ((SignatureBody != null) ? ((Int32)(SignatureBody.Length)) : ((Int32)(0))))
					== TSBPublicKeyVerificationResult.pkvrSuccess)
				{
					result = true;
				}
			}

			return result;
		}

		/// <summary>
		/// Builds the requestList: for each certificate a Request SEQUENCE wrapping a CertID of
		/// hash algorithm, issuer name hash, issuer public key hash and serial number. Each issuer
		/// is found in IssuerCertStorage by matching its subject RDN to the certificate's issuer
		/// RDN; the first certificate with no issuer found stops the loop and returns the error
		/// code without setting List.
		/// </summary>
		protected Int32 WriteRequestList(ref byte[] List)
		{
			TElCertificateLookup Lookup;
			Int32 result = 0;
			byte[][] tagsArr = null;
			SetLength(ref tagsArr, FCertStorage.Count);
			Lookup = new TElCertificateLookup(null);
			Lookup.Criteria = 2;
			Lookup.Options = 3;
			Int32 tmpForFor8;
			Int32 certIndex;
			byte[][] content = null;
			tmpForFor8 = FCertStorage.Count - 1;
			certIndex = 0;
			if (certIndex <= tmpForFor8)
			{
				tmpForFor8++;
				do
				{
					SetLength(ref content, 4);
					content[0] = WriteHashAlgorithm();
					content[1] = WriteOctetString(issuerNameHash(FCertStorage[certIndex]));
					Lookup.SubjectRDN.Assign(FCertStorage[certIndex].IssuerRDN);
					Int32 H2Index = FIssuerCertStorage.FindFirst(Lookup);
					if (H2Index == -1)
					{
						result = 79874;
						return result;
					}

					TElX509Certificate iCert = FIssuerCertStorage[H2Index];
					content[2] = WriteOctetString(publicKeyHash(iCert));
					// The serial number field is written only when the certificate has a non-empty
					// serial.
					if (((FCertStorage[certIndex].SerialNumber != null) ? ((Int32)(FCertStorage[certIndex].SerialNumber.Length)) : ((Int32)(0)))	> 0)
					{
						content[3] = FCertStorage[certIndex].WriteSerialNumber();
					}
					// The CertID is wrapped in one more SEQUENCE to form the Request element;
					// content is reused for that single-element wrapper.
					byte[] tmp = WriteSequence(content);
					SetLength(ref content, 1);
					content[0] = tmp;
					tagsArr[certIndex] = WriteSequence(content);
					certIndex++;
				} while (certIndex != tmpForFor8);
			}
			List = WriteSequence(tagsArr);

			return result;
		}

		/// <summary>
		/// Serializes FRequestorName, inherited from the base class, and wraps it in a [1] tag as
		/// the requestorName field. The first SaveToBuffer call with a zero-length buffer reports
		/// the needed size in i; the second call fills the resized buffer.
		/// </summary>
		protected byte[] WriteRequestorName()
		{
			int i = 0;
			TElASN1SimpleTag tag = new TElASN1SimpleTag();
			FRequestorName.SaveToTag(tag);
			byte[] buffer2 = null;
			SetLength(ref buffer2, i);
			tag.SaveToBuffer(ref buffer2, ref i);
			SetLength(ref buffer2, i);
			tag.SaveToBuffer(ref buffer2, ref i);
			if (((buffer2 != null) ? ((Int32)(buffer2.Length)) : ((Int32)(0))) != i)
			{
				SetLength(ref buffer2, i);
			}
			return WritePrimitive(SB_ASN1_A1, buffer2);
		}

		/// <summary>
		/// Frees only the objects the constructor created; the certificate storages assigned
		/// through CertStorage and IssuerCertStorage belong to the caller and are left alone.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
				try
				{
					if (Disposing)
					{
						object o;

						o = FReplyCertificates;
						FreeAndNil(ref o);
						FReplyCertificates = o as TElCustomCertStorage;

						o = FServerName;
						FreeAndNil(ref o);
						FServerName = o as TElRelativeDistinguishedName;

						o = FResponse;
						FreeAndNil(ref o);
						FResponse = o as TElOCSPResponse;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
		}

		/// <summary>
		/// Signs r with Cert's key using PKCS#1 with the algorithm prefix. The first SignDetached
		/// call runs with an empty buffer to obtain the signature length, the second writes into
		/// the buffer resized to it.
		/// </summary>
		protected byte[] CalculateSignature(byte[] r, TElX509Certificate Cert)
		{
			TElRSAPublicKeyCrypto rsa;
			byte[] result = null;
			rsa = new TElRSAPublicKeyCrypto(SB_CERT_OID_SHA1_RSAENCRYPTION, null);
			TElRSAKeyMaterial Material = new TElRSAKeyMaterial();
			Material.Assign(Cert.KeyMaterial);
			rsa.KeyMaterial = Material;
			rsa.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
			rsa.UseAlgorithmPrefix = true;
			Int32 length = 0;
			rsa.SignDetached(r, 0, ((r != null) ? ((Int32)(r.Length)) : ((Int32)(0))), ref result, 0, ref length);
			SetLength(ref result, length);
			rsa.SignDetached(r, 0, ((r != null) ? ((Int32)(r.Length)) : ((Int32)(0))), ref result, 0, ref length);
			return result;
		}

		/// <summary>
		/// Builds the [0] optionalSignature of an OCSPRequest: algorithm identifier, signature over
		/// TBS as a BIT STRING and, if IncludeCertificates is set, every certificate of
		/// SigningCertStorage. The signer is the first stored certificate with a private key; with
		/// none, an empty buffer is returned and CreateRequest omits the signature.
		/// </summary>
		protected byte[] DoSignRequest(byte[] TBS)
		{
			Int32 i;
			TElX509Certificate SignCert;
			byte[] result = null;
			TElASN1ConstrainedTag tag;
			TElASN1ConstrainedTag data;
			TElASN1ConstrainedTag ra;
			byte[] sign;
			TElASN1SimpleTag ta;
			TElASN1ConstrainedTag Certificates;
			TElASN1SimpleTag tsa;
			byte[] b = null;
			Int32 tmpForFor;

			i = 0;
			SignCert = null;
			while ((i < SigningCertStorage.Count) && (SignCert == null))
			{
				if (SigningCertStorage[i].PrivateKeyExists)
				{
					SignCert = SigningCertStorage[i];
					break;
				}
				i++;
			}
			if (SignCert == null)
			{
				result = EmptyBuffer;
				return result;
			}

			tag = new TElASN1ConstrainedTag();
			try
			{
				tag.TagId = SB_ASN1_A0;
				data = (tag.GetField(tag.AddField(true)) as TElASN1ConstrainedTag);
				data.TagId = SB_ASN1_SEQUENCE;
				ra = (data.GetField(data.AddField(true)) as TElASN1ConstrainedTag);
				SaveAlgorithmIdentifier(ra, SB_CERT_OID_SHA1_RSAENCRYPTION, EmptyBuffer, 0);
				sign = CalculateSignature(TBS, SignCert);
				// A leading zero byte is the BIT STRING unused-bits count, so the signature bytes
				// follow it unchanged.
				byte[] paddedSign = new byte[((sign != null) ? sign.Length : 0) + 1];
				if (sign != null)
				{
					Array.Copy(sign, 0, paddedSign, 1, sign.Length);
				}
				sign = paddedSign;
				ta = (data.GetField(data.AddField(false)) as TElASN1SimpleTag);
				ta.TagId = SB_ASN1_BITSTRING;
				ta.Content = sign;
				if (IncludeCertificates)
				{
					Certificates = (data.GetField(data.AddField(true)) as TElASN1ConstrainedTag);
					Certificates.TagId = SB_ASN1_A0;
					Certificates = (Certificates.GetField(Certificates.AddField(true)) as TElASN1ConstrainedTag);
					Certificates.TagId = SB_ASN1_SEQUENCE;
					tmpForFor = SigningCertStorage.Count - 1;
					i = 0;
					if (i <= tmpForFor)
					{
						tmpForFor++;
						do
						{
							SignCert = SigningCertStorage[i];
							tsa = (Certificates.GetField(Certificates.AddField(false)) as TElASN1SimpleTag);
							// Headers are off because the certificate's own serialized DER already
							// forms a complete element.
							tsa.WriteHeader = false;
							int certLength = 0;
							SignCert.SaveToBuffer(ref b, ref certLength);
							SetLength(ref b, certLength);
							SignCert.SaveToBuffer(ref b, ref certLength);
							SetLength(ref b, certLength);
							tsa.Content = b;

							i++;
						} while (i != tmpForFor);
					}
				}
				Int32 j = 0;
				tag.SaveToBuffer(ref result, ref j);
				SetLength(ref result, j);
				tag.SaveToBuffer(ref result, ref j);
				SetLength(ref result, j);
			}
			finally 
			{
				object o = tag;
				FreeAndNil(ref o);
				tag = o as TElASN1ConstrainedTag;
			}

			return result;
		}

		/// <summary>
		/// The reply storage, server name and response object created here are owned by this
		/// instance and released in Dispose.
		/// </summary>
		public TElOCSPClient(Component Owner)
		{
			FServerName = new TElRelativeDistinguishedName();
			FReplyCertificates = new TElMemoryCertStorage(null);
			FIncludeSignature = false;
			FIncludeCertificates = true;
			FResponse = new TElOCSPResponse();
		}

		public TElOCSPClient()
			: this(null)
		{
		}

		/// <summary>
		/// Produces a DER OCSPRequest in Request and returns 0, or an error code. Fails with an
		/// empty Request when CertStorage or IssuerCertStorage is missing or empty, or when signing
		/// is wanted without signing certificates. The TBSRequest holds requestorName, requestList
		/// and, only for a non-empty Nonce, a [2] extension block; it is then wrapped with the
		/// optional signature.
		/// </summary>
		public int CreateRequest(ref byte[] Request)
		{
			if ((CertStorage == null) || (CertStorage.Count == 0) || (IssuerCertStorage == null) || (IssuerCertStorage.Count == 0)
				|| (IncludeSignature && ((SigningCertStorage == null) || (SigningCertStorage.Count == 0))))
			{
				Request = new byte[] { };
				return 79873;
			}
			Int32 tagCount = 2;
			if (((FNonce != null) ? ((Int32)(FNonce.Length)) : ((Int32)(0))) > 0)
			{
				tagCount++;
			}
			byte[][] tagsArr = null;
			SetLength(ref tagsArr, tagCount);
			tagsArr[0] = WriteRequestorName();
			byte[] B = null;
			Int32 res = WriteRequestList(ref B);
			if (res == 0)
			{
				tagsArr[1] = B;
			}
			else
			{
				return res;
			}
			if (((FNonce != null) ? ((Int32)(FNonce.Length)) : ((Int32)(0))) > 0)
			{
				tagsArr[2] = WritePrimitive(SB_ASN1_A2, WriteNonce(FNonce));
			}
			Request = WriteSequence(tagsArr);

			// The finished TBSRequest is re-wrapped as the first element of the outer OCSPRequest
			// sequence; the signature, when added, is computed over those TBSRequest bytes.
			tagCount = 1;
			if (IncludeSignature && (SigningCertStorage != null))
			{
				tagCount++;
			}
			SetLength(ref tagsArr, tagCount);
			tagsArr[0] = Request;
			if (IncludeSignature && (SigningCertStorage != null))
			{
				B = DoSignRequest(Request);
				if (((B != null) ? ((Int32)(B.Length)) : ((Int32)(0))) > 0)
				{
					tagsArr[1] = B;
				}
			}
			Request = WriteSequence(tagsArr);

			return 0;
		}

		/// <summary>
		/// Parses a reply and returns 0 on success, 79879 when only the signature check fails, or
		/// an error code for malformed input. ServerResult receives the responder's status byte and
		/// is set before the signature check, so callers see it even when that check fails. Arrays
		/// are resized to CertStorage.Count on every call, so results of an earlier reply are
		/// discarded.
		/// </summary>
		public int ProcessReply(byte[] Reply, ref short ServerResult)
		{
			byte[] ReplyBuf = null;
			byte[] PDUBuf = null;
			byte[] alg = null;
			byte[] data = null;
			byte[] SignatureBody = null;
			int result = 79875;
			int certCount;

			int j = (Reply != null) ? ((Int32)(Reply.Length)) : ((Int32)(0));
			// Accepts Base64 in a wide-character form, plain Base64 or raw DER. The decode buffer
			// is sized to the input length, which is enough because decoding never grows the data,
			// then trimmed to the decoded length in j.
			if (IsBase64UnicodeSequence(Reply))
			{
				SetLength(ref ReplyBuf, (Reply != null) ? ((Int32)(Reply.Length)) : ((Int32)(0)));
				Base64UnicodeDecode(Reply, ref ReplyBuf, ref j);
				SetLength(ref ReplyBuf, j);
			}
			else
			{
				if (IsBase64Sequence(Reply))
				{
					SetLength(ref ReplyBuf, (Reply != null) ? ((Int32)(Reply.Length)) : ((Int32)(0)));
					Base64Decode(Reply, ref ReplyBuf, ref j);
					SetLength(ref ReplyBuf, j);
				}
				else
				{
					ReplyBuf = Reply;
				}
			}

			if (((ReplyBuf != null) ? ((Int32)(ReplyBuf.Length)) : ((Int32)(0))) == 0)
			{
				return result;
			}

			// With no certificates to match, the error code is kept but parsing continues with
			// zero-length arrays; ParseResponseData then fails on any non-empty response list.
			if (((CertStorage != null) ? CertStorage.Count : 0) == 0)
			{
				result = 79873;
				certCount = 0;
			}
			else
			{
				certCount = CertStorage.Count;
			}
			FReplyCertificates.Clear();
			FThisUpdate = new DateTime[certCount];
			FNextUpdate = new DateTime[certCount];
			FRevocationTime = new DateTime[certCount];
			FRevocationReason = new Int32[certCount];
			FCertStatus = new Int16[certCount];
			FRespStatus = 2;
			TElASN1ConstrainedTag respRoot = new TElASN1ConstrainedTag();
			try
			{
				if (!respRoot.LoadFromBuffer(ReplyBuf))
				{
					return result;
				}
			}
			catch
			{
				return result;
			}

			if (respRoot.Count == 0)
				return result;

			TElASN1ConstrainedTag respFieldsArr = respRoot.GetField(0) as TElASN1ConstrainedTag;
			if ((respFieldsArr == null) || (respFieldsArr.Count < 1))
			{
				return result;
			}
			TElASN1SimpleTag respStatusTag = respFieldsArr.GetField(0) as TElASN1SimpleTag;

			if ((respStatusTag == null) || ((respStatusTag.Content == null) || (respStatusTag.Content.Length == 0)))
			{
				return result;
			}
			// Only the first content byte of the ENUMERATED status is kept, which covers all
			// single-byte status values.
			FRespStatus = respStatusTag.Content[0];
			respFieldsArr = respFieldsArr.GetField(1) as TElASN1ConstrainedTag;

			// A reply without responseBytes is normal for a non-zero status: it returns 0 with
			// ServerResult set so the caller can act on the status. A zero status with no body
			// stays an error.
			if ((respFieldsArr == null) || (respFieldsArr.Count < 1))
			{
				if (FRespStatus != 0)
				{
					result = 0;
					ServerResult = FRespStatus;
				}
				return result;
			}

			respFieldsArr = respFieldsArr.GetField(0) as TElASN1ConstrainedTag;
			if ((respFieldsArr == null) || (respFieldsArr.Count < 1))
			{
				return result;
			}

			TElASN1SimpleTag typeTag = respFieldsArr.GetField(0) as TElASN1SimpleTag;

			if ((typeTag == null) || ((typeTag.Content == null) || (typeTag.Content.Length == 0)))
			{
				return result;
			}
			// Only the basic response type is understood; any other type returns the error code.
			if (!CompareMem(typeTag.Content, SB_OCSP_OID_BASIC_RESPONSE.Data))
			{
				return result;
			}
			TElASN1SimpleTag asn1Tag = respFieldsArr.GetField(1) as TElASN1SimpleTag;
			if ((asn1Tag == null) || ((asn1Tag.Content == null) || (asn1Tag.Content.Length == 0)))
			{
				return result;
			}
			SetLength(ref PDUBuf, ((asn1Tag.Content != null) ? ((Int32)(asn1Tag.Content.Length)) : ((Int32)(0))));
			Move(asn1Tag.Content, 0, PDUBuf, 0, ((asn1Tag.Content != null) ? ((Int32)(asn1Tag.Content.Length)) : ((Int32)(0))));

			TElMemoryCertStorage certs = new TElMemoryCertStorage(null);
			TElASN1ConstrainedTag PDURoot = new TElASN1ConstrainedTag();

			try
			{
				if (!PDURoot.LoadFromBuffer(PDUBuf))
				{
					return result;
				}
			}
			catch
			{
				return result;
			}

			// The same BasicOCSPResponse bytes are also loaded into the Response object exposed to
			// callers.
			FResponse.Load(PDUBuf, 0, PDUBuf.Length);
			if (PDURoot.Count == 0)
				return result;

			respFieldsArr = PDURoot.GetField(0) as TElASN1ConstrainedTag;
			if ((respFieldsArr == null) || (respFieldsArr.Count < 1))
			{
				return result;
			}

			TElASN1ConstrainedTag responseDataTag = respFieldsArr.GetField(0) as TElASN1ConstrainedTag;
			if (responseDataTag == null)
			{
				return result;
			}
			// The ResponseData element is re-encoded into PDUBuf; these are the bytes the
			// signature covers and the input to ParseResponseData. The zero-length first pass
			// reports the size, the second writes it.
			int tmpLength = 0;
			SetLength(ref PDUBuf, tmpLength);
			responseDataTag.SaveToBuffer(ref PDUBuf, ref tmpLength);
			SetLength(ref PDUBuf, tmpLength);
			responseDataTag.SaveToBuffer(ref PDUBuf, ref tmpLength);

			TElASN1ConstrainedTag algSeqTag = respFieldsArr.GetField(1) as TElASN1ConstrainedTag;
			if ((algSeqTag == null) || (algSeqTag.Count < 1))
			{
				return result;
			}

			typeTag = algSeqTag.GetField(0) as TElASN1SimpleTag;

			if ((typeTag == null) || ((typeTag.Content == null) || (typeTag.Content.Length == 0)))
			{
				return result;
			}
			SetLength(ref alg, ((typeTag.Content != null) ? ((Int32)(typeTag.Content.Length)) : ((Int32)(0))));
			Move(typeTag.Content, 0, alg, 0, ((typeTag.Content != null) ? ((Int32)(typeTag.Content.Length)) : ((Int32)(0))));

			asn1Tag = respFieldsArr.GetField(2) as TElASN1SimpleTag;
			if ((asn1Tag == null) || ((asn1Tag.Content == null) || (asn1Tag.Content.Length == 0)))
			{
				return result;
			}
			// The first content byte is the BIT STRING unused-bits count and is dropped, leaving
			// the raw signature.
			SetLength(ref SignatureBody, ((asn1Tag.Content != null) ? ((Int32)(asn1Tag.Content.Length)) : ((Int32)(0))) - 1);
			Move(asn1Tag.Content, 1, SignatureBody, 0, ((asn1Tag.Content != null) ? ((Int32)(asn1Tag.Content.Length)) : ((Int32)(0))) - 1);

			// An optional fourth field holds the embedded certificates as an explicit tag around a
			// SEQUENCE; each is re-encoded to DER and added to certs, which later serves as the
			// signer lookup pool.
			if (respFieldsArr.Count > 3)
			{

				algSeqTag = respFieldsArr.GetField(3) as TElASN1ConstrainedTag;
				if ((algSeqTag == null) || (algSeqTag.Count < 1))
				{
					return result;
				}

				TElASN1ConstrainedTag certsTag = algSeqTag.GetField(0) as TElASN1ConstrainedTag;
				if ((certsTag == null) || (certsTag.Count < 1))
				{
					return result;
				}

				TElX509Certificate Cert = new TElX509Certificate(null);
				int tmpForFor4;
				int i;
				TElASN1CustomTag tmpTag;

				tmpForFor4 = certsTag.Count - 1;
				i = 0;
				if (i <= tmpForFor4)
				{
					tmpForFor4++;
					do
					{
						tmpTag = certsTag.GetField(i);
						int certLength = 0;
						SetLength(ref data, certLength);
						tmpTag.SaveToBuffer(ref data, ref certLength);
						SetLength(ref data, certLength);
						tmpTag.SaveToBuffer(ref data, ref certLength);
						Cert.LoadFromBuffer(data, 0, certLength);
						certs.Add(Cert, true);

						i++;
					} while (i != tmpForFor4);
				}
			}

			TElX509Certificate SignCert = null;
			// ReplyCertificates is updated only after ResponseData parses; a parse failure leaves
			// it empty from the earlier Clear.
			if (!ParseResponseData(PDUBuf, certs, ref SignCert))
			{
				return result;
			}

			certs.ExportTo(FReplyCertificates);

			ServerResult = FRespStatus;

			if (!ValidateResponseSignature(PDUBuf, alg, SignatureBody, SignCert))
			{
				result = 79879;
			}
			else
			{
				result = 0;
			}

			return result;
		}

		public DateTime ReplyProducedAt
		{
			get { return FReplyProducedAt; }
		}

		public byte[] ReplyNonce
		{
			get { return FReplyNonce; }
		}

		public TElCustomCertStorage ReplyCertificates
		{
			get { return FReplyCertificates; }
		}

		public TElRelativeDistinguishedName ServerName
		{
			get { return FServerName; }
		}

		public byte[] ServerCertKeyHash
		{
			get
			{
				return FServerCertKeyHash;
			}
			set
			{
				FServerCertKeyHash = value;
			}
		}
		/// <summary>
		/// Exposes each certificate's status by its position in CertStorage; out-of-range indexes
		/// return 2.
		/// </summary>
		[IndexerName("CertStatus")]
		public Int16 this[Int32 Index]
		{
			get
			{
				return GetCertStatus(Index);
			}
		}
		/// <summary>
		/// Indexed accessors in getter form, each delegating to the bounds-checked Get method of
		/// the same name.
		/// </summary>
		[SpecialName]
		public DateTime get_RevocationTime(Int32 Index)
		{
			return GetRevocationTime(Index);
		}
		[SpecialName]
		public Int32 get_RevocationReason(Int32 Index)
		{
			return GetRevocationReason(Index);
		}
		[SpecialName]
		public DateTime get_ThisUpdate(Int32 Index)
		{
			return GetThisUpdate(Index);
		}
		[SpecialName]
		public DateTime get_NextUpdate(Int32 Index)
		{
			return GetNextUpdate(Index);
		}

		public TElOCSPResponse Response
		{
			get { return FResponse; }
		}

		public TElCustomCertStorage CertStorage
		{
			get
			{
				return FCertStorage;
			}
			set
			{
				SetCertStorage(value);
			}
		}

		public TElCustomCertStorage IssuerCertStorage
		{
			get
			{
				return FIssuerCertStorage;
			}
			set
			{
				SetIssuerCertStorage(value);
			}
		}

		public byte[] Nonce
		{
			get
			{
				return FNonce;
			}
			set
			{
				FNonce = value;
			}
		}
		public bool IncludeSignature
		{
			get
			{
				return FIncludeSignature;
			}
			set
			{
				FIncludeSignature = value;
			}
		}
	}
}

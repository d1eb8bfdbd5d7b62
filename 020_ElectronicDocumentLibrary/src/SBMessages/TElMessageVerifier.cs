/*
 * Verifies PKCS#7/CMS signed-data and authenticated-data (MAC) messages, with embedded content or
 * against detached content, and keeps what it found: signer IDs, embedded certificates,
 * attributes, timestamps, countersignature results and signing time. Every public Verify and
 * VerifyDetached overload wraps its buffers in streams and calls InternalVerify. InternalVerify
 * calls Reset, parses the message, collects certificates and signer IDs, and computes content
 * digests. It then calls VerifyAllSignatures, which runs VerifySingle for each signer;
 * VerifySingle checks countersignatures (recursing once) and timestamps. A last
 * VerifyMessageDigests pass compares the content digest with each signer's message-digest
 * attribute. Results are integer codes where 0 means success, and the result fields stay readable
 * until the next call resets them.
 */
using System;
using System.IO;
using System.Collections;
using System.Runtime.InteropServices;
using System.Security.Cryptography;

using QUABELIO;
using SBUtils;
using SBX509;
using SBASN1Tree;
using SBConstants;
using SBStringList;
using SBCryptoProv;
using SBHashFunction;
using SBPublicKeyCrypto;
using SBPKCS7;
using SBPKCS7Utils;
using SBCustomCertStorage;
using SBPKCS10;
using SBTSPCommon;
using SBTSPClient;

namespace SBMessages
{
	/// <summary>
	/// Uses CalculateDigest, CalculateDigests, CalculateMAC, DecryptKey, DecryptRSAForSigner,
	/// VerifyDSA, VerifyRSAPSS, FErrorInfo and FDisposed without defining them, so these come from
	/// the base class hierarchy.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElMessageVerifier : TElMessageProcessor
	{
		/// <summary>
		/// Set to true only when a signer's signature algorithm code is 11; Reset does not clear
		/// it.
		/// </summary>
		private bool FUsePSS;
		/// <summary>
		/// Caller-supplied store, searched for signer certificates under option bit 2 and for
		/// recipient keys of authenticated data; Dispose does not free it.
		/// </summary>
		private TElCustomCertStorage FCertStorage;
		/// <summary>
		/// Certificates copied out of the last signed-data message; owned here, emptied by Reset
		/// and freed in Dispose.
		/// </summary>
		private TElMemoryCertStorage FCertificates;
		/// <summary>
		/// Attributes of every processed signer, or of the authenticated data, copied in turn;
		/// ExtractValuesFromAttributes reads the signing time from here.
		/// </summary>
		private TElPKCS7Attributes FAttributes;
		/// <summary>
		/// Holds the signature-algorithm code and then the digest-algorithm code of the most
		/// recently processed signer; Reset sets it to 32767.
		/// </summary>
		private int FAlgorithm;
		private int FMacAlgorithm;
		private bool FVerifyCountersignatures;
		private bool FInputIsDigest;
		private System.DateTime FSigningTime;
		/// <summary>
		/// Issuer and serial-number copies for each signer or recipient, filled by
		/// ExtractCertificateIDs.
		/// </summary>
		private ArrayList FCertIDs;
		/// <summary>
		/// Countersigner IDs and their merged attributes, appended in the same order by
		/// VerifySingle so equal indices belong together.
		/// </summary>
		private ArrayList FCSCertIDs;
		private ArrayList FCSAttributes;
		private ArrayList FTimestamps;
		/// <summary>
		/// One code per countersignature of the signer that VerifySingle processed most recently;
		/// it is resized on each outer call.
		/// </summary>
		private int[] FCSVerificationResults;
		private TSBMessageSignatureType FSignatureType;
		/// <summary>
		/// Bits read by this class: 1 searches certificates carried in the message, 2 searches
		/// CertStorage, 4 enables the message-digest recheck, 8 enables timestamp checks, and 16
		/// parses input as bare SignedData with no outer ContentInfo.
		/// </summary>
		private short FVerificationOptions;
		private TSBCertIDsEvent FOnCertIDs;

		/// <summary>
		/// The library FreeAndNil takes a ref object, so the value goes through an object local,
		/// and whatever that call leaves there is cast back to T and stored in the caller's
		/// variable.
		/// </summary>
		private static void FreeAndNil<T>(ref T Obj) where T : class
		{
			object obj = Obj;
			SBUtils.__Global.FreeAndNil(ref obj);
			Obj = obj as T;
		}

		/// <summary>
		/// Each signing-time attribute that has a value replaces FSigningTime, so the last one
		/// wins. The value is unwrapped into tag and content: tag 0x17 (UTCTime) and tag 0x18
		/// (GeneralizedTime) are parsed, and any other tag keeps the previous time.
		/// </summary>
		private void ExtractValuesFromAttributes()
		{
			int i;
			{
				i = 0;
				// The bound is read once. The do-while runs only when Count is at least 1, and _to
				// is raised by one so the loop stops after index Count-1; for Count 0 nothing
				// runs. The same pattern appears throughout the class.
				int _to = FAttributes.Count - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						if (SBUtils.__Global.CompareContent(FAttributes[i], SBConstants.__Global.SB_OID_SIGNING_TIME) && (FAttributes.get_Values(i).Count > 0))
						{
							byte[] Value = FAttributes.get_Values(i)[0] as byte[];
							int Tag;
							Value = __Global.UnformatAttributeValue(Value, out Tag);
							if (Tag == 0x17)
							{
								FSigningTime = SBUtils.__Global.UTCTimeToDateTime(SBUtils.__Global.StringOfBytes(Value));
							}
							else
							{
								if (Tag == 0x18)
								{
									FSigningTime = SBUtils.__Global.GeneralizedTimeToDateTime(SBUtils.__Global.StringOfBytes(Value));
								}
							}
						}
						i++;
					}
					while(i != _to);
				}
			}
		}

		protected void SetCertStorage(TElCustomCertStorage Value)
		{
			FCertStorage = Value;
		}

		/// <summary>
		/// Checks one signer and returns 0 or an error code. Digest is used only when the signer
		/// has no authenticated attributes, and Data and DataSource are not read here. Countersign
		/// is true only on the inner recursive call, which ends right after the signature check.
		/// </summary>
		protected int VerifySingle(TElPKCS7Signer Signer, TElPKCS7SignedData Data, byte[] Digest, TElASN1DataSource DataSource, bool Countersign = false)
		{
			
			int result;
			byte[] sigValue = null;
			int saltSize = 0;
			int mgfAlgorithm = 0;
			int mgfHashAlgorithm = 0;
			int trailerField = 0;
			
			// Gives 8194 when no certificate matching the signer's issuer and serial number is
			// found (see FindSignerCertificate).
			TElX509Certificate signerCert = FindSignerCertificate(Signer);
			if (signerCert == null)
			{
				result = 8194;
				return result;
			}

			// The pair of signature code and key code picks the path. Codes 0, 2, 3 and 7–10 with
			// key code 0 are decrypted into sigValue here (8204 on failure); code 11 needs key
			// code 0 or 11; codes 4 and 5 need key code 4. Any other pair gives 8200.
			int algo = SBUtils.__Global.GetSigAlgorithmByOID(Signer.DigestEncryptionAlgorithm);
			FAlgorithm = algo;
			if (((algo == 0) || (algo == 2) || (algo == 3) || (algo == 7) || (algo == 8) || (algo == 9) || (algo == 10)) && (signerCert.PublicKeyAlgorithm == 0))
			{
				if (!DecryptRSAForSigner(signerCert, Signer, ref sigValue))
				{
					result = 8204;
					return result;
				}
			}
			else
			{
				if (!((algo == 11) && ((signerCert.PublicKeyAlgorithm == 0) || (signerCert.PublicKeyAlgorithm == 11))) && !(((algo == 4) || (algo == 5)) && (signerCert.PublicKeyAlgorithm == 4)))
				{
					result = 8200;
					return result;
				}
			}

			int hashAlgo = SBUtils.__Global.GetHashAlgorithmByOID(Signer.DigestAlgorithm);

			byte[] digestData;
			// With authenticated attributes, the signature covers their encoded form and not the
			// content. The digest is therefore taken over AuthenticatedAttributesPlain, and the
			// content itself is checked later against the message-digest attribute by
			// VerifyMessageDigests.
			if (Signer.AuthenticatedAttributes.Count > 0)
			{
				TElHashFunction hash;
				try
				{
					// A digest algorithm that TElHashFunction can't build is reported as 8212.
					hash = new TElHashFunction(hashAlgo, (TElCustomCryptoProvider)null);
				}
				catch
				{
					result = 8212;
					return result;
				}
				try
				{
					hash.Update(Signer.AuthenticatedAttributesPlain, 0, (Signer.AuthenticatedAttributesPlain != null) ? ((Array)Signer.AuthenticatedAttributesPlain).Length : 0);
					digestData = hash.Finish();
				}
				finally
				{
					FreeAndNil(ref hash);
				}
			}
			else
			{
				digestData = SBUtils.__Global.CloneBuffer(Digest);
			}

			// From here on, FAlgorithm holds the signer's digest algorithm, which the
			// HashAlgorithm property exposes.
			FAlgorithm = hashAlgo;
			if ((algo == 4) || (algo == 5))
			{
				if (VerifyDSA(signerCert, Signer, digestData))
				{
					result = 0;
				}
				else
				{
					result = 8204;
				}

			}
			else
			{
				// For these codes, the decrypted signature value must equal the computed digest
				// byte for byte; a mismatch gives 8205.
				if ((algo == 0) || (algo == 2) || (algo == 3) || (algo == 7) || (algo == 8) || (algo == 9) || (algo == 10)) 
				{
					if (SBUtils.__Global.CompareContent(digestData, sigValue))
					{
						result = 0;
					}
					else
					{
						result = 8205;
					}

				}
				else
				{
					if (algo == 11)
					{
						// ReadPSSParams writes the hash named in the parameters into FAlgorithm
						// and also fills the salt size. If the parameters can't be read,
						// FAlgorithm becomes 32767 and the result is 8200.
						FUsePSS = true;
						if (!TElRSAKeyMaterial.ReadPSSParams(Signer.DigestEncryptionAlgorithmParams, 0, (Signer.DigestEncryptionAlgorithmParams != null) ? ((Array)Signer.DigestEncryptionAlgorithmParams).Length : 0, ref FAlgorithm, ref saltSize, ref mgfAlgorithm, ref mgfHashAlgorithm, ref trailerField))
						{
							FAlgorithm = 32767;
							result = 8200;
							return result;
						}
			
			
						// digestData is passed through CalculateDigest once more with the signer's
						// digest algorithm before VerifyRSAPSS. An empty result gives 8200.
						digestData = CalculateDigest(digestData, 0, (digestData != null) ? ((Array)digestData).Length : 0, hashAlgo, null, null, false);
						if (((digestData != null) ? ((Array)digestData).Length : 0) == 0)
						{
							FAlgorithm = 32767;
							result = 8200;
							return result;
						}
			
						if (VerifyRSAPSS(signerCert, Signer, digestData, FAlgorithm, saltSize))
						{
							result = 0;
						}
						else
						{
							result = 8205;
						}

					}
					else
					{
						result = 8200;
						return result;
					}
				}
			}

			// Countersignatures are checked only when enabled, only on the outer call, and only
			// after the signature itself passed. Timestamps are checked at the end of this block,
			// so turning off VerifyCountersignatures also skips timestamp checks.
			if ((!FVerifyCountersignatures || Countersign) || (result != 0))
			{
				return result;
			}

			// First pass. Every value of every counter-signature attribute must parse as exactly
			// one SEQUENCE (tag 48) holding a signer info. A failure sets 8210, and the break, run
			// after the finally frees the tag, leaves only the loop over that attribute's values.
			ArrayList CSSigners = new ArrayList();
			int i;
			{
				i = 0;
				int _to = Signer.UnauthenticatedAttributes.Count - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						if (SBUtils.__Global.CompareContent(Signer.UnauthenticatedAttributes[i], SBConstants.__Global.SB_OID_COUNTER_SIGNATURE))
						{
							int j;
							{
								j = 0;
								int _to1 = Signer.UnauthenticatedAttributes.get_Values(i).Count - 1;
								if (j <= _to1)
								{
									_to1++;
									do
									{
										byte[] Attr = Signer.UnauthenticatedAttributes.get_Values(i)[j] as byte[];
										TElPKCS7Signer CSSigner;
										TElASN1ConstrainedTag tag = new TElASN1ConstrainedTag();
										try
										{
											if (!tag.LoadFromBuffer(Attr))
											{
												result = 8210;
												break;
											}

											if (!((tag.Count == 1) && tag.GetField(0).CheckType(48, true)))
											{
												result = 8210;
												break;
											}

											CSSigner = new TElPKCS7Signer();
											if (SBPKCS7.__Global.ProcessSignerInfo(tag.GetField(0), CSSigner) != 0)
											{
												result = 8210;
												FreeAndNil(ref CSSigner);
												break;
											}
										}
										finally
										{
											FreeAndNil(ref tag);
										}

										CSSigners.Add(CSSigner);

										// The countersigner's issuer is rebuilt one RDN entry at a
										// time (OID, value, tag and group) into a new object kept
										// in FCSCertIDs.
										TElPKCS7FakedIssuer CSIssuer = new TElPKCS7FakedIssuer();
										CSIssuer.SerialNumber = CSSigner.Issuer.SerialNumber;
										CSIssuer.Issuer.Count = CSSigner.Issuer.Issuer.Count;
										int k;
										{
											k = 0;
											int _to2 = CSIssuer.Issuer.Count - 1;
											if (k <= _to2)
											{
												_to2++;
												do
												{
													CSIssuer.Issuer.set_OIDs(k, CSSigner.Issuer.Issuer.get_OIDs(k));
													CSIssuer.Issuer[k] = CSSigner.Issuer.Issuer[k];
													CSIssuer.Issuer.set_Tags(k, CSSigner.Issuer.Issuer.get_Tags(k));
													CSIssuer.Issuer.set_Groups(k, CSSigner.Issuer.Issuer.get_Groups(k));
													k++;
												}
												while(k != _to2);
											}
										}
										FCSCertIDs.Add(CSIssuer);

										TElPKCS7Attributes Attrs = new TElPKCS7Attributes();
										CSSigner.AuthenticatedAttributes.Copy(Attrs);
										CSSigner.UnauthenticatedAttributes.Copy(Attrs);
										FCSAttributes.Add(Attrs);

										j++;
									}
									while(j != _to1);
								}
							}
						}
						i++;
					}
					while(i != _to);
				}
			}
			// Second pass, with one result slot per parsed countersigner.
			SBUtils.__Global.SetLength(ref FCSVerificationResults, CSSigners.Count);

			int ii;
			{
				ii = 0;
				int _to3 = CSSigners.Count - 1;
				if (ii <= _to3)
				{
					_to3++;
					do
					{
						int res = 0;
						TElPKCS7Signer CSSigner = CSSigners[ii] as TElPKCS7Signer;
						// A countersignature signs the primary signer's signature value. Its
						// expected digest is therefore EncryptedDigest hashed with the
						// countersigner's own digest algorithm; for example, with SHA-1 a 256-byte
						// signature value gives a 20-byte Attr.
						byte[] Attr = Signer.EncryptedDigest;
						hashAlgo = SBUtils.__Global.GetHashAlgorithmByOID(CSSigner.DigestAlgorithm);
						Attr = CalculateDigest(Attr, 0, (Attr != null) ? ((Array)Attr).Length : 0, hashAlgo, null, null, false);
						if (((Attr != null) ? ((Array)Attr).Length : 0) == 0)
						{
							res = 8200;
						}

						if (res == 0)
						{
							// This call passes Countersign = true, so it returns before the
							// countersignature block and can't resize FCSVerificationResults while
							// this loop is filling it.
							res = VerifySingle(CSSigner, null, Attr, null, true);
						}

						// The first failing countersignature turns an overall success into 8210,
						// while its own code stays in FCSVerificationResults.
						if (res != 0)
						{
							FCSVerificationResults[ii] = res;
							if (result == 0)
							{
								result = 8210;
							}

						}
						else
						{
							// When a countersigner has authenticated attributes, its signature
							// covered only those attributes, so its first message-digest attribute
							// must also equal Attr. If that attribute is missing, the result stays
							// 8205.
							if (CSSigner.AuthenticatedAttributes.Count > 0)
							{
								res = 8205;
								int j;
								{
									j = 0;
									int _to4 = CSSigner.AuthenticatedAttributes.Count - 1;
									if (j <= _to4)
									{
										_to4++;
										do
										{
											if (SBUtils.__Global.CompareContent(CSSigner.AuthenticatedAttributes[j], SBConstants.__Global.SB_OID_MESSAGE_DIGEST))
											{
												if (CSSigner.AuthenticatedAttributes.get_Values(j).Count > 0)
												{
													int Tag;
													digestData = __Global.UnformatAttributeValue(CSSigner.AuthenticatedAttributes.get_Values(j)[0] as byte[], out Tag);
												}
												else
												{
													digestData = SBUtils.__Global.EmptyBuffer;
												}

												if (SBUtils.__Global.CompareContent(digestData, Attr))
												{
													res = 0;
												}

												break;
											}
											j++;
										}
										while(j != _to4);
									}
								}
							}

							FCSVerificationResults[ii] = res;
							if ((res != 0) && (result == 0))
							{
								result = 8210;
							}
						}

						ii++;
					}
					while(ii != _to3);
				}
			}

			// Option bit 8 turns on timestamp checks, which run only when everything above passed.
			if ((result == 0) && ((8 & VerificationOptions) == 8))
			{
				result = VerifyTimestamps(Signer);
			}

			return result;
		}

		/// <summary>
		/// Recomputes the content digest for each signer that has authenticated attributes and
		/// compares it with that signer's message-digest attribute. This runs only under option bit
		/// 4, and a Count of 0 means from Offset to the end of Stream. It returns 8205 on the first
		/// mismatch, 8211 when a signer has attributes but no message-digest attribute, and 8200 on
		/// any exception. Signers without attributes are skipped, because VerifySingle already
		/// compared their signature with the content digest.
		/// </summary>
		protected int VerifyMessageDigests(TElPKCS7Message Msg, Stream Stream, long Offset, long Count)
		{
			int result = 0;
			if (!((4 & FVerificationOptions) == 4))
			{
				return result;
			}

			if (Count == 0)
			{
				Count = Stream.Length - Offset;
			}

			byte[] calcDigest = null;

			int i;
			{
				i = 0;
				int _to = Msg.SignedData.SignerCount - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						if (Msg.SignedData[i].AuthenticatedAttributes.Count == 0)
						{
					    
						}
						else
						{
							bool hasDigest = false;
							try
							{
								
								int hashAlgorithm;
								// The stream is rewound for every signer, since each hash reads
								// Count bytes forward from Offset.
								Stream.Position = Offset;
								// With InputIsDigest the stream holds the digest itself, so Count
								// bytes are read as they are instead of being hashed.
								if (FInputIsDigest)
								{
									SBUtils.__Global.SetLength(ref calcDigest, (int)Count);
									Stream.Read(calcDigest, 0, (calcDigest != null) ? ((Array)calcDigest).Length : 0);
								}
								else
								{
									hashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(Msg.SignedData[i].DigestAlgorithm, false);
									TElHashFunction hash = new TElHashFunction(hashAlgorithm, (TElCustomCryptoProvider)null);
									try
									{
										hash.Update(Stream, Count);
										calcDigest = hash.Finish();
									}
									finally
									{
										FreeAndNil(ref hash);
									}
								}

								int j;
								{
									j = 0;
									int _to1 = Msg.SignedData[i].AuthenticatedAttributes.Count - 1;
									if (j <= _to1)
									{
										_to1++;
										do
										{
											if (SBUtils.__Global.CompareContent(Msg.SignedData[i].AuthenticatedAttributes[j], SBConstants.__Global.SB_OID_MESSAGE_DIGEST))
											{
												hasDigest = true;
												byte[] dg = Msg.SignedData[i].AuthenticatedAttributes.get_Values(j)[0] as byte[];
												// The stored value is a raw DER OCTET STRING. It
												// must be exactly two bytes longer than the digest,
												// start with tag 0x04, and have a one-byte length
												// equal to the digest size. For example, a 32-byte
												// digest must match a 34-byte value that begins 0x04
												// 0x20 and is followed by the same 32 bytes.
												if ((((dg != null) ? ((Array)dg).Length : 0) == ((calcDigest != null) ? ((Array)calcDigest).Length : 0) + 2) && (dg[0] == 0x04) && (dg[1] == ((calcDigest != null) ? ((Array)calcDigest).Length : 0)) && SBUtils.__Global.CompareMem(dg, 2, calcDigest, 0, (calcDigest != null) ? ((Array)calcDigest).Length : 0))
												{
													result = 0;
												}
												else
												{
													result = 8205;
													return result;
												}
											}
											j++;
										}
										while(j != _to1);
									}
								}

								// This break ends the loop over signers, so later signers are not
								// checked.
								if (!hasDigest)
								{
									result = 8211;
									break;
								}

							}
							catch
							{
								// Any exception, including a bad hash algorithm or a stream read
								// error, is reported as 8200, and the check stops there.
								result = 8200;
								return result;
							}
						}
						i++;
					}
					while(i != _to);
				}
			}

			return result;
		}

		/// <summary>
		/// For each timestamp-token attribute of the signer, the first value is parsed as a
		/// timestamp, and its message imprint must equal the signer's EncryptedDigest hashed with
		/// the imprint's own algorithm. Every parsed token is added to FTimestamps whatever the
		/// outcome. The first non-zero code becomes the result, but later tokens are still
		/// processed.
		/// </summary>
		protected int VerifyTimestamps(TElPKCS7Signer Signer)
		{
			int result = 0;
			byte[] hash = null;
			SBUtils.__Global.SetLength(ref hash, 0);

			int i;
			{
				i = 0;
				int _to = Signer.UnauthenticatedAttributes.Count - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						if (SBUtils.__Global.CompareContent(Signer.UnauthenticatedAttributes[i], SBConstants.__Global.SB_OID_TIMESTAMP_TOKEN) && (Signer.UnauthenticatedAttributes.get_Values(i).Count > 0))
						{
							byte[] tsData = Signer.UnauthenticatedAttributes.get_Values(i)[0] as byte[];
							TElClientTSPInfo tsp = new TElClientTSPInfo();
							int res = tsp.ParseCMS(tsData);
							if (res == 0)
							{
								TElASN1ConstrainedTag tag = new TElASN1ConstrainedTag();
								try
								{
									hash = tsp.MessageImprint;

									// The imprint must be SEQUENCE { SEQUENCE algorithm
									// identifier, OCTET STRING hash }; any other shape gives 8218.
									if (tag.LoadFromBuffer(hash))
									{
										if ((tag.Count == 1) && tag.GetField(0).CheckType(48, true))
										{
											TElASN1ConstrainedTag gf = tag.GetField(0) as TElASN1ConstrainedTag;
											if (((gf.Count == 2) && gf.GetField(0).CheckType(48, true)) && gf.GetField(1).CheckType(4, false))
											{
												byte[] algID = null;
												byte[] algParams = null;
												// A non-zero code from ProcessAlgorithmIdentifier
												// stays in res and is reported as it is.
												res = SBPKCS7.__Global.ProcessAlgorithmIdentifier(gf.GetField(0), ref algID, ref algParams, false);
												if (res == 0)
												{
													TElHashFunction dig = new TElHashFunction(algID, (TElCustomCryptoProvider)null);
													try
													{
														hash = SBUtils.__Global.CloneBuffer(Signer.EncryptedDigest);
														dig.Update(hash, 0, (hash != null) ? ((Array)hash).Length : 0);
														hash = dig.Finish();
													}
													finally
													{
														FreeAndNil(ref dig);
													}
													byte[] origHash = (gf.GetField(1) as SBASN1Tree.TElASN1SimpleTag).Content;

													if ((((origHash != null) ? ((Array)origHash).Length : 0) != ((hash != null) ? ((Array)hash).Length : 0)) || !SBUtils.__Global.CompareContent(origHash, hash))
													{
														res = 8218;
													}
													else
													{
														res = 0;
													}
												}

											}
											else
											{
												res = 8218;
											}
										}
										else
										{
											res = 8218;
										}
									}
									else
									{
										res = 8218;
									}

								}
								finally
								{
									FreeAndNil(ref tag);
								}
							}

							if ((result == 0) && (res != 0))
							{
								result = res;
							}

							FTimestamps.Add(tsp);
						}
						i++;
					}
					while(i != _to);
				}
			}

			return result;
		}

		/// <summary>
		/// Returns null instead of throwing for an index that is out of range; the other
		/// countersignature getters below behave the same way.
		/// </summary>
		protected TElPKCS7Issuer GetCertIDs(int Index)
		{
			TElPKCS7Issuer result;
			if ((Index >= 0) && (Index < FCertIDs.Count))
			{
				result = FCertIDs[Index] as TElPKCS7Issuer;
			}
			else
			{
				result = null;
			}

			return result;
		}

		protected int GetCertIDCount()
		{
			return FCertIDs.Count;
		}

		protected TElPKCS7Issuer GetCountersignatureCertIDs(int Index)
		{
			TElPKCS7Issuer result;
			if ((Index >= 0) && (Index < FCSCertIDs.Count))
			{
				result = FCSCertIDs[Index] as TElPKCS7Issuer;
			}
			else
			{
				result = null;
			}

			return result;
		}

		protected int GetCountersignatureCertIDCount()
		{
			return FCSCertIDs.Count;
		}

		/// <summary>
		/// An index past the end of the array gives 8214 instead of throwing.
		/// </summary>
		protected int GetCountersignatureVerificationResults(int Index)
		{
			int result;
			if (Index < ((FCSVerificationResults != null) ? ((Array)FCSVerificationResults).Length : 0))
			{
				result = FCSVerificationResults[Index];
			}
			else
			{
				result = 8214;
			}

			return result;
		}

		protected TElPKCS7Attributes GetCountersignatureAttributes(int Index)
		{
			TElPKCS7Attributes result;
			if ((Index >= 0) && (Index < FCSAttributes.Count))
			{
				result = FCSAttributes[Index] as TElPKCS7Attributes;
			}
			else
			{
				result = null;
			}

			return result;
		}

		/// <summary>
		/// FCSVerificationResults is not touched here; Reset clears it separately.
		/// </summary>
		protected void ClearCertIDs()
		{
			FCertIDs.Clear();
			FCSCertIDs.Clear();
			FCSAttributes.Clear();
		}

		/// <summary>
		/// Extracts MAC key used for the message verification.
		/// </summary>
		/// <param name="AuthData">Authenticated-data object to verify.</param>
		/// <param name="Key">Authenticating key.</param>
		/// <returns>0 if successful, error code otherwise.</returns>
		protected int ExtractMACKey(TElPKCS7AuthenticatedData AuthData, ref byte[] Key)
		{
			bool certFound = false;
			TElX509Certificate foundCert = null;
			TElPKCS7Recipient rec = null;
			int i;
			{
				// Recipients are tried in order, and for each one the first certificate in
				// CertStorage with a matching issuer RDN and serial number is taken. The search
				// stops at a match that has a private key. A match without a private key is kept,
				// but the next recipient is still tried, and a later match replaces it.
				// CertStorage must be non-null; InternalVerify checks this first.
				i = 0;
				int _to = AuthData.RecipientCount - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						int j;
						{
							j = 0;
							int _to1 = FCertStorage.Count - 1;
							if (j <= _to1)
							{
								_to1++;
								do
								{
									if (__Global.CompareRDN(FCertStorage[j].IssuerRDN, 
										AuthData[i].Issuer.Issuer) && 
										SBUtils.__Global.CompareMem(FCertStorage[j].SerialNumber, 
										AuthData[i].Issuer.SerialNumber))
									{
										foundCert = FCertStorage[j];
										rec = AuthData[i];
										certFound = true;
										break;
									}
									j++;
								}
								while(j != _to1);
							}
						}
						if (certFound && foundCert.PrivateKeyExists)
						{
							break;
						}

						i++;
					}
					while(i != _to);
				}
			}

			// Gives 8194 when the final match has no private key or nothing matched, and 8195 when
			// DecryptKey can't recover the key.
			if (!certFound || !foundCert.PrivateKeyExists)
			{
				int result = 8194;
				return result;
			}

			if (!DecryptKey(foundCert, rec, ref Key))
			{
				int result = 8195;
				return result;
			}

			return 0;
		}

		/// <summary>
		/// Uses the ArrayList indexer, so an index out of range throws ArgumentOutOfRangeException.
		/// </summary>
		protected TElClientTSPInfo GetTimestamp(int Index)
		{
			return FTimestamps[Index] as TElClientTSPInfo;
		}

		protected int GetTimestampCount()
		{
			return FTimestamps.Count;
		}

		/// <summary>
		/// Disposes each stored timestamp that implements IDisposable before emptying the list.
		/// </summary>
		protected void ClearTimestamps()
		{
			int i;
			{
				i = 0;
				int _to = FTimestamps.Count - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						if (FTimestamps[i] is IDisposable)
						{
							(FTimestamps[i] as IDisposable).Dispose();
						}
						i++;
					}
					while(i != _to);
				}
			}
			FTimestamps.Clear();
		}

		/// <summary>
		/// Owned members are released only when Disposing is true. The lists are cleared before
		/// they are freed, and the timestamps are disposed. base.Dispose runs even if freeing
		/// throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						FreeAndNil(ref FCertificates);
						FreeAndNil(ref FAttributes);
						ClearCertIDs();
						FreeAndNil(ref FCertIDs);
						FreeAndNil(ref FCSCertIDs);
						FreeAndNil(ref FCSAttributes);
						ClearTimestamps();
						FreeAndNil(ref FTimestamps);
					}
					FDisposed = true;
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		/// <summary>
		/// Rebuilds FCertIDs from the signers of signed data or, with AuthData, from the recipients
		/// of authenticated data, as new issuer objects held by this verifier. OnCertIDs is raised
		/// afterwards; InternalVerify calls this before any certificate lookup, so a handler sees
		/// the IDs that the lookup will search for.
		/// </summary>
		protected void ExtractCertificateIDs(TElPKCS7Message Msg, bool AuthData = false)
		{
			ClearCertIDs();
			int i;
			int j;
			TElPKCS7FakedIssuer FakeIssuer;
			if (!AuthData)
			{
				{
					i = 0;
					int _to = Msg.SignedData.SignerCount - 1;
					if (i <= _to)
					{
						_to++;
						do
						{
							FakeIssuer = new TElPKCS7FakedIssuer();
							FakeIssuer.SerialNumber = Msg.SignedData[i].Issuer.SerialNumber;
							FakeIssuer.Issuer.Count = Msg.SignedData[i].Issuer.Issuer.Count;
							{
								j = 0;
								int _to1 = FakeIssuer.Issuer.Count - 1;
								if (j <= _to1)
								{
									_to1++;
									do
									{
										FakeIssuer.Issuer.set_OIDs(j, Msg.SignedData[i].Issuer.Issuer.get_OIDs(j));
										FakeIssuer.Issuer[j] = Msg.SignedData[i].Issuer.Issuer[j];
										FakeIssuer.Issuer.set_Tags(j, Msg.SignedData[i].Issuer.Issuer.get_Tags(j));
										FakeIssuer.Issuer.set_Groups(j, Msg.SignedData[i].Issuer.Issuer.get_Groups(j));
										j++;
									}
									while(j != _to1);
								}
							}
							FCertIDs.Add(FakeIssuer);
							i++;
						}
						while(i != _to);
					}
				}
			}
			else
			{
				{
					i = 0;
					int _to2 = Msg.AuthenticatedData.RecipientCount - 1;
					if (i <= _to2)
					{
						_to2++;
						do
						{
							FakeIssuer = new TElPKCS7FakedIssuer();
							FakeIssuer.SerialNumber = Msg.AuthenticatedData[i].Issuer.SerialNumber;
							FakeIssuer.Issuer.Count = Msg.AuthenticatedData[i].Issuer.Issuer.Count;
							{
								j = 0;
								int _to3 = FakeIssuer.Issuer.Count - 1;
								if (j <= _to3)
								{
									_to3++;
									do
									{
										FakeIssuer.Issuer.set_OIDs(j, Msg.AuthenticatedData[i].Issuer.Issuer.get_OIDs(j));
										FakeIssuer.Issuer[j] = 
											Msg.AuthenticatedData[i].Issuer.Issuer[j];
										FakeIssuer.Issuer.set_Tags(j, Msg.AuthenticatedData[i].Issuer.Issuer.get_Tags(j));
										FakeIssuer.Issuer.set_Groups(j, Msg.AuthenticatedData[i].Issuer.Issuer.get_Groups(j));
										j++;
									}
									while(j != _to3);
								}
							}
							FCertIDs.Add(FakeIssuer);
							i++;
						}
						while(i != _to2);
					}
				}
			}
			if (FOnCertIDs != null)
			{
				FOnCertIDs(this, FCertIDs);
			}

		}

		/// <summary>
		/// Restores per-call state at the start of each verification. FErrorInfo is cleared by the
		/// public entry points instead.
		/// </summary>
		protected void Reset()
		{
			ClearCertIDs();
			FAlgorithm = 32767;
			FMacAlgorithm = 32767;
			// FAttributes is emptied by setting its count, and certificates are removed one at a
			// time from the front.
			FAttributes.Count = 0;
			while (FCertificates.Count > 0)
			{
				FCertificates.Remove(0);
			}

			ClearTimestamps();

			SBUtils.__Global.SetLength(ref FCSVerificationResults, 0);

			FSigningTime = System.DateTime.FromOADate(0.0);
		}

		/// <summary>
		/// Hashes[i] is the content digest for signer i, so the counts must match (8207); no
		/// signers gives 8198. Each signer's attributes are copied into FAttributes before its
		/// check. The loop stops at the first failure, so later signers are left unchecked.
		/// </summary>
		protected int VerifyAllSignatures(TElPKCS7SignedData Data, ArrayList Hashes)
		{
			int result;
			if (Data.SignerCount == 0)
			{
				result = 8198;
				return result;
			}

			if (Hashes.Count != Data.SignerCount)
			{
				result = 8207;
				return result;
			}

			result = 0;
			int i;
			{
				i = 0;
				int _to = Data.SignerCount - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						Data[i].AuthenticatedAttributes.Copy(FAttributes);
						Data[i].UnauthenticatedAttributes.Copy(FAttributes);
						byte[] hash = Hashes[i] as byte[];
						result = VerifySingle(Data[i], Data, hash, null, false);
						if (result != 0)
						{
							break;
						}

						i++;
					}
					while(i != _to);
				}
			}
			return result;
		}

		/// <summary>
		/// Works like VerifyAllSignatures, but every signer gets an empty digest, which
		/// VerifySingle uses only for signers without authenticated attributes.
		/// </summary>
		protected int VerifyAllSignatures2(TElPKCS7Message Msg, TElASN1DataSource DataSource)
		{
			int result;
			if (Msg.SignedData.SignerCount == 0)
			{
				result = 8198;
				return result;
			}

			result = 0;
			int i;
			{
				i = 0;
				int _to = Msg.SignedData.SignerCount - 1;
				if (i <= _to)
				{
					_to++;
					do
					{
						Msg.SignedData[i].AuthenticatedAttributes.Copy(FAttributes);
						Msg.SignedData[i].UnauthenticatedAttributes.Copy(FAttributes);
						result = VerifySingle(Msg.SignedData[i], Msg.SignedData, SBUtils.__Global.EmptyBuffer, DataSource, false);
						if (result != 0)
						{
							break;
						}

						i++;
					}
					while(i != _to);
				}
			}
			return result;
		}

		/// <summary>
		/// Under bit 1, certificates carried in the message are searched by issuer RDN and serial
		/// number. If nothing matched and bit 2 is set, CertStorage is searched the same way.
		/// Returns null when nothing matches, when neither bit is set, or when CertStorage is null.
		/// </summary>
		protected TElX509Certificate FindSignerCertificate(TElPKCS7Signer Signer)
		{
			bool found = false;
			TElX509Certificate result = null;
			int i;
			if ((1 & FVerificationOptions) == 1)
			{
				{
					i = 0;
					int _to = FCertificates.Count - 1;
					if (i <= _to)
					{
						_to++;
						do
						{
							if (__Global.CompareRDN(FCertificates[i].IssuerRDN, Signer.Issuer.Issuer) && SBUtils.__Global.CompareMem(FCertificates[i].SerialNumber, Signer.Issuer.SerialNumber))
							{
								result = FCertificates[i];
								found = true;
								break;
							}

							i++;
						}
						while(i != _to);
					}
				}
			}

			if (!found && ((2 & FVerificationOptions) == 2))
			{
				if (FCertStorage == null)
				{
					return result;
				}

				{
					i = 0;
					int _to1 = FCertStorage.Count - 1;
					if (i <= _to1)
					{
						_to1++;
						do
						{
							if (__Global.CompareRDN(FCertStorage[i].IssuerRDN, Signer.Issuer.Issuer) && SBUtils.__Global.CompareMem(FCertStorage[i].SerialNumber, Signer.Issuer.SerialNumber))
							{
								result = FCertStorage[i];
								break;
							}

							i++;
						}
						while(i != _to1);
					}
				}
			}

			return result;
		}

		/// <summary>
		/// Source is the detached content (null for embedded content), Signature is the encoded
		/// message, and Output receives embedded content. A SourceCount of 0 means up to the end of
		/// Source when the input is a digest and for the final digest recheck.
		/// </summary>
		protected int InternalVerify(Stream Source, Stream Signature, Stream Output, long SourceCount = 0, long SigCount = 0)
		{
			byte[] gam;
			byte[] localHash = null;
			byte[] macKey = null;
			byte[] macValue = null;
			byte[] buffer = new byte[65536];
			
			SBUtils.__Global.CheckLicenseKey();
			
			int result = -1;

			if (!SBUtils.TSBLicenseTypes.op_In(SBUtils.TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
			{
				throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
			}

			if ((SBUtils.__Global.GetVersion() != 0) || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
			{
				SBUtils.__Global.ShowNagScreen();
				System.Threading.Thread.Sleep(1500);
			}

			// Reset runs first so that no results from an earlier call carry into this one.
			Reset();
			TElPKCS7Message msg = new TElPKCS7Message();
			// Option bit 16 makes the loader expect bare SignedData without an outer ContentInfo.
			if ((16 & VerificationOptions) == 16)
			{
				msg.NoOuterContentInfo = true;
				msg.ContentType = SBPKCS7.TSBPKCS7ContentType.ctSignedData;
			}

			// Any parse error is reported as 8198, and the loader's own code is not kept.
			int err = msg.LoadFromStream(Signature, (int)SigCount);
			if (err != 0)
			{
				result = 8198;
				FreeAndNil(ref msg);
				return result;
			}

			long Offset;
			if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctSignedData)
			{
				FSignatureType = TSBMessageSignatureType.mstPublicKey;
				{
					int i = 0;
					int _to = msg.SignedData.Certificates.Count - 1;
					if (i <= _to)
					{
						_to++;
						do
						{
							// Certificates carried in the message are copied here so that
							// FindSignerCertificate can search them under option bit 1.
							FCertificates.Add(msg.SignedData.Certificates[i], true);
							i++;
						}
						while(i != _to);
					}
				}
				ExtractCertificateIDs(msg);
				if (Source != null)
				{
					// The start position of the detached content is saved so that
					// VerifyMessageDigests can reread the same range later.
					Offset = Source.Position;
				}
				else
				{
					Offset = 0;
				}

				try
				{
					ArrayList AllHashes = new TElStringList();
					try
					{
						ArrayList hashFuncs = new ArrayList();
						try
						{
							{
								int i = 0;
								int _to = msg.SignedData.SignerCount - 1;
								if (i <= _to)
								{
									_to++;
									do
									{
										// One hash object is built for each signer from its digest
										// OID. A failure sets 8212, and the loop goes on with the
										// next signer.
										try
										{
											TElHashFunction dig = new TElHashFunction(msg.SignedData[i].DigestAlgorithm, (TElCustomCryptoProvider)null);
											hashFuncs.Add(dig);
										}
										catch
										{
											result = 8212;
										}
					
										i++;
									}
									while(i != _to);
								}
							}
					
							if (Source != null)
							{
								// Detached content is hashed in one pass with all signers' hash
								// objects, through a data source that starts at the saved offset.
								// FAlgorithm is taken from the first signer.
								if (!InputIsDigest)
								{
									TElASN1DataSource DataSource = new TElASN1DataSource();
									try
									{
										DataSource.Init(Source, Offset, SourceCount);
										FAlgorithm = SBUtils.__Global.GetHashAlgorithmByOID(msg.SignedData[0].DigestAlgorithm);
										CalculateDigests(null, 0, 0, hashFuncs, AllHashes, null, DataSource, true);
									}
									finally
									{
										FreeAndNil(ref DataSource);
									}
								}
								else
								{
									// With InputIsDigest the detached input is the digest itself.
									// SourceCount bytes (all remaining bytes when 0) are read, the
									// buffer is trimmed to what Read returned, and the same digest
									// is used for every signer.
									if (SourceCount == 0)
									{
										SourceCount = Source.Length - Source.Position;
									}
									SBUtils.__Global.SetLength(ref localHash, (int)SourceCount);
									SourceCount = Source.Read(localHash, 0, (localHash != null) ? ((Array)localHash).Length : 0);
									SBUtils.__Global.SetLength(ref localHash, (int)SourceCount);
					
									int i;
									{
										i = 0;
										int _to = hashFuncs.Count - 1;
										if (i <= _to)
										{
											_to++;
											do
											{
												AllHashes.Add(localHash);
												i++;
											}
											while(i != _to);
										}
									}
								}
							}
							else
							{
								// For embedded content, the digests are computed from the
								// message's own content.
								CalculateDigests(null, 0, 0, hashFuncs, AllHashes, msg.SignedData, null, true);
							}

						}
						finally
						{
							FreeAndNil(ref hashFuncs);
						}
						result = VerifyAllSignatures(msg.SignedData, AllHashes);
					}
					finally
					{
						FreeAndNil(ref AllHashes);
					}
		
				}
				catch (Exception ex)
				{
					// Any exception during hashing or verification is kept in FErrorInfo and
					// reported as 8214.
					FErrorInfo = ex.Message;
					result = 8214;
				}

				// With no Output stream, the embedded content is collected in memory so that its
				// digest can still be checked.
				if ((Source == null) && (Output == null))
				{
					Output = new MemoryStream();
				}

				// This copy runs before the result check, so Output receives the content even when
				// verification failed. Each part is copied in chunks of up to 64 KiB, with
				// readTotal as the offset within the part.
				if ((Source == null) && (Output != null))
				{
					int i;
					{
						i = 0;
						int _to = msg.SignedData.ContentPartCount - 1;
						if (i <= _to)
						{
							_to++;
							do
							{
								long read;
								long readTotal = 0;
								while (readTotal < msg.SignedData.get_ContentParts(i).Size)
								{
									read = msg.SignedData.get_ContentParts(i).Read(buffer, 0, (buffer != null) ? ((Array)buffer).Length : 0, readTotal);
									Output.Write(buffer, 0, (int)read);
									readTotal += read;
								}
								i++;
							}
							while(i != _to);
						}
					}
				}

				if (result != 0)
				{
					FreeAndNil(ref msg);
					return result;
				}

				Stream hsData;
				long hsOffset;
				long hsCount;
				// The digest recheck reads either the detached input from its saved offset or the
				// embedded content just written to Output.
				if (Source != null)
				{
					hsData = Source;
					hsOffset = Offset;
					hsCount = SourceCount;
				}
				else
				{
					// For embedded content, the digest check re-reads the data from Output, so
					// Output must be seekable and readable. If Output is empty, the digest check
					// is skipped.
					if ((Output != null) && (Output.Length > 0))
					{
						hsData = Output;
						hsOffset = 0;
						hsCount = Output.Length;
					}
					else
					{
						hsData = null;
						hsOffset = 0;
						hsCount = 0;
					}

				}

				if (hsData != null)
				{
					result = VerifyMessageDigests(msg, hsData, hsOffset, hsCount);
				}

			}
			else
			{
				// Authenticated data needs a MAC key recovered for one of its recipients, so
				// CertStorage must hold at least one certificate (8194). A message with no
				// recipients gives 8198.
				if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctAuthenticatedData)
				{
					FSignatureType = TSBMessageSignatureType.mstMAC;
					if ((FCertStorage == null) || (FCertStorage.Count == 0))
					{
						FreeAndNil(ref msg);
						result = 8194;
						return result;
					}

					ExtractCertificateIDs(msg, true);
					if (msg.AuthenticatedData.RecipientCount == 0)
					{
						result = 8198;
						FreeAndNil(ref msg);
						return result;
					}

					result = ExtractMACKey(msg.AuthenticatedData, ref macKey);
					if (result != 0)
					{
						FreeAndNil(ref msg);
						return result;
					}

					msg.AuthenticatedData.AuthenticatedAttributes.Copy(FAttributes);
					msg.AuthenticatedData.UnauthenticatedAttributes.Copy(FAttributes);
					FMacAlgorithm = SBUtils.__Global.GetAlgorithmByOID(msg.AuthenticatedData.MacAlgorithm, false);
					// With authenticated attributes, the MAC is computed over
					// AuthenticatedAttributesPlain, read after RecalculateAuthenticatedAttributes,
					// and a mismatch gives 8208. On a match, the content digest must equal the
					// unwrapped message-digest attribute: a missing or different value gives 8205,
					// and an empty digest gives 8200.
					if (msg.AuthenticatedData.AuthenticatedAttributes.Count > 0)
					{
						msg.AuthenticatedData.RecalculateAuthenticatedAttributes();
						gam = msg.AuthenticatedData.AuthenticatedAttributesPlain;
						if (!CalculateMAC(gam, 0, (gam != null) ? ((Array)gam).Length : 0, macKey, ref macValue, FMacAlgorithm, null, null, false))
						{
							FreeAndNil(ref msg);
							result = 8200;
							return result;
						}

						if (!SBUtils.__Global.CompareContent(macValue, msg.AuthenticatedData.Mac))
						{
							result = 8208;
						}
						else
						{
							try
							{
								FAlgorithm = SBUtils.__Global.GetHashAlgorithmByOID(msg.AuthenticatedData.DigestAlgorithm);
								if (Source != null)
								{
									Offset = Source.Position;
									TElASN1DataSource DataSource = new TElASN1DataSource();
									try
									{
										DataSource.Init(Source, Offset, SourceCount);
										localHash = CalculateDigest(null, 0, 0, FAlgorithm, null, DataSource, true);
									}
									finally
									{
										FreeAndNil(ref DataSource);
									}
								}
								else
								{
									localHash = CalculateDigest(null, 0, 0, FAlgorithm, msg.AuthenticatedData, null, true);
								}

							}
							catch (Exception ex)
							{
								FErrorInfo = ex.Message;
								FreeAndNil(ref msg);
								result = 8214;
								return result;
							}

							if (((localHash != null) ? ((Array)localHash).Length : 0) > 0)
							{
								result = 8205;
								int i;
								{
									i = 0;
									int _to = msg.AuthenticatedData.AuthenticatedAttributes.Count - 1;
									if (i <= _to)
									{
										_to++;
										do
										{
											if (SBUtils.__Global.CompareContent(msg.AuthenticatedData.AuthenticatedAttributes[i], SBConstants.__Global.SB_OID_MESSAGE_DIGEST))
											{
												if (msg.AuthenticatedData.AuthenticatedAttributes.get_Values(i).Count > 0)
												{
													int Tag;
													gam = __Global.UnformatAttributeValue(msg.AuthenticatedData.AuthenticatedAttributes.get_Values(i)[0] as byte[], out Tag);
													if (SBUtils.__Global.CompareContent(gam, localHash))
													{
														result = 0;
													}

												}

												break;
											}
											i++;
										}
										while(i != _to);
									}
								}
							}
							else
							{
								result = 8200;
							}
						}

					}
					else
					{
						// Without attributes, the MAC is computed directly over the content, read
						// from Source at its current position or from the embedded parts.
						bool macCalculated;
						try
						{
							if (Source != null)
							{
								Offset = Source.Position;
								TElASN1DataSource DataSource = new TElASN1DataSource();
								try
								{
									DataSource.Init(Source, Offset, SourceCount);
									macCalculated = CalculateMAC(null, 0, 0, macKey, ref macValue, FMacAlgorithm, null, DataSource, true);
								}
								finally
								{
									FreeAndNil(ref DataSource);
								}
							}
							else
							{
								macCalculated = CalculateMAC(null, 0, 0, macKey, ref macValue, FMacAlgorithm, msg.AuthenticatedData, null, true);
							}
						}
						catch (Exception ex)
						{
							FErrorInfo = ex.Message;
							FreeAndNil(ref msg);
							result = 8214;
							return result;
						}

						if (!macCalculated)
						{
							FreeAndNil(ref msg);
							result = 8200;
							return result;
						}

						if (SBUtils.__Global.CompareContent(macValue, msg.AuthenticatedData.Mac))
						{
							result = 0;
						}
						else
						{
							result = 8208;
						}

					}
					// Unlike the signed-data path, no MemoryStream is created when Output is null,
					// so the embedded content is simply not copied.
					if ((Source == null) && (Output != null))
					{
						int i;
						{
							i = 0;
							int _to = msg.AuthenticatedData.ContentPartCount - 1;
							if (i <= _to)
							{
								_to++;
								do
								{
									long read;
									long readTotal = 0;
									while (readTotal < msg.AuthenticatedData.get_ContentParts(i).Size)
									{
										read = msg.AuthenticatedData.get_ContentParts(i).Read(buffer, 0, (buffer != null) ? ((Array)buffer).Length : 0, readTotal);
										Output.Write(buffer, 0, (int)read);
										readTotal += read;
									}
									i++;
								}
								while(i != _to);
							}
						}
					}
				}
				else
				{
					// Any other content type gives 8203.
					result = 8203;
				}

			}

			// Runs on every path that reaches this line, failures included, so SigningTime
			// reflects the attributes collected so far.
			ExtractValuesFromAttributes();
			
			FreeAndNil(ref msg);
			return result;
		}

		public TElMessageVerifier(System.ComponentModel.Component AOwner)
		{
			FCertificates = new TElMemoryCertStorage(null);
			FAttributes = new TElPKCS7Attributes();
			FCertIDs = new ArrayList();
			FCSCertIDs = new ArrayList();
			FCSAttributes = new ArrayList();
			FSignatureType = TSBMessageSignatureType.mstPublicKey;
			FUsePSS = false;
			FVerifyCountersignatures = true;
			FInputIsDigest = false;
			// 0x0f sets option bits 1, 2, 4 and 8, and leaves bit 16 off.
			FVerificationOptions = 0x0f;
			FTimestamps = new ArrayList();
			FDisposed = false;
			FSigningTime = System.DateTime.FromOADate(0.0);
			FErrorInfo = "";
		}

		public TElMessageVerifier() : this(null)
		{
		}

		/// <summary>
		/// Verifies a message with embedded content and copies that content into OutBuffer. If
		/// OutSize is smaller than the input length, the method returns 8196 and sets OutSize to
		/// the input length, since the content is carried inside the input. The content is copied
		/// only when it fits in OutSize, and OutSize then becomes the copied length. The
		/// verification code is returned either way.
		/// </summary>
		public virtual int Verify(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize)
		{
			
			int result;
			FErrorInfo = "";
			if (OutSize < ((InBuffer != null) ? ((Array)InBuffer).Length : 0))
			{
				result = 8196;
				OutSize = (InBuffer != null) ? ((Array)InBuffer).Length : 0;
				return result;
			}

			
			MemoryStream @in = new MemoryStream();
			try
			{
				MemoryStream @out = new MemoryStream();
				try
				{
					
					@in.Write(InBuffer, 0, (InBuffer != null) ? ((Array)InBuffer).Length : 0);
					@in.Position = 0;
					result = InternalVerify(null, @in, @out, 0, 0);
					if (@out.Length <= OutSize)
					{
						@out.Position = 0;
						OutSize = @out.Read(OutBuffer, 0, (int)@out.Length);
					}

				}
				finally
				{
					FreeAndNil(ref @out);
				}
			}
			finally
			{
				FreeAndNil(ref @in);
			}
			return result;
		}

		public int Verify(byte[] InBuffer, int InStartIndex, int InSize, byte[] OutBuffer, int OutStartIndex, ref int OutSize)
		{
			// The output goes first into a staging buffer of OutSize bytes and is moved into
			// OutBuffer only on success.
			byte[] smallIn = SBUtils.__Global.CloneBuffer(InBuffer, InStartIndex, InSize);
			byte[] localSigOut = null;
			SBUtils.__Global.SetLength(ref localSigOut, OutSize);
			int result = Verify(smallIn, ref localSigOut, ref OutSize);
			if (result == 0)
			{
				SBUtils.__Global.Move(localSigOut, 0, OutBuffer, OutStartIndex, OutSize);
			}

			return result;
		}

		public virtual int VerifyDetached(byte[] Buffer, byte[] Signature)
		{
			
			int result;
			FErrorInfo = "";
			
			// Both inputs are copied into memory streams, and Output is null, so nothing is
			// written out.
			Stream @in = new MemoryStream();
			try
			{
				Stream sigIn = new MemoryStream();
				try
				{
					
					@in.Write(Buffer, 0, (Buffer != null) ? ((Array)Buffer).Length : 0);
					@in.Position = 0;
					sigIn.Write(Signature, 0, (Signature != null) ? ((Array)Signature).Length : 0);
					sigIn.Position = 0;
					result = InternalVerify(@in, sigIn, null);
				}
				finally
				{
					FreeAndNil(ref sigIn);
				}
			}
			finally
			{
				FreeAndNil(ref @in);
			}
			return result;
		}

		public int VerifyDetached(byte[] InBuffer, int InStartIndex, int InSize, byte[] SigBuffer, int SigStartIndex, int SigSize)
		{
			byte[] smallIn = SBUtils.__Global.CloneBuffer(InBuffer, InStartIndex, InSize);
			byte[] sigIn = SBUtils.__Global.CloneBuffer(SigBuffer, SigStartIndex, SigSize);
			return VerifyDetached(smallIn, sigIn);
		}

		/// <summary>
		/// A message counts as detached when it parses as signed or authenticated data whose data
		/// source has size 0. A parse failure or any other content type gives false.
		/// </summary>
		public static bool IsSignatureDetached(byte[] Signature)
		{
			SBUtils.__Global.CheckLicenseKey();
			
			bool result = false;
			TElPKCS7Message msg = new TElPKCS7Message();
			try
			{
				int err = msg.LoadFromBuffer(Signature);
				if (err == 0)
				{
					if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctSignedData)
					{
						result = msg.SignedData.DataSource.Size == 0;
					}
					else
					{
						if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctAuthenticatedData)
						{
							result = msg.AuthenticatedData.DataSource.Size == 0;
						}
					}
				}

			}
			finally
			{
				FreeAndNil(ref msg);
			}
			return result;
		}

		public static bool IsSignatureDetached(byte[] Signature, int StartIndex, int Size)
		{
			byte[] localSignature = SBUtils.__Global.CloneBuffer(Signature, StartIndex, Size);
			return IsSignatureDetached(localSignature);
		}

		public static bool IsSignatureDetached(Stream Signature, long Count = 0)
		{
			SBUtils.__Global.CheckLicenseKey();
			
			bool result = false;
			TElPKCS7Message msg = new TElPKCS7Message();
			try
			{
				int err = msg.LoadFromStream(Signature, (int)Count);
				if (err == 0)
				{
					if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctSignedData)
					{
						result = msg.SignedData.DataSource.Size == 0;
					}
					else
					{
						if (msg.ContentType == SBPKCS7.TSBPKCS7ContentType.ctAuthenticatedData)
						{
							result = msg.AuthenticatedData.DataSource.Size == 0;
						}
					}
				}

			}
			finally
			{
				FreeAndNil(ref msg);
			}
			return result;
		}

		public int Verify(Stream InStream, Stream OutStream, long InCount = 0)
		{
			FErrorInfo = "";
			// InCount is the length of the encoded message and is passed on as SigCount.
			return InternalVerify(null, InStream, OutStream, 0, InCount);
		}

		public int VerifyDetached(Stream InStream, Stream SigStream, long InCount = 0, long SigCount = 0)
		{
			FErrorInfo = "";
			// InCount limits the detached content and SigCount limits the encoded message.
			return InternalVerify(InStream, SigStream, null, InCount, SigCount);
		}

		public TElMemoryCertStorage Certificates
		{
			get
			{
				return FCertificates;
			}
		}

		public TElPKCS7Attributes Attributes
		{
			get
			{
				return FAttributes;
			}
		}

		/// <summary>
		/// Digest-algorithm code of the last signer processed, or 32767 after Reset or after a PSS
		/// parameter failure.
		/// </summary>
		public int HashAlgorithm
		{
			get
			{
				return FAlgorithm;
			}
		}

		public int MacAlgorithm
		{
			get
			{
				return FMacAlgorithm;
			}
		}

		/// <summary>
		/// Exposed as CertIDs to other .NET languages; it returns null for an index that is out of
		/// range.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("CertIDs")]
		public TElPKCS7Issuer this[int Index]
		{
			get
			{
				return GetCertIDs(Index);
			}
		}

		public int CertIDCount
		{
			get
			{
				return GetCertIDCount();
			}
		}

		public TElPKCS7Issuer get_CountersignatureCertIDs(int Index)
		{
			return GetCountersignatureCertIDs(Index);
		}

		public int CountersignatureCertIDCount
		{
			get
			{
				return GetCountersignatureCertIDCount();
			}
		}

		public int get_CountersignatureVerificationResults(int Index)
		{
			return GetCountersignatureVerificationResults(Index);
		}

		public TElPKCS7Attributes get_CountersignatureAttributes(int Index)
		{
			return GetCountersignatureAttributes(Index);
		}

		public TSBMessageSignatureType SignatureType
		{
			get
			{
				return FSignatureType;
			}
		}

		public bool UsePSS
		{
			get
			{
				return FUsePSS;
			}
		}

		public bool InputIsDigest
		{
			get
			{
				return FInputIsDigest;
			}
			set
			{
				FInputIsDigest = value;
			}
		}

		public TElClientTSPInfo get_Timestamps(int Index)
		{
			return GetTimestamp(Index);
		}

		public int TimestampCount
		{
			get
			{
				return GetTimestampCount();
			}
		}

		public System.DateTime SigningTime
		{
			// Holds OLE Automation date 0.0 until a signing-time attribute is read.
			get
			{
				return FSigningTime;
			}
		}

		/// <summary>
		/// The verifier does not take ownership of the assigned store.
		/// </summary>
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

		public bool VerifyCountersignatures
		{
			get
			{
				return FVerifyCountersignatures;
			}
			set
			{
				FVerifyCountersignatures = value;
			}
		}

		public short VerificationOptions
		{
			get
			{
				return FVerificationOptions;
			}
			set
			{
				FVerificationOptions = value;
			}
		}

		public event TSBCertIDsEvent OnCertIDs
		{
			add
			{
				FOnCertIDs = Delegate.Combine(FOnCertIDs, value) as TSBCertIDsEvent;
			}
			remove
			{
				FOnCertIDs = Delegate.Remove(FOnCertIDs, value) as TSBCertIDsEvent;
			}
		}
	}
}

/*
 * Translates between the library's integer algorithm identifiers and byte-array object identifiers
 * in both directions, and classifies identifiers by group, digest size and matching hash or HMAC.
 * It also packs and unpacks a DSA signature as an ASN.1 SEQUENCE of two INTEGERs. The
 * OID-to-identifier lookups test candidates in a fixed order with CompareContent and return an
 * unknown constant when nothing matches. The identifier-to-OID lookups switch on the constant and
 * return EmptyBuffer instead. GetOIDByAlgorithm falls back to GetOIDBySigAlgorithm, and
 * GetAlgorithmByOID can pass its result through NormalizeAlgorithmConstant. The DSA pair reports a
 * too-small output buffer by returning false and writing back the size it needs.
 */
using SBASN1Tree;
using SBUtils;

namespace SBUtils
{
	public partial class __Global
	{
		/// <summary>
		/// Maps a certificate signature-algorithm identifier to the OID of that signature scheme.
		/// It is also the last fallback of GetOIDByAlgorithm, so any identifier that reaches this
		/// point unmatched there ends with EmptyBuffer.
		/// </summary>
		public static byte[] GetOIDBySigAlgorithm(int Algorithm)
		{
			byte[] result;
			// Each named constant is converted to byte[] by an explicit cast. Only signature
			// identifiers are covered here: SB_CERT_ALGORITHM_ID_RSAENCRYPTION and plain
			// SB_CERT_ALGORITHM_ID_DSA have no case, so they take the default branch.
			switch (Algorithm)
			{
				case SB_CERT_ALGORITHM_ID_MD2 :
					result = (byte[])SB_CERT_OID_MD2_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_MD5 :
					result = (byte[])SB_CERT_OID_MD5_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_SHA1 :
					result = (byte[])SB_CERT_OID_SHA1_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_RSAPSS :
					result = (byte[])SB_CERT_OID_RSAPSS;
					break;
				case SB_CERT_ALGORITHM_ID_RSAOAEP :
					result = (byte[])SB_CERT_OID_RSAOAEP;
					break;
				case SB_CERT_ALGORITHM_DSA_SHA1 :
					result = (byte[])SB_CERT_OID_SHA1_DSA;
					break;
				case SB_CERT_ALGORITHM_ID_SHA224 :
					result = (byte[])SB_CERT_OID_SHA224_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_SHA256 :
					result = (byte[])SB_CERT_OID_SHA256_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_SHA384 :
					result = (byte[])SB_CERT_OID_SHA384_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_ID_SHA512 :
					result = (byte[])SB_CERT_OID_SHA512_RSAENCRYPTION;
					break;
				case SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160 :
					// The RIPEMD-160 signature OID comes from SBConstants rather than from the
					// SB_CERT_OID_ family that the other cases use.
					result = (byte[])SBConstants.__Global.SB_OID_RSASIGNATURE_RIPEMD160;
					break;
				// An unknown identifier is not an error. Callers must recognize EmptyBuffer as the
				// "no OID" result.
				default:
					result = EmptyBuffer;
					break;
			}
			return result;
		}

		/// <summary>
		/// Resolves a digest OID to its SB_ALGORITHM_DGST_ constant. Each candidate's Data bytes
		/// are compared with OID in turn, and the first equal one decides the result. Only digests
		/// are recognized: a signature or MAC OID gives SB_ALGORITHM_UNKNOWN here even when
		/// GetAlgorithmByOID would recognize it.
		/// </summary>
		public static int GetHashAlgorithmByOID(byte[] OID)
		{
			int result;
			// SHA-1 is tested first. The order only affects speed, because each branch compares
			// against a different constant.
			if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1.Data))
			{
				result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA1;
			}
			else
			{
				if (CompareContent(OID, SBConstants.__Global.SB_OID_MD2.Data))
				{
					result = SBConstants.__Global.SB_ALGORITHM_DGST_MD2;
				}
				else
				{
					if (CompareContent(OID, SBConstants.__Global.SB_OID_MD4.Data))
					{
						result = SBConstants.__Global.SB_ALGORITHM_DGST_MD4;
					}
					else
					{
						if (CompareContent(OID, SBConstants.__Global.SB_OID_MD5.Data))
						{
							result = SBConstants.__Global.SB_ALGORITHM_DGST_MD5;
						}
						else
						{
							if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA224.Data))
							{
								result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA224;
							}
							else
							{
								if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA256.Data))
								{
									result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA256;
								}
								else
								{
									if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA384.Data))
									{
										result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA384;
									}
									else
									{
										if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA512.Data))
										{
											result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA512;
										}
										else
										{
											if (CompareContent(OID, SBConstants.__Global.SB_OID_RIPEMD160.Data))
											{
												result = SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160;
											}
											else
											{
												// No match returns the generic unknown constant
												// rather than throwing, so callers must test for
												// SB_ALGORITHM_UNKNOWN.
												result = SBConstants.__Global.SB_ALGORITHM_UNKNOWN;
											}
										}
									}
								}
							}
						}
					}
				}
			}
			return result;
		}

		/// <summary>
		/// Inverse of GetHashAlgorithmByOID for the same nine digests. GetOIDByAlgorithm repeats
		/// these cases, so a digest added here needs a case there as well.
		/// </summary>
		public static byte[] GetOIDByHashAlgorithm(int Algorithm)
		{
			byte[] result;
			// For example, SB_ALGORITHM_DGST_SHA256 yields the SB_OID_SHA256 bytes, and passing
			// those bytes to GetHashAlgorithmByOID gives SB_ALGORITHM_DGST_SHA256 back.
			switch (Algorithm)
			{
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA1 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA1;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD2 :
					result = (byte[])SBConstants.__Global.SB_OID_MD2;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD4 :
					result = (byte[])SBConstants.__Global.SB_OID_MD4;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD5 :
					result = (byte[])SBConstants.__Global.SB_OID_MD5;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA224 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA224;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA256 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA256;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA384 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA384;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA512 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA512;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160 :
					result = (byte[])SBConstants.__Global.SB_OID_RIPEMD160;
					break;
				// MD2/MD4 and the other listed digests are covered, but an SSL3 or CRC32 digest
				// constant lands here and gets EmptyBuffer.
				default:
					result = EmptyBuffer;
					break;
			}
			return result;
		}

		/// <summary>
		/// Resolves one OID into a single identifier space that mixes certificate-level constants
		/// (RSA, DSA, DH, signatures, MGF1) with SBConstants constants for ciphers, digests and
		/// MACs. The candidates form one long first-match chain. When UseCryptoProvConstants is
		/// true, the matched value is then folded by NormalizeAlgorithmConstant.
		/// </summary>
		public static int GetAlgorithmByOID(byte[] OID, bool UseCryptoProvConstants = false)
		{
			int result;
			// The plain RSA key OID yields the certificate-level RSAENCRYPTION identifier, not
			// SB_ALGORITHM_PKI_RSA. The PKI form is produced only by the normalization step below.
			if (CompareContent(OID, SB_CERT_OID_RSAENCRYPTION.Data))
			{
				result = SB_CERT_ALGORITHM_ID_RSAENCRYPTION;
			}
			else
			{
				if (CompareContent(OID, SB_CERT_OID_MD5_RSAENCRYPTION.Data))
				{
					result = SB_CERT_ALGORITHM_ID_MD5;
				}
				else
				{
					if (CompareContent(OID, SB_CERT_OID_SHA1_RSAENCRYPTION.Data))
					{
						result = SB_CERT_ALGORITHM_ID_SHA1;
					}
					else
					{
						// A second SHA-1-with-RSA OID maps to the same identifier. Because of
						// this, GetOIDByAlgorithm on the result returns
						// SB_CERT_OID_SHA1_RSAENCRYPTION, not the OID that was parsed.
						if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1_RSAENCRYPTION2.Data))
						{
							result = SB_CERT_ALGORITHM_ID_SHA1;
						}
						else
						{
							if (CompareContent(OID, SB_CERT_OID_SHA224_RSAENCRYPTION.Data))
							{
								result = SB_CERT_ALGORITHM_ID_SHA224;
							}
							else
							{
								if (CompareContent(OID, SB_CERT_OID_SHA256_RSAENCRYPTION.Data))
								{
									result = SB_CERT_ALGORITHM_ID_SHA256;
								}
								else
								{
									if (CompareContent(OID, SB_CERT_OID_SHA384_RSAENCRYPTION.Data))
									{
										result = SB_CERT_ALGORITHM_ID_SHA384;
									}
									else
									{
										if (CompareContent(OID, SB_CERT_OID_SHA512_RSAENCRYPTION.Data))
										{
											result = SB_CERT_ALGORITHM_ID_SHA512;
										}
										else
										{
											if (CompareContent(OID, SBConstants.__Global.SB_OID_RSASIGNATURE_RIPEMD160.Data))
											{
												result = SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160;
											}
											else
											{
												if (CompareContent(OID, SB_CERT_OID_DSA.Data))
												{
													result = SB_CERT_ALGORITHM_ID_DSA;
												}
												else
												{
													if (CompareContent(OID, SB_CERT_OID_DSA_SHA1.Data))
													{
														result = SB_CERT_ALGORITHM_DSA_SHA1;
													}
													else
													{
														if (CompareContent(OID, SB_CERT_OID_RSAPSS.Data))
														{
															result = SB_CERT_ALGORITHM_ID_RSAPSS;
														}
														else
														{
															if (CompareContent(OID, SB_CERT_OID_DH.Data))
															{
																result = SB_CERT_ALGORITHM_ID_DH;
															}
															else
															{
																// MGF1 is returned as the certificate constant
																// SB_CERT_MGF1, which GetOIDByAlgorithm also accepts
																// in its default branch.
																if (CompareContent(OID, SBConstants.__Global.SB_OID_MGF1.Data))
																{
																	result = SB_CERT_MGF1;
																}
																else
																{
																	// From here on, the cipher OIDs map to
																	// SB_ALGORITHM_CNT_ constants. These constants share
																	// the group layout tested by
																	// IsSymmetricKeyAlgorithm.
																	if (CompareContent(OID, SBConstants.__Global.SB_OID_RC4.Data))
																	{
																		result = SBConstants.__Global.SB_ALGORITHM_CNT_RC4;
																	}
																	else
																	{
																		if (CompareContent(OID, SBConstants.__Global.SB_OID_DES_EDE3_CBC.Data))
																		{
																			result = SBConstants.__Global.SB_ALGORITHM_CNT_3DES;
																		}
																		else
																		{
																			if (CompareContent(OID, SBConstants.__Global.SB_OID_RC2_CBC.Data))
																			{
																				result = SBConstants.__Global.SB_ALGORITHM_CNT_RC2;
																			}
																			else
																			{
																				if (CompareContent(OID, SBConstants.__Global.SB_OID_DES_CBC.Data))
																				{
																					result = SBConstants.__Global.SB_ALGORITHM_CNT_DES;
																				}
																				else
																				{
																					if (CompareContent(OID, SBConstants.__Global.SB_OID_AES128_CBC.Data))
																					{
																						result = SBConstants.__Global.SB_ALGORITHM_CNT_AES128;
																					}
																					else
																					{
																						if (CompareContent(OID, SBConstants.__Global.SB_OID_AES192_CBC.Data))
																						{
																							result = SBConstants.__Global.SB_ALGORITHM_CNT_AES192;
																						}
																						else
																						{
																							if (CompareContent(OID, SBConstants.__Global.SB_OID_AES256_CBC.Data))
																							{
																								result = SBConstants.__Global.SB_ALGORITHM_CNT_AES256;
																							}
																							else
																							{
																								if (CompareContent(OID, SBConstants.__Global.SB_OID_SERPENT128_CBC.Data))
																								{
																									result = SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT128;
																								}
																								else
																								{
																									if (CompareContent(OID, SBConstants.__Global.SB_OID_SERPENT192_CBC.Data))
																									{
																										result = SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT192;
																									}
																									else
																									{
																										if (CompareContent(OID, SBConstants.__Global.SB_OID_SERPENT256_CBC.Data))
																										{
																											result = SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT256;
																										}
																										else
																										{
																											if (CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA128_CBC.Data))
																											{
																												result = SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA128;
																											}
																											else
																											{
																												if (CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA192_CBC.Data))
																												{
																													result = SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA192;
																												}
																												else
																												{
																													if (CompareContent(OID, SBConstants.__Global.SB_OID_CAMELLIA256_CBC.Data))
																													{
																														result = SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA256;
																													}
																													else
																													{
																														if (CompareContent(OID, SBConstants.__Global.SB_OID_CAST5_CBC.Data))
																														{
																															result = SBConstants.__Global.SB_ALGORITHM_CNT_CAST5;
																														}
																														else
																														{
																															if (CompareContent(OID, SBConstants.__Global.SB_OID_BLOWFISH_CBC.Data))
																															{
																																result = SBConstants.__Global.SB_ALGORITHM_CNT_BLOWFISH;
																															}
																															else
																															{
																																if (CompareContent(OID, SBConstants.__Global.SB_OID_RABBIT.Data))
																																{
																																	result = SBConstants.__Global.SB_ALGORITHM_CNT_RABBIT;
																																}
																																else
																																{
																																	if (CompareContent(OID, SBConstants.__Global.SB_OID_SEED.Data))
																																	{
																																		result = SBConstants.__Global.SB_ALGORITHM_CNT_SEED;
																																	}
																																	else
																																	{
																																		// The digest checks repeat those in
																																		// GetHashAlgorithmByOID in the same order, so each
																																		// digest OID gives the same constant from both
																																		// methods.
																																		if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA1.Data))
																																		{
																																			result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA1;
																																		}
																																		else
																																		{
																																			if (CompareContent(OID, SBConstants.__Global.SB_OID_MD2.Data))
																																			{
																																				result = SBConstants.__Global.SB_ALGORITHM_DGST_MD2;
																																			}
																																			else
																																			{
																																				if (CompareContent(OID, SBConstants.__Global.SB_OID_MD4.Data))
																																				{
																																					result = SBConstants.__Global.SB_ALGORITHM_DGST_MD4;
																																				}
																																				else
																																				{
																																					if (CompareContent(OID, SBConstants.__Global.SB_OID_MD5.Data))
																																					{
																																						result = SBConstants.__Global.SB_ALGORITHM_DGST_MD5;
																																					}
																																					else
																																					{
																																						if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA224.Data))
																																						{
																																							result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA224;
																																						}
																																						else
																																						{
																																							if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA256.Data))
																																							{
																																								result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA256;
																																							}
																																							else
																																							{
																																								if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA384.Data))
																																								{
																																									result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA384;
																																								}
																																								else
																																								{
																																									if (CompareContent(OID, SBConstants.__Global.SB_OID_SHA512.Data))
																																									{
																																										result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA512;
																																									}
																																									else
																																									{
																																										if (CompareContent(OID, SBConstants.__Global.SB_OID_RIPEMD160.Data))
																																										{
																																											result = SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160;
																																										}
																																										else
																																										{
																																											if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA1.Data))
																																											{
																																												result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA1;
																																											}
																																											else
																																											{
																																												// Two HMAC-SHA1 OIDs collapse into
																																												// SB_ALGORITHM_MAC_HMAC_SHA1. GetOIDByAlgorithm maps
																																												// that constant back only to SB_OID_HMACSHA1, so the
																																												// PKCS form is not preserved on a round trip.
																																												if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA1_PKCS.Data))
																																												{
																																													result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA1;
																																												}
																																												else
																																												{
																																													if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA224.Data))
																																													{
																																														result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA224;
																																													}
																																													else
																																													{
																																														if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA256.Data))
																																														{
																																															result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA256;
																																														}
																																														else
																																														{
																																															if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA384.Data))
																																															{
																																																result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA384;
																																															}
																																															else
																																															{
																																																if (CompareContent(OID, SBConstants.__Global.SB_OID_HMACSHA512.Data))
																																																{
																																																	result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA512;
																																																}
																																																else
																																																{
																																																	// The SSL3 OID yields SB_ALGORITHM_DGST_SSL3.
																																																	// GetDigestSizeBits has no size for this constant
																																																	// and returns -1 for it.
																																																	if (CompareContent(OID, SBConstants.__Global.SB_OID_SSL3.Data))
																																																	{
																																																		result = SBConstants.__Global.SB_ALGORITHM_DGST_SSL3;
																																																	}
																																																	else
																																																	{
																																																		// This is the SBConstants unknown value, not
																																																		// SB_CERT_ALGORITHM_UNKNOWN. The normalization step
																																																		// only rewrites the latter, so an unmatched OID
																																																		// stays SB_ALGORITHM_UNKNOWN either way.
																																																		result = SBConstants.__Global.SB_ALGORITHM_UNKNOWN;
																																																	}
																																																}
																																															}
																																														}
																																													}
																																												}
																																											}
																																										}
																																									}
																																								}
																																							}
																																						}
																																					}
																																				}
																																			}
																																		}
																																	}
																																}
																															}
																														}
																													}
																												}
																											}
																										}
																									}
																								}
																							}
																						}
																					}
																				}
																			}
																		}
																	}
																}
															}
														}
													}
												}
											}
										}
									}
								}
							}
						}
					}
				}
			}
			// Normalization runs after the lookup, so the flag never changes which OID matched,
			// only how the result is expressed. For example, a SHA-256-with-RSA OID gives
			// SB_CERT_ALGORITHM_ID_SHA256 without the flag and SB_ALGORITHM_PKI_RSA with it.
			if (UseCryptoProvConstants)
			{
				result = NormalizeAlgorithmConstant(result);
			}
			return result;
		}

		/// <summary>
		/// Maps any identifier from the space used by GetAlgorithmByOID back to an OID. Ciphers,
		/// digests and MACs are handled by case labels, public-key and other certificate-level
		/// identifiers by an ordered if-chain, and the rest by GetOIDBySigAlgorithm. An identifier
		/// that none of these recognize yields EmptyBuffer.
		/// </summary>
		public static byte[] GetOIDByAlgorithm(int Algorithm)
		{
			byte[] result;
			// For ciphers the OID chosen is the CBC form where the constant names one. RC4 has no
			// mode suffix.
			switch (Algorithm)
			{
				case SBConstants.__Global.SB_ALGORITHM_CNT_RC4 :
					result = (byte[])SBConstants.__Global.SB_OID_RC4;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_RC2 :
					result = (byte[])SBConstants.__Global.SB_OID_RC2_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_3DES :
					result = (byte[])SBConstants.__Global.SB_OID_DES_EDE3_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_DES :
					result = (byte[])SBConstants.__Global.SB_OID_DES_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_AES128 :
					result = (byte[])SBConstants.__Global.SB_OID_AES128_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_AES192 :
					result = (byte[])SBConstants.__Global.SB_OID_AES192_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_AES256 :
					result = (byte[])SBConstants.__Global.SB_OID_AES256_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA128 :
					result = (byte[])SBConstants.__Global.SB_OID_CAMELLIA128_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA192 :
					result = (byte[])SBConstants.__Global.SB_OID_CAMELLIA192_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_CAMELLIA256 :
					result = (byte[])SBConstants.__Global.SB_OID_CAMELLIA256_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT128 :
					result = (byte[])SBConstants.__Global.SB_OID_SERPENT128_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT192 :
					result = (byte[])SBConstants.__Global.SB_OID_SERPENT192_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_CNT_SERPENT256 :
					result = (byte[])SBConstants.__Global.SB_OID_SERPENT256_CBC;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA1 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA1;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD2 :
					result = (byte[])SBConstants.__Global.SB_OID_MD2;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD4 :
					result = (byte[])SBConstants.__Global.SB_OID_MD4;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD5 :
					result = (byte[])SBConstants.__Global.SB_OID_MD5;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA224 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA224;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA256 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA256;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA384 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA384;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA512 :
					result = (byte[])SBConstants.__Global.SB_OID_SHA512;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160 :
					result = (byte[])SBConstants.__Global.SB_OID_RIPEMD160;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SSL3 :
					result = (byte[])SBConstants.__Global.SB_OID_SSL3;
					break;
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA1 :
					result = (byte[])SBConstants.__Global.SB_OID_HMACSHA1;
					break;
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA224 :
					result = (byte[])SBConstants.__Global.SB_OID_HMACSHA224;
					break;
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA256 :
					result = (byte[])SBConstants.__Global.SB_OID_HMACSHA256;
					break;
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA384 :
					result = (byte[])SBConstants.__Global.SB_OID_HMACSHA384;
					break;
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA512 :
					result = (byte[])SBConstants.__Global.SB_OID_HMACSHA512;
					break;
				// The default branch tests the remaining identifiers in order, and the first equal
				// one wins. RSA, DSA and DH each accept both their certificate-level constant and
				// their SB_ALGORITHM_PKI_ constant, so normalized and unnormalized results of
				// GetAlgorithmByOID both map back.
				default:
				{
					// The RSA key OID returned here comes from SBConstants, while
					// GetAlgorithmByOID compares input against SB_CERT_OID_RSAENCRYPTION.
					if (Algorithm == SB_CERT_ALGORITHM_ID_RSAENCRYPTION || Algorithm == SBConstants.__Global.SB_ALGORITHM_PKI_RSA)
					{
						result = (byte[])SBConstants.__Global.SB_OID_RSAENCRYPTION;
					}
					else
					{
						if (Algorithm == SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160)
						{
							result = (byte[])SBConstants.__Global.SB_OID_RSASIGNATURE_RIPEMD160;
						}
						else
						{
							if (Algorithm == SB_CERT_ALGORITHM_ID_DSA || Algorithm == SBConstants.__Global.SB_ALGORITHM_PKI_DSA)
							{
								result = (byte[])SBConstants.__Global.SB_OID_DSA;
							}
							else
							{
								if (Algorithm == SB_CERT_ALGORITHM_ID_DH || Algorithm == SBConstants.__Global.SB_ALGORITHM_PKI_DH)
								{
									result = (byte[])SBConstants.__Global.SB_OID_DH;
								}
								else
								{
									if (Algorithm == SB_CERT_MGF1)
									{
										result = (byte[])SBConstants.__Global.SB_OID_MGF1;
									}
									else
									{
										if (Algorithm == SBConstants.__Global.SB_ALGORITHM_CNT_BLOWFISH)
										{
											result = (byte[])SBConstants.__Global.SB_OID_BLOWFISH_CBC;
										}
										else
										{
											if (Algorithm == SBConstants.__Global.SB_ALGORITHM_CNT_CAST5)
											{
												result = (byte[])SBConstants.__Global.SB_OID_CAST5_CBC;
											}
											else
											{
												// Signature identifiers such as
												// SB_CERT_ALGORITHM_ID_SHA256 or
												// SB_CERT_ALGORITHM_DSA_SHA1 reach this call. So
												// does any unrecognized value, which comes back as
												// EmptyBuffer from GetOIDBySigAlgorithm's default.
												result = GetOIDBySigAlgorithm(Algorithm);
											}
										}
									}
								}
							}
						}
					}
					break;
				}
			}
			return result;
		}

		/// <summary>
		/// Gives the digest used inside a certificate signature identifier. For example,
		/// SB_CERT_ALGORITHM_DSA_SHA1 and SB_CERT_ALGORITHM_ID_SHA1 both give
		/// SB_ALGORITHM_DGST_SHA1.
		/// </summary>
		public static int GetHashAlgorithmBySigAlgorithm(int Algorithm)
		{
			int result;
			switch (Algorithm)
			{
				case SB_CERT_ALGORITHM_ID_MD2 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_MD2;
					break;
				case SB_CERT_ALGORITHM_ID_MD5 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_MD5;
					break;
				case SB_CERT_ALGORITHM_ID_SHA1 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA1;
					break;
				// DSA-with-SHA1 shares its digest with RSA-with-SHA1. Callers cannot tell the two
				// schemes apart from this result.
				case SB_CERT_ALGORITHM_DSA_SHA1 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA1;
					break;
				case SB_CERT_ALGORITHM_ID_SHA224 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA224;
					break;
				case SB_CERT_ALGORITHM_ID_SHA256 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA256;
					break;
				case SB_CERT_ALGORITHM_ID_SHA384 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA384;
					break;
				case SB_CERT_ALGORITHM_ID_SHA512 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_SHA512;
					break;
				case SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160 :
					result = SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160;
					break;
				// RSA-PSS, RSA-OAEP and the plain key identifiers have no case and return
				// SB_ALGORITHM_UNKNOWN.
				default:
					result = SBConstants.__Global.SB_ALGORITHM_UNKNOWN;
					break;
			}
			return result;
		}

		/// <summary>
		/// Pairs a digest constant with the HMAC built on it. For example, SB_ALGORITHM_DGST_SHA384
		/// gives SB_ALGORITHM_MAC_HMAC_SHA384.
		/// </summary>
		public static int GetHMACAlgorithmByHashAlgorithm(int Algorithm)
		{
			int result;
			switch (Algorithm)
			{
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA1 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA1;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA224 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA224;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA256 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA256;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA384 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA384;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA512 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA512;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD5 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_MD5;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160 :
					result = SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_RIPEMD160;
					break;
				// MD2, MD4, SSL3 and any non-digest input get SB_ALGORITHM_UNKNOWN, so callers
				// must check before using the result as a MAC.
				default:
					result = SBConstants.__Global.SB_ALGORITHM_UNKNOWN;
					break;
			}
			return result;
		}

		/// <summary>
		/// The four Is* tests share one rule: AND the identifier with SB_ALGORITHM_GROUP_MASK and
		/// compare the kept bits with one group constant. The answer therefore depends only on the
		/// group bits of the value.
		/// </summary>
		public static bool IsSymmetricKeyAlgorithm(int Algorithm)
		{
			// Any value whose masked bits equal SB_ALGORITHM_GROUP_SYMMETRIC passes, including
			// values that no lookup in this class produces.
			return ((Algorithm & SBConstants.__Global.SB_ALGORITHM_GROUP_MASK) == SBConstants.__Global.SB_ALGORITHM_GROUP_SYMMETRIC);
		}

		/// <summary>
		/// A digest constant returned by GetHashAlgorithmByOID is classified here by its group bits
		/// alone. No table of known digests is consulted.
		/// </summary>
		public static bool IsHashAlgorithm(int Algorithm)
		{
			return ((Algorithm & SBConstants.__Global.SB_ALGORITHM_GROUP_MASK) == SBConstants.__Global.SB_ALGORITHM_GROUP_DIGEST);
		}

		/// <summary>
		/// Accepts the SB_ALGORITHM_MAC_ family when its group bits match SB_ALGORITHM_GROUP_MAC.
		/// </summary>
		public static bool IsMACAlgorithm(int Algorithm)
		{
			return ((Algorithm & SBConstants.__Global.SB_ALGORITHM_GROUP_MASK) == SBConstants.__Global.SB_ALGORITHM_GROUP_MAC);
		}

		/// <summary>
		/// Whether a certificate-level constant passes depends on its own group bits. Normalizing
		/// with NormalizeAlgorithmConstant first turns RSA and DSA family values into
		/// SB_ALGORITHM_PKI_ constants.
		/// </summary>
		public static bool IsPublicKeyAlgorithm(int Algorithm)
		{
			return ((Algorithm & SBConstants.__Global.SB_ALGORITHM_GROUP_MASK) == SBConstants.__Global.SB_ALGORITHM_GROUP_PKI);
		}

		/// <summary>
		/// Folds certificate-level identifiers into generic public-key constants. The RSA key and
		/// every RSA signature variant listed in the condition become SB_ALGORITHM_PKI_RSA, and DSA
		/// and DSA-with-SHA1 become SB_ALGORITHM_PKI_DSA. All other values pass through.
		/// </summary>
		public static int NormalizeAlgorithmConstant(int Value)
		{
			int result;
			// The condition is negated: the outer else is the RSA branch.
			// SB_CERT_ALGORITHM_ID_MD2, SB_CERT_ALGORITHM_ID_RSAOAEP and SB_CERT_ALGORITHM_ID_DH
			// are not in the list, so they are returned unchanged.
			if (!(Value == SB_CERT_ALGORITHM_ID_RSAENCRYPTION || Value == SB_CERT_ALGORITHM_ID_MD5 || Value == SB_CERT_ALGORITHM_ID_SHA1 || Value == SB_CERT_ALGORITHM_ID_SHA224 || Value == SB_CERT_ALGORITHM_ID_SHA256 || Value == SB_CERT_ALGORITHM_ID_SHA384 || Value == SB_CERT_ALGORITHM_ID_SHA512 || Value == SB_CERT_ALGORITHM_ID_RSAPSS || Value == SB_CERT_ALGORITHM_RSASIGNATURE_RIPEMD160))
			{
				// Both DSA forms lose their digest here. The information is gone after
				// normalization unless the caller kept the original value.
				if (Value == SB_CERT_ALGORITHM_ID_DSA || Value == SB_CERT_ALGORITHM_DSA_SHA1)
				{
					result = SBConstants.__Global.SB_ALGORITHM_PKI_DSA;
				}
				else
				{
					// The certificate unknown constant is translated into the SBConstants unknown
					// constant, so callers only need to test one unknown value.
					if (Value == SB_CERT_ALGORITHM_UNKNOWN)
					{
						result = SBConstants.__Global.SB_ALGORITHM_UNKNOWN;
					}
					else
					{
						// Cipher, digest, MAC and other unlisted values are returned as given, so
						// normalizing twice gives the same result as once.
						result = Value;
					}
				}
			}
			else
			{
				result = SBConstants.__Global.SB_ALGORITHM_PKI_RSA;
			}
			return result;
		}

		/// <summary>
		/// Returns the output length in bits of a digest or HMAC constant. For example,
		/// SB_ALGORITHM_MAC_HMAC_SHA256 gives 256, which is 32 bytes. An unlisted constant gives
		/// -1, so the result must be checked before it is used as a length.
		/// </summary>
		public static int GetDigestSizeBits(int Algorithm)
		{
			int result;
			switch (Algorithm)
			{
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA1 :
				case SBConstants.__Global.SB_ALGORITHM_DGST_RIPEMD160 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA1 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_RIPEMD160 :
					// An HMAC has the same output size as its underlying digest, so each pair
					// shares a case.
					result = 160;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD5 :
				case SBConstants.__Global.SB_ALGORITHM_DGST_MD2 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_MD5 :
					result = 128;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA224 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA224 :
					result = 224;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA256 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA256 :
					result = 256;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA384 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA384 :
					result = 384;
					break;
				case SBConstants.__Global.SB_ALGORITHM_DGST_SHA512 :
				case SBConstants.__Global.SB_ALGORITHM_MAC_HMAC_SHA512 :
					result = 512;
					break;
				// CRC32 is the only non-cryptographic checksum listed and gives 32.
				case SBConstants.__Global.SB_ALGORITHM_DGST_CRC32 :
					result = 32;
					break;
				default:
					// MD4, SSL3, HMAC-MD2 style values and every non-digest constant end here with
					// -1.
					result = -1;
					break;
			}
			return result;
		}

		/// <summary>
		/// Parses DSA signature.
		/// </summary>
		/// <param name="Blob">DSA signature framed into ASN.1 BER value.</param>
		/// <param name="R">Output buffer for R value.</param>
		/// <param name="RSize">Size of R buffer.</param>
		/// <param name="S">Output buffer for S value.</param>
		/// <param name="SSize">Size of S buffer.</param>
		/// <returns>Returns true if succeeded, false otherwise.
		/// <seealso cref="EncodeDSASignature"/>
		/// </returns>
		public static bool DecodeDSASignature(byte[] Blob, ref byte[] R, ref int RSize, ref byte[] S, ref int SSize)
		{
			// RSize and SSize work as in/out values: on entry they hold the capacity of R and S,
			// and on exit the content lengths. A failure caused by a parse error leaves both
			// unchanged.
			bool result = false;
			// A fresh tag is used as the root container for loading. The encoded SEQUENCE is
			// expected to be its only child, not the root itself.
			TElASN1ConstrainedTag tag = new TElASN1ConstrainedTag();
			if (tag.LoadFromBuffer(Blob))
			{
				// The blob must decode to exactly one top-level element. Any other count gives
				// false.
				if (tag.IsConstrained && tag.Count == 1)
				{
					// The casts rely on the loaded tree: if the only child is not a container tag,
					// Seq is null and false is returned.
					TElASN1ConstrainedTag Seq = tag.GetField(0) as TElASN1ConstrainedTag;
					if (Seq != null && Seq.TagId == xSEQUENCE)
					{
						if (Seq.Count == 2)
						{
							// Both children must be primitive INTEGERs. The checks run before the
							// as-casts below, so those casts see simple tags.
							if (!Seq.GetField(0).IsConstrained && !Seq.GetField(1).IsConstrained && Seq.GetField(0).TagId == xDER_INTEGER && Seq.GetField(1).TagId == xDER_INTEGER)
							{
								byte[] RTmp = (Seq.GetField(0) as TElASN1SimpleTag).Content;
								byte[] STmp = (Seq.GetField(1) as TElASN1SimpleTag).Content;
								int RLen = RTmp != null ? RTmp.Length : 0;
								int SLen = STmp != null ? STmp.Length : 0;
								// If either buffer is too small, nothing is copied, both required
								// lengths are written back and false is returned, so the caller
								// can resize and call again. For example, a 21-byte R content with
								// RSize 20 sets RSize to 21.
								if (RLen > RSize || SLen > SSize)
								{
									RSize = RLen;
									SSize = SLen;
									return result;
								}
								// The INTEGER content is copied as stored, including any leading
								// zero byte that keeps a high-bit value positive. R and S must be
								// at least as long as the sizes passed in.
								Move(RTmp, 0, R, 0, RLen);
								RSize = RLen;
								Move(STmp, 0, S, 0, SLen);
								SSize = SLen;
								result = true;
							}
						}
					}
				}
			}
			return result;
		}

		/// <summary>
		/// Forms ASN.1 BER DSA signature value from R and S components.
		/// </summary>
		/// <param name="R">DSA signature value`s R component.</param>
		/// <param name="S">DSA signature value`s S component.</param>
		/// <param name="Blob">Output buffer for signature encoding result.</param>
		/// <param name="BlobSize">Size of output buffer.</param>
		/// <returns>Returns true if succeeded, false otherwise.
		/// <seealso cref="DecodeDSASignature"/>
		/// </returns>
		public static bool EncodeDSASignature(byte[] R, byte[] S, ref byte[] Blob, ref int BlobSize)
		{
			// A null component counts as length zero in the size estimate.
			int sLen = S != null ? S.Length : 0;
			int rLen = R != null ? R.Length : 0;
			// The needed size is the raw component lengths plus 16 bytes, which is all the room
			// allowed for the SEQUENCE and INTEGER headers and any added zero bytes. For example,
			// R and S of 20 bytes each need 56.
			int rsLen = rLen + sLen + 2 * 8;
			bool result;
			// A too-small BlobSize is answered with the estimate and false before any encoding, so
			// the caller can allocate that much and retry.
			if (BlobSize < rsLen)
			{
				BlobSize = rsLen;
				result = false;
				return result;
			}
			var rTmp = new byte[0];
			// The first byte of each component is read here, so R and S must each hold at least
			// one byte. A high bit in that byte gets a 0x00 prefix so the INTEGER stays positive.
			// For example, R starting with 0x9A and 20 bytes long becomes 21 bytes starting 0x00
			// 0x9A.
			if (R[0] >= 128)
			{
				rTmp = new byte[rLen + 1];
				Move(R, 0, rTmp, 1, rLen);
				rTmp[0] = 0;
			}
			else
			{
				rTmp = new byte[rLen];
				Move(R, 0, rTmp, 0, rLen);
			}
			var sTmp = new byte[0];
			// S gets the same sign padding as R. The two are padded independently, so only the
			// component that needs it grows.
			if (S[0] >= 128)
			{
				sTmp = new byte[sLen + 1];
				Move(S, 0, sTmp, 1, sLen);
				sTmp[0] = 0;
			}
			else
			{
				sTmp = new byte[sLen];
				Move(S, 0, sTmp, 0, sLen);
			}
			// Here the root tag itself is the SEQUENCE, unlike the decoder, where the root is an
			// outer container holding the SEQUENCE.
			TElASN1ConstrainedTag tag = new TElASN1ConstrainedTag();
			tag.TagId = xSEQUENCE;
			// AddField(false) appends a child and returns its index. The as-cast expects that
			// child to be a simple tag. R must be added first, because DecodeDSASignature reads
			// field 0 as R and field 1 as S.
			TElASN1SimpleTag simple = tag.GetField(tag.AddField(false)) as TElASN1SimpleTag;
			simple.TagId = xDER_INTEGER;
			simple.Content = rTmp;
			simple = tag.GetField(tag.AddField(false)) as TElASN1SimpleTag;
			simple.TagId = xDER_INTEGER;
			simple.Content = sTmp;

			// The final result and BlobSize come from SaveToBuffer, so the earlier estimate only
			// decides the early false.
			return tag.SaveToBuffer(ref Blob, ref BlobSize);
		}

		/// <summary>
		/// Compares ANSI content and OID.
		/// </summary>
		/// <remarks>
		/// This compare does not interpret content (bytes of Content), i.e. it
		/// treats them as is. It is important for some hashing algorithms using
		/// non-standard encoding.
		/// </remarks>
		/// <param name="Content">Content as buffer of bytes.</param>
		/// <param name="OID">OID as buffer of bytes.</param>
		/// <returns>True if contents are equal, false otherwise.</returns>
		public static bool CompareAnsiStr(byte[] Content, byte[] OID)
		{
			// The comparison is done by CompareMem on the two raw buffers. It does not go through
			// CompareContent, which the OID lookups in this class use.
			return CompareMem(Content, OID);
		}
	}
}

/*
 * Parses DER-encoded X.509 certificates into the component's fields and builds the DER pieces of a
 * new certificate from generation settings and key material. On reading, ReadCertificate resets
 * offsets and calls ReadCertificateFromASN, which checks the outer structure, hands the
 * to-be-signed part and the algorithm to their readers, keeps the signature bytes and then sets up
 * key material. On writing, WriteTBSCertificate assembles version, serial, signature algorithm,
 * names, validity, public key info and optional extensions. WriteSignatureValue then signs those
 * bytes with FSigningKey. FGenSignatureAlgorithm and FGenEncryptAlgorithm are integer codes that
 * every writer branches on, so they must be set before any Write call.
 */
using System;
using System.Collections;
using Hashtable = System.Collections.Hashtable;
using System.Runtime.InteropServices;
using SBStringList;
using SBUtils;
using SBX509;
using SBX509Ext;
using QUABELIO;
using SBASN1Tree;
using SBRDN;
using SBPublicKeyCrypto;
using SBCryptoProv;
using SBConstants;
using SBPKIAsync;
using SBHashFunction;
using SBRijndael;
using SBBlockCipher;
using SBSHA256;
using static SBUtils.__Global;
using static QUABELIO.__Global;
using static SBConstants.__Global;
using static SBMessages.__Global;

namespace SBX509
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto), System.ComponentModel.ToolboxItem(true)]
	public partial class TElX509Certificate : System.ComponentModel.Component
	{
		
		private bool FDisposed;
		
		protected TElTBSCertificate FtbsCertificate;
		
		protected TElEncryptionParameters FSignatureAlgorithm;
		
		protected TElRSAPSSSignParameters FPSSParams;
		
		protected TElRSAOAEPEncryptionParameters FOAEPParams;
		
		protected TElX509Certificate FParent;
		
		protected System.IntPtr FCertHandle;
		
		protected TElCustomCryptoProvider FCryptoProvider;

		/// <summary>
		/// Key that WriteSignatureValue signs with. It is kept apart from FKeyMaterial, so a
		/// certificate can be signed by a different key than the one it carries.
		/// </summary>
		protected TElPublicKeyMaterial FSigningKey;
		
		/// <summary>
		/// Signature bytes from the certificate's BIT STRING, without its leading byte.
		/// </summary>
		protected byte[] FSignatureValue;
		
		protected TName FIssuerName;
		
		protected TName FSubjectName;
		
		protected bool FNegativeSerial;
		
		protected byte FErrorCode;
		
		/// <summary>
		/// Raw certificate bytes that ReadCertificateFromASN parses; only the first FAllSize bytes
		/// are read.
		/// </summary>
		protected byte[] FPData;
		
		protected int FAllSize;
		
		protected int FCertificateSize;
		
		protected int FCertificateOffset;
		
		protected int FSignatureAlgorithmInt;
		
		protected bool FGeneratingFromRequest;
		
		/// <summary>
		/// Integer code for the subject key type written by WriteSubjectPublicKeyInfo and
		/// WriteSubjectPublicKey: 0, 11 and 12 give RSA forms, 6 gives DH, 4 gives DSA.
		/// </summary>
		protected int FGenEncryptAlgorithm;

		
		/// <summary>
		/// Integer code for the signature algorithm. WriteSignature, WriteSignatureAlgorithm and
		/// WriteSignatureValue all branch on it, so one value must drive all three.
		/// </summary>
		protected int FGenSignatureAlgorithm;
		
		protected TName FNewSubject;
		
		protected TName FNewIssuer;
		
		/// <summary>
		/// When true, code 11 (PSS) takes its parameters from FParent, or fixed defaults when there
		/// is no parent, instead of from FPSSParams.
		/// </summary>
		protected bool FCAAvailable;
		
		protected int FCACertType;
		
		protected int FCACertTypeSign;
		
		protected byte[] FCAKeyIdentifier;
		
		protected TElX509Certificate FCACert;
		
		protected byte[] FOurKeyIdentifier;
		
		protected bool FGenerate;
		
		protected TElCertificateExtensions FCertificateExtensions;
		
		protected TElRelativeDistinguishedName FIssuerRDN;
		
		protected TElRelativeDistinguishedName FSubjectRDN;
		
		protected bool FPreserveKeyMaterial;
		
		protected bool FStrictMode;
		
		protected bool FUseUTF8;
		
		protected TElPublicKeyComputationToken FGenerationToken;
		
		/// <summary>
		/// Subject key material that the public key writers read. The Generate methods free and
		/// replace it.
		/// </summary>
		protected TElPublicKeyMaterial FKeyMaterial;
		
		protected byte[] FPublicKeyBlob;
		
		protected internal TElBaseCertStorage FCertStorage;
		
		protected internal int FBelongsTo;
		
		protected internal string FStorageName;
		
		protected internal TElX509CertificateChain FChain;

		/// <summary>
		/// Issuer and subject names must match. When flag bits 1 and 2 are both set in Included,
		/// the subject and authority key identifiers must match as well. With either flag missing,
		/// the name check alone decides.
		/// </summary>
		protected bool GetCertificateSelfSigned()
		{
			bool result = CompareRDN(FIssuerRDN, FSubjectRDN);
			if (result)
			{
				if (((FCertificateExtensions.Included & 2) == 2) &&
							((FCertificateExtensions.Included & 1) == 1))
				{
					result = CompareContent(FCertificateExtensions.SubjectKeyIdentifier.KeyIdentifier,
						FCertificateExtensions.AuthorityKeyIdentifier.KeyIdentifier);
				}
			}
			return result;
		}

		protected void ReadCertificate()
		{
			// The license check runs before any state is touched. The offsets and BelongsTo are
			// then cleared, so no value from a previous load survives into the new parse.
			CheckLicenseKey();
			FCertificateOffset = 0;
			FCertificateSize = 0;
			BelongsTo = 0;
			ReadCertificateFromASN();
		}

		protected void ReadCertificateFromASN()
		{
			SBASN1Tree.TElASN1ConstrainedTag Tag;
			Tag = new SBASN1Tree.TElASN1ConstrainedTag();
			try 
			{
				// The buffer must hold exactly one top-level SEQUENCE. That SEQUENCE must hold
				// exactly three children: a SEQUENCE, another SEQUENCE and a BIT STRING. Any other
				// shape throws the same exception.
				if (!Tag.LoadFromBuffer(FPData, 0, FAllSize))
					throw new SBX509Ext.EElCertificateException("Invalid certificate data");
				if ((Tag.Count != 1) || (!Tag.GetField(0).CheckType((byte)(SB_ASN1_SEQUENCE | (byte)ASN1_CONSTRUCTED), true)))
					throw new SBX509Ext.EElCertificateException("Invalid certificate data");
				if (((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).Count != 3 || !((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(0).CheckType((byte)(SB_ASN1_SEQUENCE | 
					(byte)ASN1_CONSTRUCTED), true) || !((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(1).CheckType((byte)(SB_ASN1_SEQUENCE | (byte)ASN1_CONSTRUCTED), true) || !((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(2).CheckType(ASN1_BIT_STRING, false))
					throw new SBX509Ext.EElCertificateException("Invalid certificate data");
				// The first child is the to-be-signed body and the second is the signature
				// algorithm. They are read in this order before the key material is set up from
				// them.
				ReadTBSCertificate((SBASN1Tree.TElASN1ConstrainedTag)((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(0));
				ReadSignatureAlgorithm((SBASN1Tree.TElASN1ConstrainedTag)((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(1));
				byte[] t = ((SBASN1Tree.TElASN1SimpleTag)((SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(0)).GetField(2)).Content;
				// The first content byte of the BIT STRING is dropped; a 257-byte content gives a
				// 256-byte FSignatureValue. With empty content, FSignatureValue is left unchanged.
				if (t != null && t.Length > 0)
					FSignatureValue = CloneBuffer(t, 1, t.Length - 1);
				SetupKeyMaterial();
			}
			finally
			{
				// The parsed tree is freed even when validation throws.
				object Obj = Tag;
				FreeAndNil(ref Obj);
				Tag = Obj as SBASN1Tree.TElASN1ConstrainedTag;
			}
		}

		protected void AddFieldByOID(ref TName Name, byte[] OID, byte Tag, byte[] Content)
		{
			string s;
			// The text is decoded as big-endian UTF-16 for BMPString and as UTF-8 for UTF8String.
			// Other tags go through StringOfBytes. The OID bytes then pick which single TName
			// field receives the text; an unmatched OID leaves Name unchanged.
			s = StringOfBytes(Content);
			if (Tag == ASN1_BMPSTRING)
				s = System.Text.Encoding.BigEndianUnicode.GetString(Content);
			else
				if (Tag == ASN1_UTF8STRING)
				s = System.Text.Encoding.UTF8.GetString(Content);
			else
				s = StringOfBytes(Content);
			if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x03 }))
				Name.CommonName = s;
			else
				if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x06 }))
				Name.Country = s;
			else
				if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x07 }))
				Name.Locality = s;
			else
				if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x08 }))
				Name.StateOrProvince = s;
			else
				if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x0A }))
				Name.Organization = s;
			else
				if (CompareContent(OID, new byte[] { 0x55, 0x04, 0x0B }))
				Name.OrganizationUnit = s;
			else
				if (CompareContent(OID, SB_CERT_OID_EMAIL))
				Name.EMailAddress = s;
		}

		protected System.DateTime GetValidFrom()
		{
			TValidity T;
			T = FtbsCertificate.Validity;
			return T.NotBefore;
		}

		protected System.DateTime GetValidTo()
		{
			TValidity T;
			T = FtbsCertificate.Validity;
			return T.NotAfter;
		}

		/// <summary>
		/// Reads the validity, changes only NotBefore and assigns it back through the property, so
		/// NotAfter is kept.
		/// </summary>
		protected void SetValidFrom(System.DateTime Value)
		{
			TValidity T;
			T = FtbsCertificate.Validity;
			T.NotBefore = Value;
			FtbsCertificate.Validity = T;
		}

		/// <summary>
		/// Same read-modify-write as SetValidFrom, changing only NotAfter.
		/// </summary>
		protected void SetValidTo(System.DateTime Value)
		{
			TValidity T;
			T = FtbsCertificate.Validity;
			T.NotAfter = Value;
			FtbsCertificate.Validity = T;
		}

		protected int GetPublicKeyAlgorithm()
		{
			return FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm;
		}

		/// <summary>
		/// The argument counts 32-bit words, and the shift turns it into bits: 32 words become 32
		/// &lt;&lt; 5 = 1024 bits. Any existing key material is freed first.
		/// </summary>
		protected internal bool GenerateRSA(int Words)
		{
			if (FKeyMaterial != null)
			{
				object Obj = FKeyMaterial;
				FreeAndNil(ref Obj);
				FKeyMaterial = Obj as TElPublicKeyMaterial;
			}
			FKeyMaterial = new TElRSAKeyMaterial(FCryptoProvider);
			FKeyMaterial.Generate(Words << 5);
			return true;
		}

		/// <summary>
		/// Unlike GenerateRSA, the argument is already a bit count. The previous key material is
		/// freed before being replaced.
		/// </summary>
		protected internal bool GenerateDSA(int Bits)
		{
			if (FKeyMaterial != null)
			{
				object Obj = FKeyMaterial;
				FreeAndNil(ref Obj);
				FKeyMaterial = Obj as TElPublicKeyMaterial;
			}
			FKeyMaterial = new TElDSAKeyMaterial(FCryptoProvider);
			FKeyMaterial.Generate(Bits);
			return true;
		}

		protected internal bool GenerateDH(int Bits)
		{
			if (FKeyMaterial != null)
			{
				object Obj = FKeyMaterial;
				FreeAndNil(ref Obj);
				FKeyMaterial = Obj as TElPublicKeyMaterial;
			}
			FKeyMaterial = new TElDHKeyMaterial(FCryptoProvider);
			FKeyMaterial.Generate(Bits);
			return true;
		}

		protected internal byte[] WriteTBSCertificate()
		{
			byte[] result;
			byte[][] Values = null;
			bool Extensions;
			TElExtensionWriter EW;
			// An extensions element is added only if some extension flag is set or other
			// extensions exist. The array length of 7 or 8 follows that choice, and WriteVersion
			// applies the same test.
			Extensions = (FCertificateExtensions.Included != 0) || (FCertificateExtensions.OtherCount > 0);
			if (Extensions)
				SetLength(ref Values, 8);
			else
				SetLength(ref Values, 7);
			// The element order here is the order written into the output SEQUENCE, so it must not
			// change.
			Values[0] = WriteVersion();
			Values[1] = WriteSerialNumber();
			Values[2] = WriteSignature();
			Values[3] = WriteIssuer();
			Values[4] = WriteValidity();
			Values[5] = WriteSubject();
			Values[6] = WriteSubjectPublicKeyInfo();
			if (Extensions)
			{
				// The extension writer is freed in finally, even when writing fails.
				EW = new SBX509Ext.TElExtensionWriter(FCertificateExtensions, true);
				try 
				{
					Values[7] = EW.WriteExtensions();
				}
				finally
				{
					object Obj = EW;
					FreeAndNil(ref Obj);
					EW = Obj as SBX509Ext.TElExtensionWriter;
				}
			}
			result = QUABELIO.__Global.WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteSignatureAlgorithm()
		{
			byte[] result = null;
			ArrayList Parameters = new ArrayList();
			// Each supported code maps to one OID with NULL parameters. Code 11 carries PSS
			// parameters instead, and any unlisted code returns null.
			if (FGenSignatureAlgorithm == 2)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_MD5_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 1)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_MD2_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 3)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_SHA1_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 7)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_SHA224_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 8)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_SHA256_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 9)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_SHA384_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 10)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_SHA512_RSAENCRYPTION, Parameters);
			else
				if (FGenSignatureAlgorithm == 5)
				result = WriteAlgorithmIdentifier(SB_CERT_OID_DSA_SHA1, Parameters);
			else
				if (FGenSignatureAlgorithm == 13)
				result = WriteAlgorithmIdentifier(SB_OID_RSASIGNATURE_RIPEMD160, Parameters);
			else
				if (FGenSignatureAlgorithm == 11)
			{
				// For a CA-issued certificate, the PSS parameters come from the parent
				// certificate, or from fixed defaults when no parent is set. A self-generated one
				// uses its own FPSSParams.
				if (FCAAvailable)
				{
					if (FParent != null)
						Parameters.Add(TElRSAKeyMaterial.WritePSSParams(FParent.PSSParams.HashAlgorithm, FParent.PSSParams.SaltSize, FParent.PSSParams.MGF, FParent.PSSParams.TrailerField));
					else
						Parameters.Add(TElRSAKeyMaterial.WritePSSParams(28929, 20, 513, 1));
				}
				else
					Parameters.Add(TElRSAKeyMaterial.WritePSSParams(FPSSParams.HashAlgorithm, FPSSParams.SaltSize, FPSSParams.MGF, FPSSParams.TrailerField));
				result = WriteAlgorithmIdentifier(SB_CERT_OID_RSAPSS, Parameters);
			}
			return result;
		}

		protected internal byte[] WriteSignatureValue(byte[] TBSCertificate)
		{
			byte[] result;
			TElRSAPublicKeyCrypto RSACrypto;
			int L;
			byte[] Data = null;
			TElDSAPublicKeyCrypto DSACrypto;
			byte[] buf = null;
			object Obj;
			result = new byte[0];
			// These codes are the RSA PKCS#1 signatures. They sign with a DigestInfo prefix over
			// the whole TBS bytes rather than a precomputed hash.
			if ((FGenSignatureAlgorithm == 2) || (FGenSignatureAlgorithm == 1) ||
				(FGenSignatureAlgorithm == 3) ||
				(FGenSignatureAlgorithm == 7) ||
				(FGenSignatureAlgorithm == 8) ||
				(FGenSignatureAlgorithm == 9) ||
				(FGenSignatureAlgorithm == 10) ||
				(FGenSignatureAlgorithm == 13))
			{
				RSACrypto = new TElRSAPublicKeyCrypto(FGenSignatureAlgorithm, (TElCustomCryptoProvider)null);
				try 
				{
					RSACrypto.KeyMaterial = FSigningKey;
					RSACrypto.UseAlgorithmPrefix = true;
					RSACrypto.InputIsHash = false;
					L = 0;
					// SignDetached is called twice. The first call, with L = 0, obtains the needed
					// length; the second fills a buffer of that size. The final SetLength trims to
					// the bytes actually written.
					RSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref Data, 0, ref L);
					SetLength(ref Data, L);
					RSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref Data, 0, ref L);
					SetLength(ref Data, L);
				}
				finally
				{
					Obj = RSACrypto;
					FreeAndNil(ref Obj);
					RSACrypto = Obj as TElRSAPublicKeyCrypto;
				}
				result = WriteBitString(Data);
			}
			else
				if (FGenSignatureAlgorithm == 11)
			{
				// The PSS branch uses the same two-pass sizing with the same flags.
				RSACrypto = new TElRSAPublicKeyCrypto(FGenSignatureAlgorithm, (TElCustomCryptoProvider)null);
				try 
				{
					RSACrypto.KeyMaterial = FSigningKey;
					RSACrypto.InputIsHash = false;
					RSACrypto.UseAlgorithmPrefix = true;
					L = 0;
					RSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref buf, 0, ref L);
					SetLength(ref buf, L);
					RSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref buf, 0, ref L);
					SetLength(ref buf, L);
				}
				finally
				{
					Obj = RSACrypto;
					FreeAndNil(ref Obj);
					RSACrypto = Obj as TElRSAPublicKeyCrypto;
				}
				result = WriteBitString(buf);
			}
			else
					if (FGenSignatureAlgorithm == 12)
			{
				// Code 12 writes a NULL instead of a BIT STRING and returns at once.
				result = WriteNULL();
				return result;
			}
			else
				if (FGenSignatureAlgorithm == 5)
			{
				// The DSA branch signs the raw TBS bytes with the same two-pass sizing. It sets no
				// prefix flag.
				DSACrypto = new TElDSAPublicKeyCrypto(FGenSignatureAlgorithm, (TElCustomCryptoProvider)null);
				try 
				{
					DSACrypto.KeyMaterial = FSigningKey;
					DSACrypto.InputIsHash = false;
					L = 0;
					DSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref buf, 0, ref L);
					SetLength(ref buf, L);
					DSACrypto.SignDetached(TBSCertificate, 0, TBSCertificate != null ? TBSCertificate.Length : 0, ref buf, 0, ref L);
					SetLength(ref buf, L);
				}
				finally
				{
					Obj = DSACrypto;
					FreeAndNil(ref Obj);
					DSACrypto = Obj as TElDSAPublicKeyCrypto;
				}
				result = WriteBitString(buf);
			}
			// An unlisted code yields an empty array, not null.
			return result;
		}

		protected internal byte[] WriteVersion()
		{
			byte[] result;
			// Extensions force at least version 3, and the result is then clamped to 1..4. The
			// encoded INTEGER is the version minus one, so version 3 is written as 2 inside an
			// explicit tag.
			if (((Extensions.Included != 0) || (Extensions.OtherCount > 0)) && (FtbsCertificate.FVersion < 3))
				FtbsCertificate.FVersion = 3;
			if (FtbsCertificate.FVersion < 1)
				FtbsCertificate.FVersion = 1;
			if (FtbsCertificate.FVersion > 4)
				FtbsCertificate.FVersion = 4;
			result = WriteExplicit(WriteInteger(FtbsCertificate.FVersion - 1, ASN1_INTEGER));
			return result;
		}

		protected internal byte[] WriteSignature()
		{
			byte[] result;
			ArrayList Params;
			byte[] OID;
			Params = new ArrayList();
			// The OID comes from GetOIDBySigAlgorithm, not from the table in
			// WriteSignatureAlgorithm. PSS parameters are chosen by the same CA, parent and
			// default rule.
			OID = GetOIDBySigAlgorithm(FGenSignatureAlgorithm);
			if (FGenSignatureAlgorithm == 11)
			{
				if (FCAAvailable)
				{
					if (FParent != null)
						Params.Add(TElRSAKeyMaterial.WritePSSParams(FParent.PSSParams.HashAlgorithm, FParent.PSSParams.SaltSize, FParent.PSSParams.MGF, FParent.PSSParams.TrailerField));
					else
						Params.Add(TElRSAKeyMaterial.WritePSSParams(28929, 20, 513, 1));
				}
				else
					Params.Add(TElRSAKeyMaterial.WritePSSParams(FPSSParams.HashAlgorithm, FPSSParams.SaltSize, FPSSParams.MGF, FPSSParams.TrailerField));
			}
			result = WriteAlgorithmIdentifier(OID, Params);
			return result;
		}

		protected internal byte[] WriteValidity()
		{
			byte[] result;
			byte[][] Values = null;
			SetLength(ref Values, 2);
			// Each bound is chosen by year on its own. A year before 2050 goes as UTCTime, 2050 or
			// later as GeneralizedTime, so 2049 and 2050 produce different time types.
			if (FtbsCertificate.Validity.NotBefore.Year < 2050)
				Values[0] = WriteUTCTime(DateTimeToUTCTime(FtbsCertificate.Validity.NotBefore));
			else
				Values[0] = WriteGeneralizedTime(FtbsCertificate.Validity.NotBefore);
			if (FtbsCertificate.Validity.NotAfter.Year < 2050)
				Values[1] = WriteUTCTime(DateTimeToUTCTime(FtbsCertificate.Validity.NotAfter));
			else
				Values[1] = WriteGeneralizedTime(FtbsCertificate.Validity.NotAfter);
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteSubjectPublicKeyInfo()
		{
			byte[] result;
			byte[][] Values = null;
			byte[] OID;
			ArrayList Params;
			SetLength(ref Values, 2);
			Params = new ArrayList();
			// Each key-type code selects its OID and parameters. RSA gets NULL parameters through
			// WriteAlgorithmIdentifier, and an unknown code leaves OID null.
			if (FGenEncryptAlgorithm == 0)
				OID = SB_OID_RSAENCRYPTION;
			else
				if (FGenEncryptAlgorithm == 6)
			{
				OID = SB_OID_DH;
				Params.Add(WriteDHParams());
			}
			else
				if (FGenEncryptAlgorithm == 4)
			{
				OID = SB_OID_DSA;
				Params.Add(WriteDSAParams());
			}
			else
					if (FGenEncryptAlgorithm == 11)
			{
				OID = SB_OID_RSAPSS;
				Params.Add(TElRSAKeyMaterial.WritePSSParams(FPSSParams.HashAlgorithm, FPSSParams.SaltSize, FPSSParams.MGF, FPSSParams.TrailerField));
			}
			else
				if (FGenEncryptAlgorithm == 12)
			{
				OID = SB_OID_RSAOAEP;
				Params.Add(TElRSAKeyMaterial.WriteOAEPParams(FOAEPParams.HashAlgorithm, FOAEPParams.MGFHashAlgorithm, FOAEPParams.StrLabel));
			}
			else
				OID = null;
			Values[0] = WriteAlgorithmIdentifier(OID, Params);
			Values[1] = WriteSubjectPublicKey();
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteAlgorithmIdentifier(byte[] Algorithm, ArrayList Parameters)
		{
			byte[] result;
			ArrayList Values;
			byte[] Size;
			byte[] Identifier;
			int AlgorithmLen;
			Values = new ArrayList();
			// Slot 0 is a placeholder that is later overwritten by the hand-built OID. Only the
			// first parameter is used; with none, NULL is written.
			Values.Add(new byte[0]);
			if (Parameters.Count == 0)
				Values.Add(WriteNULL());
			else
				Values.Add(Parameters[0]);
			AlgorithmLen = GetBufferLen(Algorithm);
			Size = WriteSize((uint)AlgorithmLen);
			// The OID element is built by hand as tag byte, encoded length and raw OID bytes. A
			// 9-byte OID gives 1 + 1 + 9 = 11 bytes when the length encodes in one byte.
			Identifier = new byte[1 + Size.Length + AlgorithmLen];
			Identifier[0] = (byte)ASN1_OBJECT_IDENTIFIER;
			Array.Copy(Size, 0, Identifier, 1, Size.Length);
			if (AlgorithmLen > 0)
				Array.Copy(Algorithm, 0, Identifier, 1 + Size.Length, AlgorithmLen);
			Values[0] = Identifier;
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteAttributeTypeAndValue(byte[] AttributeType, byte[] AttributeValue)
		{
			byte[] result;
			ArrayList Values;
			Values = new ArrayList();
			Values.Add(AttributeType);
			Values.Add(AttributeValue);
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteSubjectPublicKey()
		{
			byte[] result;
			// Codes 0, 11 and 12 all store the key as plain RSA; only the algorithm identifier
			// differs. Any other code returns null.
			if ((FGenEncryptAlgorithm == 0) || (FGenEncryptAlgorithm == 11) || (FGenEncryptAlgorithm == 12))
				result = WriteRSAPublicKey();
			else
				if (FGenEncryptAlgorithm == 6)
				result = WriteDHPublicKey();
			else
				if (FGenEncryptAlgorithm == 4)
				result = WriteDSAPublicKey();
			else
				result = null;
			return result;
		}

		protected internal byte[] WriteDHParams()
		{
			byte[] result;
			byte[][] Params = null;
			byte[] P;
			byte[] G;
			// Returns an empty array when the key is not DH, so the call never fails on a
			// mismatched key.
			if (!(FKeyMaterial is TElDHKeyMaterial))
			{
				result = new byte[0];
				return result;
			}
			
			SetLength(ref Params, 3);
			P = (FKeyMaterial as TElDHKeyMaterial).P;
			G = (FKeyMaterial as TElDHKeyMaterial).G;
			Params[0] = WriteInteger(P, ASN1_INTEGER);
			Params[1] = WriteInteger(G, ASN1_INTEGER);
			// The third INTEGER is the literal 2, not a value from the key material.
			Params[2] = WriteInteger(GetByteArrayFromByte(2), ASN1_INTEGER);
			result = WriteSequence(Params);
			return result;
		}

		protected internal byte[] WriteRSAPublicKey()
		{
			byte[] result;
			byte[] Data = null;
			int L;
			if (!(FKeyMaterial is TElRSAKeyMaterial))
			{
				result = new byte[0];
				return result;
			}
			
			L = 0;
			(FKeyMaterial as TElRSAKeyMaterial).RawPublicKey = true;
			FKeyMaterial.SavePublic(ref Data, 0, ref L);
			SetLength(ref Data, L);
			FKeyMaterial.SavePublic(ref Data, 0, ref L);
			SetLength(ref Data, L);
			result = WriteBitString(Data);
			return result;
		}

		protected internal byte[] WriteDSAParams()
		{
			byte[] result;
			byte[] P;
			byte[] Q;
			byte[] G;
			byte[][] Params;
			// Returns an empty array when the key is not DSA. Otherwise it writes P, Q and G as
			// three INTEGERs in that order.
			if (!(FKeyMaterial is TElDSAKeyMaterial))
			{
				result = new byte[0];
				return result;
			}
			
			P = (FKeyMaterial as TElDSAKeyMaterial).P;
			Q = (FKeyMaterial as TElDSAKeyMaterial).Q;
			G = (FKeyMaterial as TElDSAKeyMaterial).G;
			Params = new byte[3][];
			Params[0] = WriteInteger(P, ASN1_INTEGER);
			Params[1] = WriteInteger(Q, ASN1_INTEGER);
			Params[2] = WriteInteger(G, ASN1_INTEGER);
			result = WriteSequence(Params);
			return result;
		}

		protected internal byte[] WriteDSAPublicKey()
		{
			byte[] result;
			byte[] Int;
			byte[] Y;
			if (!(FKeyMaterial is TElDSAKeyMaterial))
			{
				result = new byte[0];
				return result;
			}
			
			// The public value Y is written as an INTEGER, and that INTEGER is then wrapped in a
			// BIT STRING.
			Y = (FKeyMaterial as TElDSAKeyMaterial).Y;
			Int = WriteInteger(Y, ASN1_INTEGER);
			result = WriteBitString(Int);
			return result;
		}

		protected internal byte[] WriteDHPublicKey()
		{
			byte[] result;
			byte[] Int;
			byte[] Y;
			if (!(FKeyMaterial is TElDHKeyMaterial))
			{
				result = new byte[0];
				return result;
			}
			
			// Same layout as WriteDSAPublicKey: INTEGER Y inside a BIT STRING.
			Y = (FKeyMaterial as TElDHKeyMaterial).Y;
			Int = WriteInteger(Y, ASN1_INTEGER);
			result = WriteBitString(Int);
			return result;
		}

		protected internal byte[] WriteORAddress(byte[] Value)
		{
			byte[] result;
			byte[][] Values = null;
			SetLength(ref Values, 1);
			// The raw bytes become a string through StringOfBytes. That string is nested as one
			// attribute inside two SEQUENCE levels.
			Values[0] = WriteBuiltInStandardAttributes(StringOfBytes(Value));
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WriteBuiltInStandardAttributes(string Value)
		{
			byte[] result;
			byte[][] Values = null;
			byte[] S;
			SetLength(ref Values, 1);
			S = WritePrintableString(Value);
			// The printable string is wrapped in a primitive element with tag 97, inside a
			// one-element SEQUENCE.
			Values[0] = WritePrimitive(97, S);
			result = WriteSequence(Values);
			return result;
		}

		protected internal byte[] WritePolicyInformation(TElSinglePolicyInformation P)
		{
			byte[] result;
			ArrayList Values;
			ArrayList NoticeRef;
			ArrayList UserNoticeVal;
			ArrayList UserNoticeValues;
			ArrayList NoticeReference;
			ArrayList Ints;
			object Obj;
			int i, i_ned;
			Values = new ArrayList();
			UserNoticeValues = new ArrayList();
			NoticeRef = new ArrayList();
			Values.Add(WriteOID(P.PolicyIdentifier));
			// The CPS qualifier pair is added only when CPSURI is non-empty.
			if ((P.CPSURI != null) && (P.CPSURI.Length > 0))
			{
				NoticeRef.Add(WriteOID(((TBufferTypeConst)'Q').Data));
				NoticeRef.Add(WriteStringPrimitive(ASN1_IA5STRING, P.CPSURI));
			}
			UserNoticeValues.Add(WriteSequence(NoticeRef));
			// NoticeRef is cleared and reused to build the user notice qualifier, so its first
			// contents must already be encoded into UserNoticeValues.
			NoticeRef.Clear();
			UserNoticeVal = new SBStringList.TElStringList();
			NoticeReference = new SBStringList.TElStringList();
			Ints = new SBStringList.TElStringList();
			try 
			{
				NoticeRef.Add(WriteOID(((TBufferTypeConst)'Q').Data));
				NoticeReference.Add(WriteStringPrimitive(ASN1_IA5STRING, P.UserNotice.Organization));
				// Each notice number becomes an INTEGER, so a count of zero gives an empty
				// SEQUENCE of numbers. The organization, numbers and explicit text are then nested
				// in that order.
				for (i = 0, i_ned = P.UserNotice.NoticeNumbersCount - 1; i <= i_ned; i++)
				{
					Ints.Add(WriteInteger(P.UserNotice[i], ASN1_INTEGER));
				}
				NoticeReference.Add(WriteSequence(Ints));
				UserNoticeVal.Add(WriteSequence(NoticeReference));
				UserNoticeVal.Add(WriteVisibleString(P.UserNotice.ExplicitText));
				NoticeRef.Add(WriteSequence(UserNoticeVal));
			}
			finally
			{
				// The three temporary lists are freed in finally, so they are released even when
				// encoding throws.
				Obj = UserNoticeVal;
				FreeAndNil(ref Obj);
				UserNoticeVal = Obj as ArrayList;
				Obj = NoticeReference;
				FreeAndNil(ref Obj);
				NoticeReference = Obj as ArrayList;
				Obj = Ints;
				FreeAndNil(ref Obj);
				Ints = Obj as ArrayList;
			}
			UserNoticeValues.Add(WriteSequence(NoticeRef));
			Values.Add(WriteSequence(UserNoticeValues));
			result = WriteSequence(Values);
			return result;
		}
	}
}

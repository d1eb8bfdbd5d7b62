using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.IO;
using SBASN1Tree;
using SBPEM;
using SBPublicKeyCrypto;
using SBPKCS7;
using SBX509;
using SBRDN;
using SBConstants;
using SBCustomCrypto;
using SBUtils;
using System.Collections;
using static SBUtils.__Global;
using static SBPEM.__Global;
using static SBPKCS7.__Global;
using static SBX509.__Global;


namespace SBCRL
{
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	[ToolboxItem(true)]
	public class TElCertificateRevocationList : Component
	{
		private const int SB_ASN1_INTEGER = 2;
		private const int SB_ASN1_BITSTRING = 3;
		private const int SB_ASN1_UTCTIME = 23;
		private const int SB_ASN1_GENERALIZEDTIME = 24;
		private const int SB_ASN1_SEQUENCE = 48;

		private const int SB_CERT_Vn1 = 1;
		private const int SB_CERT_Vn2 = 2;

		private const int SB_CERT_ALGORITHM_ID_RSA = 0;
		private const int SB_CERT_ALGORITHM_ID_SHA1RSA = 3;
		private const int SB_CERT_ALGORITHM_ID_DSA = 4;
		private const int SB_CERT_ALGORITHM_ID_SHA1DSA = 5;
		private const int SB_CERT_ALGORITHM_ID_RSASSA_PSS = 11;

		private const int SB_ERROR_X509_PARSE = 8705;
		private const int SB_ERROR_X509_BAD_SIGNATURE_ALGORITHM = 8706;
		private const int SB_ERROR_X509_VALIDATION_FAILED = 8707;
		private const int SB_ERROR_X509_CERT_INVALID_SIGNATURE_VALUE = 8708;
		private const int SB_ERROR_X509_UNSUPPORTED_EXTENSION = 8709;
		private const int SB_ERROR_X509_UNSUPPORTED_ALGORITHM = 8710;
		private const int SB_ERROR_X509_WRONG_CERT = 8711;
		private const int SB_ERROR_X509_PRIVATE_KEY_DOESNT_EXISTS = 8714;
		private const int SB_ERROR_X509_UNSUPPORTED_CERTIFICATE = 8715;
		private const int SB_ERROR_X509_INTERNAL_ERROR = 8716;
		private const int SB_ERROR_CBUFFER_TOO_SMALL = 8717;
		private const int SB_ERROR_X509_VALIDATION_ERROR = 8718;
		private const int SB_ERROR_X509_UNINITIALIZED_LIST = 8719;

		private TElRelativeDistinguishedName FIssuer;
		private byte[] FSignatureAlgCertList;
		private byte[] FSignatureParamsCertList;
		private TElEncryptionParameters FEncParams;
		private DateTime FThisUpdate;
		private DateTime FNextUpdate;
		private int FVersion;
		private int FSignatureAlgorithm;
		private ArrayList FItems;
		private bool FDisposed;
		private byte[] FSignature;
		private TElCRLExtensions FExtensions;
		private byte[] FTBS;
		private byte[] FCRLBinary;
		
		private int ParseCertList(TElASN1ConstrainedTag Tag)
		{
			int Result = SB_ERROR_X509_PARSE;
			if (Tag.TagId != SB_ASN1_SEQUENCE)
				return Result;
			if (Tag.Count < 1)
				return Result;

			int n = 0;
			// The version INTEGER is optional. When it is present it must be a single byte of 1 or
			// 2, and either value is stored as version 2. When it is absent, FVersion keeps the 0
			// that LoadFromBuffer set, so extensions are then refused.
			if (Tag.GetField(n).IsConstrained == false)
			{
				if ((Tag.GetField(n).TagId != SB_ASN1_INTEGER) || (((TElASN1SimpleTag)(Tag.GetField(n))).Content == null || ((TElASN1SimpleTag)(Tag.GetField(n))).Content.Length != 1) ||
					((((TElASN1SimpleTag)(Tag.GetField(n))).Content[0] != SB_CERT_Vn2) && (((TElASN1SimpleTag)(Tag.GetField(n))).Content[0] != SB_CERT_Vn1)))
					return Result;
				FVersion = SB_CERT_Vn2;
				n++;
			}
			byte[] Algorithm = null, Parameters = null;
			Result = ProcessAlgorithmIdentifier(Tag.GetField(n), ref Algorithm, ref Parameters, false);
			if (Result != 0)
				return Result;
			// The result is reset to a parse error after the algorithm step succeeds, so each
			// early return below reports a parse failure.
			Result = SB_ERROR_X509_PARSE;
			FSignatureAlgCertList = Algorithm;
			FSignatureParamsCertList = Parameters;
			n++;

			if (n >= Tag.Count)
				return Result;
			if (Tag.GetField(n).IsConstrained == false)
				return Result;

			if (FIssuer.LoadFromTag(Tag.GetField(n) as TElASN1ConstrainedTag, false) == false)
				return Result;
			n++;

			if (n >= Tag.Count)
				return Result;
			if (Tag.GetField(n).IsConstrained == true)
				return Result;
			if (Tag.GetField(n).TagId == SB_ASN1_UTCTIME)
				FThisUpdate = UTCTimeToDateTime(StringOfBytes(((TElASN1SimpleTag)(Tag.GetField(n))).Content));
			else if (Tag.GetField(n).TagId == SB_ASN1_GENERALIZEDTIME)
				FThisUpdate = GeneralizedTimeToDateTime(StringOfBytes(((TElASN1SimpleTag)(Tag.GetField(n))).Content));
			else
				return Result;
			n++;

			// From here on the remaining fields are optional. Running out of fields is success,
			// and a missing nextUpdate is stored as DateTime.MinValue.
			Result = 0;
			if (n >= Tag.Count)
			{
				FNextUpdate = DateTime.MinValue;
				return Result;
			}
		
			if (Tag.GetField(n).IsConstrained == false)
			{
				if (Tag.GetField(n).TagId == SB_ASN1_UTCTIME)
					FNextUpdate = UTCTimeToDateTime(StringOfBytes(((TElASN1SimpleTag)(Tag.GetField(n))).Content));
				else if (Tag.GetField(n).TagId == SB_ASN1_GENERALIZEDTIME)
					FNextUpdate = GeneralizedTimeToDateTime(StringOfBytes(((TElASN1SimpleTag)(Tag.GetField(n))).Content));
				else
					return Result;
				n++;
			}

			if (n >= Tag.Count)
				return Result;
			// The revokedCertificates list is recognised only by being a constrained SEQUENCE. A
			// failure while reading it ends the parse with its result code.
			if ((Tag.GetField(n).IsConstrained == true) && (Tag.GetField(n).TagId == SB_ASN1_SEQUENCE))
			{
				Result = ParseRevokedCertificates(Tag.GetField(n) as TElASN1ConstrainedTag);
				if (Result != 0)
					return Result;
				n++;
			}

			if (n >= Tag.Count)
				return Result;

			// [0] (0xA0) wraps the CRL extensions. Any other trailing field returns the current
			// result without reading it.
			if ((Tag.GetField(n).IsConstrained == true) && (Tag.GetField(n).TagId == 0xA0))
			{
				// Extensions are only allowed in a version 2 list.
				if (FVersion != SB_CERT_Vn2)
				{
					Result = SB_ERROR_X509_UNSUPPORTED_EXTENSION;
					return Result;
				}
				FExtensions.LoadFromTag(Tag.GetField(n) as TElASN1ConstrainedTag);
			}
			else
				return Result;

			return 0;
		}





		/// <summary>
		/// Parses each revoked entry: SEQUENCE { serial INTEGER, revocation time, optional
		/// extensions }. Any malformed entry aborts the parse, but entries parsed before it stay in
		/// FItems.
		/// </summary>
		private int ParseRevokedCertificates(TElASN1ConstrainedTag Tag)
		{
			DateTime RevocationDate = DateTime.MinValue;
			int Result = SB_ERROR_X509_PARSE;
			if (Tag.TagId != SB_ASN1_SEQUENCE)
				return Result;

			for (int i = 0; i < Tag.Count; i++)
			{
				if ((Tag.GetField(i).IsConstrained == false) || (Tag.GetField(i).TagId != SB_ASN1_SEQUENCE))
					return Result;
				TElASN1ConstrainedTag Seq = (TElASN1ConstrainedTag)(Tag.GetField(i));
				if (Seq.Count < 2)
					return Result;
				if ((Seq.GetField(0).IsConstrained == true) || (Seq.GetField(0).TagId != SB_ASN1_INTEGER))
					return Result;
				byte[] SerialNumber =  (Seq.GetField(0) as TElASN1SimpleTag).Content;
				if ((Seq.GetField(1).IsConstrained == false) && (Seq.GetField(1).TagId == SB_ASN1_UTCTIME))
					RevocationDate = UTCTimeToDateTime(StringOfBytes((Seq.GetField(1) as TElASN1SimpleTag).Content));
				else if ((Seq.GetField(1).IsConstrained == false) && (Seq.GetField(1).TagId == SB_ASN1_GENERALIZEDTIME))
					RevocationDate = GeneralizedTimeToDateTime(StringOfBytes((Seq.GetField(1) as TElASN1SimpleTag).Content));
				else
					return Result;

				// Per-entry extensions require version 2, the same rule as for list-level
				// extensions.
				if (((Seq.Count == 3) && (FVersion != SB_CERT_Vn2)))
				{
					Result = SB_ERROR_X509_UNSUPPORTED_EXTENSION;
					return Result;
				}
				TElRevocationItem Item = new TElRevocationItem();
				// The result of loading the extensions is overwritten by the return of 0 below, so
				// a bad extension does not fail the parse.
				if (Seq.Count == 3)
					Result = Item.Extensions.LoadFromTag(Seq.GetField(2) as TElASN1ConstrainedTag);
				
				Item.SerialNumber = SerialNumber;
				Item.RevocationDate = RevocationDate;
				FItems.Add(Item);
			}

			return 0;
		}


		/// <summary>
		/// Builds the signed part of the list. The version is always written as the value
		/// SB_CERT_Vn1 (1) and the list is always issued by the signing certificate's subject. The
		/// same algorithm OID and PSS parameters are written here and in the outer
		/// AlgorithmIdentifier, because LoadFromBuffer demands that the two match.
		/// </summary>
		private void SaveCertList(TElASN1ConstrainedTag Tag, TElX509Certificate Certificate)
		{
			Tag.TagId = SB_ASN1_SEQUENCE;
			TElASN1SimpleTag S = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
			S.TagId = SB_ASN1_INTEGER;
			S.Content = GetByteArrayFromByte(SB_CERT_Vn1);
			TElASN1ConstrainedTag C = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
			C.TagId = SB_ASN1_SEQUENCE;

			byte [] pss;
			if (Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSASSA_PSS)
				pss = TElRSAKeyMaterial.WritePSSParams(Certificate.PSSParams.HashAlgorithm, Certificate.PSSParams.SaltSize, Certificate.PSSParams.MGF, Certificate.PSSParams.TrailerField);
			else
				pss = EmptyBuffer;
			
			SaveAlgorithmIdentifier(C, FSignatureAlgCertList, pss, 0);
			C = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
			FIssuer.SaveToTag(C);
			S = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
			// Dates before the year 2050 use UTCTime and later dates use GeneralizedTime. For
			// example, 2049-12-31 is written as UTCTime and 2050-01-01 as GeneralizedTime. The
			// same rule applies to nextUpdate and to each revocation date.
			if (FThisUpdate.Year < 2050)
			{
				S.TagId = SB_ASN1_UTCTIME;
				S.Content = (byte[])(TBufferTypeConst)DateTimeToUTCTime(FThisUpdate);
			}
			else
			{
				S.TagId = SB_ASN1_GENERALIZEDTIME;
				S.Content = (byte[])(TBufferTypeConst)DateTimeToGeneralizedTime(FThisUpdate);
			}
			// DateTime.MinValue marks "no nextUpdate", so the field is left out entirely.
			if (FNextUpdate != DateTime.MinValue)
			{
				S = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
				if (FNextUpdate.Year < 2050)
				{
					S.TagId = SB_ASN1_UTCTIME;
					S.Content = (byte[])(TBufferTypeConst)DateTimeToUTCTime(FNextUpdate);
				}
				else
				{
					S.TagId = SB_ASN1_GENERALIZEDTIME;
					S.Content = (byte[])(TBufferTypeConst)DateTimeToGeneralizedTime(FNextUpdate);
				}
			}

			// An empty list writes no revokedCertificates element at all, not an empty SEQUENCE.
			if (FItems.Count > 0)
			{
				C = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
				SaveRevokedCertificates(C);
			}

			if ((FExtensions.Included != 0) || (FExtensions.OtherCount > 0))
			{
				C = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
				C.TagId = 0xA0;
				// Extensions go inside an extra constrained element under the [0] wrapper.
				C = C.GetField(C.AddField(true)) as TElASN1ConstrainedTag;
				FExtensions.SaveToTag(C);
			}
		}


		private void SaveRevokedCertificates(TElASN1ConstrainedTag Tag)
		{
			Tag.TagId = SB_ASN1_SEQUENCE;
			for (int i = 0; i < this.FItems.Count; i++)
			{
				TElASN1ConstrainedTag C = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
				C.TagId = SB_ASN1_SEQUENCE;
				TElASN1SimpleTag S = C.GetField(C.AddField(false)) as TElASN1SimpleTag;
				S.TagId = SB_ASN1_INTEGER;
				S.Content = (FItems[i] as TElRevocationItem).SerialNumber;
				S = C.GetField(C.AddField(false)) as TElASN1SimpleTag;
				if ((FItems[i] as TElRevocationItem).RevocationDate.Year < 2050)
				{
					S.TagId = SB_ASN1_UTCTIME;
					S.Content = (byte[])(TBufferTypeConst)DateTimeToUTCTime((FItems[i] as TElRevocationItem).RevocationDate);
				}
				else
				{
					S.TagId = SB_ASN1_GENERALIZEDTIME;
					S.Content = (byte[])(TBufferTypeConst)DateTimeToGeneralizedTime((FItems[i] as TElRevocationItem).RevocationDate);
				}
				if (((FItems[i] as TElRevocationItem).Extensions.Included != 0) ||
					((FItems[i] as TElRevocationItem).Extensions.OtherCount > 0))
				{
					TElASN1ConstrainedTag C1 = C.GetField(C.AddField(true)) as TElASN1ConstrainedTag;
					(FItems[i] as TElRevocationItem).Extensions.SaveToTag(C1);
				}
			}
		}



		private void ClearList()
		{
			FItems.Clear();
			SetLength(ref FCRLBinary, 0);
		}

		private static void FreeAndNil<T>(ref T Obj) where T : class
		{
			object Tmp = Obj;
			SBUtils.__Global.FreeAndNil(ref Tmp);
			Obj = Tmp as T;
		}

		private TElRevocationItem GetItems(int Index)
		{
			return (FItems[Index] as TElRevocationItem);
		}

		private int GetCount()
		{
			return FItems.Count;
		}

		/// <summary>
		/// Signs Buffer with the certificate's key material. The first SignDetached call with an
		/// empty output only reports the size needed, and the second call fills the buffer. Any
		/// failure throws, and the caller turns that into UNSUPPORTED_CERTIFICATE.
		/// </summary>
		protected byte[] SignCertList(byte[] Buffer, TElX509Certificate Certificate)
		{
			TElPublicKeyCryptoFactory PublicKeyCryptoFactory = new TElPublicKeyCryptoFactory(null);
			TElPublicKeyCrypto PublicKeyCrypto;
			TElPublicKeyMaterial PublicKey;
			try
			{
				PublicKeyCrypto = PublicKeyCryptoFactory.CreateInstance(Certificate.PublicKeyAlgorithm);
				PublicKey = Certificate.KeyMaterial as TElPublicKeyMaterial;
			}
			finally
			{
				FreeAndNil(ref PublicKeyCryptoFactory);
			}
			if ((PublicKeyCrypto == null) || (PublicKey == null))
				throw new Exception("");

			byte[] Result = null;
			int OutSize;
			try
			{
				PublicKeyCrypto.KeyMaterial = PublicKey;
				if (PublicKeyCrypto is TElRSAPublicKeyCrypto)
					(PublicKeyCrypto as TElRSAPublicKeyCrypto).UseAlgorithmPrefix = true;
				OutSize = 0;
				PublicKeyCrypto.SignDetached(Buffer, 0, Buffer == null ? 0 : Buffer.Length, 
					ref Result, 0, ref OutSize);
				SetLength(ref Result, OutSize);
				PublicKeyCrypto.SignDetached(Buffer, 0, Buffer == null ? 0 : Buffer.Length,
					ref Result, 0, ref OutSize);
				SetLength(ref Result, OutSize);
			}
			finally
			{
				FreeAndNil(ref PublicKeyCrypto);
			}

			return Result;
		}

		/// <summary>
		/// The list, issuer and extensions are freed only on an explicit Dispose. FDisposed makes
		/// repeated calls do nothing.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						ClearList();
						FreeAndNil(ref FItems);
						FreeAndNil(ref FIssuer);
						FreeAndNil(ref FExtensions);
						GC.SuppressFinalize(this);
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
		/// Initializes new instance of TElCertificateRevocationList class.
		/// </summary>
		public TElCertificateRevocationList(Component Owner) : base()
		{
			FIssuer = new TElRelativeDistinguishedName();
			FEncParams = null;
			FItems = new ArrayList();
			FExtensions = new TElCRLExtensions();
			FDisposed = false;
		}

		public TElCertificateRevocationList() : this(null)
		{
		}


		/// <summary>
		/// Adds certificate and its serial number to the revocation list.
		/// </summary>
		/// <param name="Certificate">The certificate to be revoked.</param>
		/// <returns> Returns index of inserted item;-1 if the item is not inserted. </returns>
		public int Add(TElX509Certificate Certificate)
		{
			CheckLicenseKey();
			ArrayList OIDs = new ArrayList();
			// The certificate matches only if, for every issuer attribute of this list, its issuer
			// name has an equal value under the same OID. With an empty issuer, every certificate
			// matches.
			for (int I = FIssuer.Count - 1; I >= 0; I--)
			{
				Certificate.IssuerRDN.GetValuesByOID((byte[])FIssuer.get_OIDs(I), OIDs);
				bool Found = false;
				for (int J = OIDs.Count - 1; J >= 0; J--)
				{
					if (CompareMem((byte[])OIDs[J], FIssuer[I]))
					{
						Found = true;
						break;
					}
				}
				if (!Found)
					return -1;
			}
			// Serial numbers are unique in the list, so a duplicate returns -1 and nothing is
			// added. The revocation time is the local clock time at the call.
			for (int I = FItems.Count - 1; I >= 0; I--)
			{
				if (CompareContent((FItems[I] as TElRevocationItem).FSerialNumber, Certificate.SerialNumber))
					return -1;
			}

			TElRevocationItem Item = new TElRevocationItem();
			Item.FSerialNumber = CloneBuffer(Certificate.SerialNumber);
			Item.FRevocationDate = DateTime.Now;
			return FItems.Add(Item);
		}

		/// <summary>
		/// Adds item to the revocation list.
		/// </summary>
		/// <param name="SerialNumber">The serial number of the certificate to be revoked.</param>
		/// <returns> Returns index of inserted item;-1 if the item is not inserted. </returns>
		public int Add(byte[] SerialNumber)
		{
			// Only the serial number is checked here. No issuer check is made.
			for (int I = FItems.Count - 1; I >= 0; I--)
			{
				if (CompareContent((FItems[I] as TElRevocationItem).FSerialNumber, SerialNumber))
					return -1;
			}

			TElRevocationItem Item = new TElRevocationItem();
			Item.FSerialNumber = CloneBuffer(SerialNumber);
			Item.FRevocationDate = DateTime.Now;
			return FItems.Add(Item);
		}


		/// <summary>
		/// Assigns the contents of one certificate revocation list to another.
		/// </summary>
		/// <param name="Source">Source certificate revocation list.</param>
		public void Assign(TElCertificateRevocationList Source)
		{
			byte[] Buffer;
			// Copies through the stored binary. This works only if Source was loaded or saved with
			// signing before, and otherwise throws.
			Source.SaveToBuffer(out Buffer);
			if (LoadFromBuffer(Buffer) != 0)
				throw new EZalreNoError("Invalid CRL");
		}

		/// <summary>
		/// Removes item from the certificate revocation list.
		/// </summary>
		/// <param name="Certificate">The certificate to be removed from the CRL.</param>
		/// <returns>True, if item has been removed, False otherwise</returns>
		public bool Remove(TElX509Certificate Certificate)
		{
			CheckLicenseKey();
			bool Found = false;
			ArrayList OIDs = new ArrayList();
			for (int I = FIssuer.Count - 1; I >= 0; I--)
			{
				Certificate.IssuerRDN.GetValuesByOID((byte[])(FIssuer.get_OIDs(I)), OIDs);
				// This check only ever sets Found to false. The byte-wise loop below decides the
				// match.
				if (OIDs.IndexOf(FIssuer[I]) < 0)
					Found = false;
				for (int J = OIDs.Count - 1; J >= 0; J--)
				{
					if (CompareMem((byte[])OIDs[J], FIssuer[I]))
					{
						Found = true;
						break;
					}
				}
				if (!Found)
					return false;
			}
			// Only the first matching serial is removed. Add keeps serial numbers unique.
			for (int I = FItems.Count - 1; I >= 0; I--)
			{
				if (CompareContent((FItems[I] as TElRevocationItem).FSerialNumber, Certificate.SerialNumber))
				{
					FItems.RemoveAt(I);
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Removes item from the certificate revocation list.
		/// </summary>
		/// <param name="Index">The index of item to be removed.</param>
		/// <returns>True, if item has been removed, False otherwise</returns>
		public bool Remove(int Index)
		{
			if ((Index >= 0) && (Index < FItems.Count))
			{
				FItems.RemoveAt(Index);
				return true;
			}
			else 
				return false;
		}
	
		/// <summary>
		/// Verifies if the specified certificate is revoked in the revocation list.
		/// </summary>
		/// <param name="Certificate">The certificate to be checked.</param>
		/// <returns>True, if certificate is in the CRL, False otherwise</returns>
		public bool IsPresent(TElX509Certificate Certificate)
		{
			return (IndexOf(Certificate) >= 0);
		}

		/// <summary>
		/// Returns index of item in the certificate revocation list with the specified certificate.
		/// </summary>
		/// <param name="Certificate">The certificate if found.</param>
		/// <returns>Index of certificate in the CRL, if found (non-negative); -1, if not in the CRL</returns>
		public int IndexOf(TElX509Certificate Certificate)
		{
			CheckLicenseKey();
			int Result = -1;

			ArrayList OIDs = new ArrayList();

			for (int I = FIssuer.Count - 1; I >=0; I--)
			{
				Certificate.IssuerRDN.GetValuesByOID(FIssuer.get_OIDs(I), OIDs);
				bool Found = false;
				for (int J = OIDs.Count - 1; J >= 0; J--)
				{
					if (CompareMem((byte[])OIDs[J], FIssuer[I]))
					{
						Found = true;
						break;
					}
				}
				if (!Found)
					return Result;
			}
			for (int I = FItems.Count - 1; I >= 0; I--)
			{
				if (CompareContent((FItems[I] as TElRevocationItem).FSerialNumber, Certificate.SerialNumber))
				{
					Result = I;
					break;
				}
			}
			return Result;
		}
		
		/// <summary>
		/// Removes all the elements from the certificate revocation list. 
		/// </summary>
		public void Clear()
		{
			ClearList();
		}

		/// <summary>
		/// Loads certificate revocation list from buffer.
		/// </summary>
		/// <param name="Buffer">The buffer that holds a certificate revocation list.</param>
		/// <returns>Result code</returns>
		public int LoadFromBuffer(byte[] Buffer)
		{
			CheckLicenseKey();
			// Any earlier state is dropped first, so a failed load leaves an empty list with no
			// stored binary. After that, SaveToBuffer without a certificate returns
			// UNINITIALIZED_LIST.
			FVersion = 0;
			SetLength(ref FCRLBinary, 0);
			ClearList();

			int Size = Buffer == null ? 0 : Buffer.Length;
			byte[] TmpBuffer = null;
			// The input may be raw DER, Base64 in UTF-16 or plain Base64. Size starts at the input
			// length and is rewritten by the decoders to the decoded length.
			if (IsBase64UnicodeSequence(Buffer))
				Base64UnicodeDecode(Buffer, ref TmpBuffer, ref Size);
			else if (IsBase64Sequence(Buffer))
				Base64Decode(Buffer, ref TmpBuffer, ref Size);
			else
				TmpBuffer = Buffer;

			TElASN1ConstrainedTag Crl = new TElASN1ConstrainedTag();
			int Result = SB_ERROR_X509_PARSE;
			if (!Crl.LoadFromBuffer(TmpBuffer))
				return Result;
			// The buffer must hold exactly one top-level element. A CertificateList must be a
			// SEQUENCE of three parts: the signed list, the algorithm and the signature.
			if (Crl.Count != 1)
				return Result;
			TElASN1ConstrainedTag X509 = Crl.GetField(0) as TElASN1ConstrainedTag;
			if (X509 == null || X509.IsConstrained == false || 
				(X509.TagId != SB_ASN1_SEQUENCE) ||
				(X509.Count != 3))
				return Result;
			if (X509.GetField(0).IsConstrained == false)
				return Result;
			Result = ParseCertList(X509.GetField(0) as TElASN1ConstrainedTag);
			if (Result != 0)
				return Result;
			
			// FTBS holds the exact encoded bytes of the signed part, copied from the decoded input
			// at its tag offset. Validate checks the signature over these bytes, so re-encoding
			// the parsed tree here could break verification.
			FTBS = new byte[(int)(X509.GetField(0).TagSize)];
			Move(TmpBuffer, (int)(X509.GetField(0).TagOffset), FTBS, 0, FTBS == null ? 0 : FTBS.Length);
			byte[] Algorithm = null, Parameters = null;
			Result = ProcessAlgorithmIdentifier(X509.GetField(1), ref Algorithm, ref Parameters, false);
			if (Result != 0)
				return Result;
			FSignatureAlgorithm = GetAlgorithmByOID(Algorithm, false);

			if (!CompareMem(Algorithm, FSignatureAlgCertList) || !CompareMem(Parameters, FSignatureParamsCertList))
			{
				Result = SB_ERROR_X509_BAD_SIGNATURE_ALGORITHM;
				return Result;
			}
			
			if (X509.GetField(2).IsConstrained || (X509.GetField(2).TagId != SB_ASN1_BITSTRING))
			{
				Result = SB_ERROR_X509_PARSE;
				return Result;
			}
			
			if (FEncParams != null)
				FreeAndNil(ref FEncParams);
			ReadAlgorithmIdentifier(X509.GetField(1) as TElASN1ConstrainedTag, ref FEncParams);

			FSignature = (X509.GetField(2) as TElASN1SimpleTag).Content;
			// A BIT STRING holds a leading byte that counts the unused bits. For a signature that
			// byte is zero, so a leading 0x00 is dropped to leave the raw signature. For example,
			// 00 AB CD becomes AB CD.
			if (FSignature != null && FSignature.Length > 0 && FSignature[0] == 0x00)
				FSignature = CloneBuffer(FSignature, 1, FSignature.Length - 1);

			// FCRLBinary keeps the decoded bytes as read. The parameterless SaveToBuffer returns
			// them unchanged, so an unsigned save only works after a load or a signed save. Size
			// is the decoded length when Base64 was found.
			SetLength(ref FCRLBinary, Size);
			Move(TmpBuffer, 0, FCRLBinary, 0, FCRLBinary == null ? 0 : FCRLBinary.Length);

			return Result;
		}

		/// <summary>
		/// Saves certificate revocation list to buffer.
		/// </summary>
		/// <param name="Buffer"> The output buffer that receives data of the certificate revocation list.
		/// Buffer should be allocated before the function call. 
		/// If Buffer is too small, function returns BufferTooSmall.</param>
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing.</param> 
		/// <returns>Result code</returns>
		public int SaveToBuffer(out byte[] Buffer, TElX509Certificate Certificate)
		{
			int S = -1;
			Buffer = null;
			return SaveToBuffer(ref Buffer, ref S, Certificate);
		}

		/// <summary>
		/// Saves certificate revocation list to buffer.
		/// </summary>
		/// <param name="Buffer"> The output buffer that receives data of the certificate revocation list.
		/// Buffer should be allocated before the function call. 
		/// If Buffer is too small, function returns BufferTooSmall.</param> 
		/// <param name="Size"> On input, specifies the size of the Buffer.
		/// On output, contains actual size of the output buffer. </param>
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing. </param> 
		/// <returns>Result code</returns>
		public int SaveToBuffer(ref byte[] Buffer, ref int Size, TElX509Certificate Certificate)
		{
			int Result;
			CheckLicenseKey();
			// Signing needs the private key. The algorithm is fixed by the key type: RSA uses
			// SHA-1 with RSA, DSA uses SHA-1 with DSA, and PSS keeps PSS. Other key types are
			// refused.
			if (!Certificate.PrivateKeyExists)
			{
				Result = SB_ERROR_X509_PRIVATE_KEY_DOESNT_EXISTS;
				return Result;
			}

			int alg;
			if (Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSA)
				alg = SB_CERT_ALGORITHM_ID_SHA1RSA;
			else if (Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSASSA_PSS)
				alg = SB_CERT_ALGORITHM_ID_RSASSA_PSS;
            else if (Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_DSA)
                alg = SB_CERT_ALGORITHM_ID_SHA1DSA;
			else 
			{
				Result = SB_ERROR_X509_UNSUPPORTED_CERTIFICATE;
				return Result;
			}

			FSignatureAlgCertList = GetOIDBySigAlgorithm(alg);

			// The issuer is replaced by a copy of the signing certificate's subject, including
			// tags and groups, before encoding.
			FIssuer.Count = Certificate.SubjectRDN.Count;
			for (int I = Certificate.SubjectRDN.Count - 1; I >= 0; I--)
			{
				FIssuer.set_OIDs(I, CloneBuffer(Certificate.SubjectRDN.get_OIDs(I)));
				FIssuer[I] = CloneBuffer(Certificate.SubjectRDN[I]);
				FIssuer.set_Tags(I, Certificate.SubjectRDN.get_Tags(I));
				FIssuer.set_Groups(I, Certificate.SubjectRDN.get_Groups(I));
			}

			TElASN1ConstrainedTag CRL = new TElASN1ConstrainedTag();
			CRL.TagId = SB_ASN1_SEQUENCE;
			TElASN1ConstrainedTag TBS = CRL.GetField(CRL.AddField(true)) as TElASN1ConstrainedTag;
			SaveCertList(TBS, Certificate);
			TElASN1ConstrainedTag Alg = CRL.GetField(CRL.AddField(true)) as TElASN1ConstrainedTag;

			byte[] pss;
			if (alg == SB_CERT_ALGORITHM_ID_RSASSA_PSS)
				pss = TElRSAKeyMaterial.WritePSSParams(Certificate.PSSParams.HashAlgorithm, Certificate.PSSParams.SaltSize, Certificate.PSSParams.MGF, Certificate.PSSParams.TrailerField);
			else
				pss = EmptyBuffer;

			SaveAlgorithmIdentifier(Alg, FSignatureAlgCertList, pss, 0);

			TElASN1SimpleTag S = CRL.GetField(CRL.AddField(false)) as TElASN1SimpleTag;
			S.TagId = SB_ASN1_BITSTRING;
		
			// First call measures the size of the signed part, second call fills the buffer.
			int OutSize = 0;
			byte[] TBSBuffer = null;
			SetLength(ref TBSBuffer, 0);
			TBS.SaveToBuffer(ref TBSBuffer, ref OutSize);
			SetLength(ref TBSBuffer, OutSize);
			TBS.SaveToBuffer(ref TBSBuffer, ref OutSize);
			try
			{	
				// The leading zero byte is the BIT STRING unused-bit count, which LoadFromBuffer
				// strips again.
				S.Content = (byte[])((TBufferTypeConst)'\0' + (TBufferTypeConst)SignCertList(TBSBuffer, Certificate));
			}
			catch
			{
				Result = SB_ERROR_X509_UNSUPPORTED_CERTIFICATE;
				return Result;
			}
			if ((S.Content == null) || (S.Content.Length == 0))
			{
				Result = SB_ERROR_X509_INTERNAL_ERROR;
				FreeAndNil(ref CRL);
				return Result;
			}

			byte[] SizeBuffer = null;
			CRL.SaveToBuffer(ref SizeBuffer, ref OutSize);
			// Size -1 means "allocate as needed". With any other Size that is too small, the call
			// fails and Size is set to the encoded size plus 32 bytes of slack.
			if ((OutSize > Size) && (Size != -1))
			{
				Size = OutSize + 32;
				Result = SB_ERROR_CBUFFER_TOO_SMALL;
				FreeAndNil(ref CRL);
				return Result;
			}

			if (Size == -1)
			{
				Size = OutSize;
				SetLength(ref Buffer, Size);
			}

			// Each call re-signs, so two calls with a randomised signature scheme give different
			// bytes.
			CRL.SaveToBuffer(ref Buffer, ref OutSize);
			Size = OutSize;
			Result = 0;

			// The signed output becomes the stored binary for later unsigned saves.
			SetLength(ref FCRLBinary, Size);
			Move(Buffer, 0, FCRLBinary, 0, FCRLBinary == null ? 0 : FCRLBinary.Length);
			FreeAndNil(ref CRL);
		

			return Result;
		}

		/// <summary>
		/// Saves a certificate revocation list to buffer.
		/// </summary>
		/// <param name="Buffer">The output buffer that will receive data of the list.</param>
		/// <returns>Result code</returns>
		public int SaveToBuffer(out byte[] Buffer)
		{
			int Size = 0;
			Buffer = null;
			// The first call only learns the size, because a Size of 0 is below the stored length.
			SaveToBuffer(ref Buffer, ref Size);
			SetLength(ref Buffer, Size);
			int Result = SaveToBuffer(ref Buffer, ref Size);
			if (Result == 0)
				SetLength(ref Buffer, Size);
			else
				SetLength(ref Buffer, 0);

			return Result;
		}

		/// <summary>
		/// Saves a certificate revocation list to buffer.
		/// </summary>
		/// <param name="Buffer">The output buffer that will receive data of the list.</param>
		/// <returns>Result code</returns>
		public int SaveToBuffer(ref byte[] Buffer, ref int Size)
		{
			int Result;
			// The stored binary is empty until a load or a signed save succeeds.
			if ((FCRLBinary == null) || (FCRLBinary.Length == 0))
			{
				Result = SB_ERROR_X509_UNINITIALIZED_LIST;
				return Result;
			}
			if (Size >= (FCRLBinary == null ? 0 : FCRLBinary.Length))
			{
				Size = FCRLBinary == null ? 0 : FCRLBinary.Length;
				Move(FCRLBinary, 0, Buffer, 0, Size);
				Result = 0;
			}
			else
			{
				Size = (FCRLBinary == null ? 0 : FCRLBinary.Length);
				Result = SB_ERROR_CBUFFER_TOO_SMALL;
			}
			return Result;
		}

		/// <summary>
		/// Loads certificate revocation list from buffer.
		/// </summary>
		/// <param name="Buffer">The buffer that holds a certificate revocation list.</param>
		/// <param name="Passphrase">The passphrase used for decryption.</param>
		/// <returns>Result code</returns>
		public int LoadFromBufferPEM(byte[] Buffer, string Passphrase)
		{
			int Size = 0;
			byte[] TmpBuffer = null;
			string AlgOID = null;
			// Decodes and, when a passphrase is given, decrypts the PEM text before parsing it as
			// DER.
			int Result = Decode(Buffer, ref TmpBuffer, Passphrase, ref Size, ref AlgOID);
			if (Result != 0)
				return Result;
			return LoadFromBuffer(TmpBuffer);
		}

		/// <summary>
		/// Saves certificate revocation list to buffer PEM encrypted.
		/// </summary>
		/// <param name="Buffer"> The output buffer that receives data of the certificate revocation list.
		/// Buffer should be allocated before the function call. If Buffer is too small, 
		/// function returns BufferTooSmall.</param> 
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing. </param> 
		/// <param name="Passphrase"> Password for the buffer to be encrypted. </param> 
		/// <returns>Result code</returns>
		public int SaveToBufferPEM(out byte[] Buffer, TElX509Certificate Certificate, string Passphrase = "")
		{
			int S = -1;
			Buffer = null;
			return SaveToBufferPEM(ref Buffer, ref S, Certificate, Passphrase);
		}

		
		/// <summary>
		/// Saves certificate revocation list to buffer PEM encrypted.
		/// </summary>
		/// <param name="Buffer"> The output buffer that receives data of the certificate revocation list.
		/// Buffer should be allocated before the function call. If Buffer is too small, 
		/// function returns BufferTooSmall.</param>
		/// <param name="Size"> On input, specifies the size of the Buffer.
		/// On output, contains actual size of the output buffer.</param> 
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing. </param> 
		/// <param name="Passphrase"> Password for the buffer to be encrypted. </param> 
		/// <returns>Result code</returns>
		public int SaveToBufferPEM(ref byte[] Buffer, ref int Size, TElX509Certificate Certificate, string Passphrase = "")
		{
			byte[] TmpBuffer;
			int Result = SaveToBuffer(out TmpBuffer, Certificate);
			if (Result!= 0)
				return Result;
			// The PEM header label is "X509 CRL".
			if (!Encode(TmpBuffer, ref Buffer, ref Size, "X509 CRL", false, Passphrase))
				Result = SB_ERROR_X509_INTERNAL_ERROR;
			return Result;
		}

		/// <summary>
		/// Loads certificate revocation list from stream.
		/// </summary>
		/// <param name="Stream"> The stream to read from.</param>
		/// <param name="Count">The amount of data in bytes to read from the stream. 
		/// Zero value means that all remaining stream data has to be read.</param>
		/// <returns>Result code</returns>
		public int LoadFromStream(Stream Stream, int Count = 0)
		{
			// A Count of 0 reads everything from the current position to the end. Other values are
			// clamped to what remains. The buffer is trimmed to the bytes actually read.
			if (Count == 0)
				Count = (int)(Stream.Length - Stream.Position);
			else
				Count = (int)(Min(Count, Stream.Length - Stream.Position));
			byte [] Buffer = null;
			SetLength(ref Buffer, Count);
			int ReadBytes = Stream.Read(Buffer, 0, Count);
			SetLength(ref Buffer, ReadBytes);
			return LoadFromBuffer(Buffer);
		}

		/// <summary>
		/// Saves certificate revocation list to the Stream.
		/// </summary>
		/// <param name="Stream"> Stream that receives data of the certificate revocation list.</param> 
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing. </param> 
		/// <returns>Result code</returns>
		public int SaveToStream(Stream Stream, TElX509Certificate Certificate)
		{
			int Size = 0;
			byte [] Buffer = null;
			SetLength(ref Buffer, 0);
			// First call measures and signs, and the second call signs again into a buffer of that
			// size.
			SaveToBuffer(ref Buffer, ref Size, Certificate);
			SetLength(ref Buffer, Size);
			int Result = SaveToBuffer(ref Buffer, ref Size, Certificate);
			if (Result == 0)
				Stream.Write(Buffer, 0, Size);
			return Result;
		}

		/// <summary>
		/// Loads certificate revocation list from stream.
		/// </summary>
		/// <param name="Stream"> The stream to read from.</param>
		/// <param name="Passphrase"> The passphrase used for decryption.</param>
		/// <param name="Count">The amount of data in bytes to read from the stream. 
		/// Zero value means that all remaining stream data has to be read.</param>
		/// <returns>Result code</returns>
		public int LoadFromStreamPEM(Stream Stream, string Passphrase = "", int Count= 0)
		{
			// Unlike LoadFromStream, a non-zero Count is not clamped to the remaining length.
			if (Count == 0)
				Count = (int)(Stream.Length - Stream.Position);
			byte[] Buffer = null;
			SetLength(ref Buffer, Count); 
			Stream.Read(Buffer, 0, Buffer == null ? 0 : Buffer.Length);
			return LoadFromBufferPEM(Buffer, Passphrase);
		}

		/// <summary>
		/// Saves certificate revocation list to the stream PEM encrypted.
		/// </summary>
		/// <param name="Stream"> Stream that receives data of the certificate revocation list.</param> 
		/// <param name="Certificate"> The certificate used for the certificate revocation list signing. </param> 
		/// <param name="Passphrase"> Password for the buffer to be encrypted. </param> 
		/// <returns>Result code</returns>
		public int SaveToStreamPEM(Stream Stream, TElX509Certificate Certificate, string Passphrase  = "")
		{
			int Size = 0;
			byte [] Buffer = null;
			SaveToBufferPEM(ref Buffer, ref Size, Certificate, Passphrase);
			SetLength(ref Buffer, Size);
			int Result = SaveToBufferPEM(ref Buffer, ref Size, Certificate, Passphrase);
			if (Result != 0)
				return Result;
			Stream.Write(Buffer, 0, Size);
			return Result;
		}
	
		/// <summary>
		/// Validates the CRL by its certificate.
		/// </summary>
		/// <param name="Certificate"> The certificate that should be used for CRL validation.</param> 
		/// <returns>Result code</returns>
		public int Validate(TElX509Certificate Certificate)
		{
			CheckLicenseKey();
			int Result;
			if (Certificate == null)
			{
				Result = SB_ERROR_X509_WRONG_CERT;
				return Result;
			}

			ArrayList OIDs = new ArrayList();

			Result = 0;
			// Validation needs every issuer attribute of the list in the certificate's subject. A
			// mismatch is reported before any signature work.
			for (int I = FIssuer.Count - 1; I >= 0; I--)
			{
				Certificate.SubjectRDN.GetValuesByOID(FIssuer.get_OIDs(I), OIDs);
				bool Found = false;
				for (int J = OIDs.Count - 1; J >= 0; J--)
				{
					if (CompareMem((byte[])OIDs[J], FIssuer[I]))
					{
						Found = true;
						break;
					}
				}
				if (!Found)
				{
					Result = SB_ERROR_X509_VALIDATION_FAILED;
					break;
				}

			}
			if (Result != 0)
				return Result;

			TElPublicKeyCrypto PublicKeyCrypto = null;
			TElPublicKeyCryptoFactory PublicKeyCryptoFactory;
			try
			{
				PublicKeyCryptoFactory = new TElPublicKeyCryptoFactory(null);
				try
				{
					PublicKeyCrypto = PublicKeyCryptoFactory.CreateInstance(FSignatureAlgorithm);
				}
				finally
				{
					FreeAndNil(ref PublicKeyCryptoFactory);
				}
			}
			catch
			{
			}
			if (PublicKeyCrypto == null)
			{
				Result = SB_ERROR_X509_UNSUPPORTED_ALGORITHM;
			}
			if (Result != 0)
				return Result;
			try
			{
				if (PublicKeyCrypto is TElRSAPublicKeyCrypto)
					(PublicKeyCrypto as TElRSAPublicKeyCrypto).UseAlgorithmPrefix = true;
				try
				{
					TElKeyMaterial material = Certificate.KeyMaterial;
					if (material == null)
					{
						Result = SB_ERROR_X509_UNSUPPORTED_ALGORITHM;
						return Result;
					}

					PublicKeyCrypto.KeyMaterial = material as TElPublicKeyMaterial;
					// For PSS, the hash and salt size come from the CRL's own algorithm
					// parameters, not from the certificate.
					if (FSignatureAlgorithm == SB_CERT_ALGORITHM_ID_RSASSA_PSS &&
						FEncParams is TElRSAPSSSignParameters)
					{
						(PublicKeyCrypto.KeyMaterial as TElRSAKeyMaterial).HashAlgorithm = (FEncParams as TElRSAPSSSignParameters).HashAlgorithm; 
						(PublicKeyCrypto.KeyMaterial as TElRSAKeyMaterial).SaltSize = (FEncParams as TElRSAPSSSignParameters).SaltSize;
					}
				}
				catch
				{
					Result = SB_ERROR_X509_WRONG_CERT;
					return Result;
				}
				// FTBS is set only by LoadFromBuffer, so a list that was only built and saved,
				// never loaded, reports VALIDATION_ERROR.
				if (FTBS != null && FTBS.Length > 0)
				{
					try
					{
						//signature checking
						if (PublicKeyCrypto.VerifyDetached(FTBS, 0, FTBS == null ? 0 : FTBS.Length,
							FSignature, 0, FSignature == null ? 0 : FSignature.Length) == TSBPublicKeyVerificationResult.pkvrSuccess)
						Result = 0;
						else
							Result = SB_ERROR_X509_CERT_INVALID_SIGNATURE_VALUE;
					}
					catch
					{
						Result = SB_ERROR_X509_INTERNAL_ERROR;
					}
				}
				else
					Result = SB_ERROR_X509_VALIDATION_ERROR;
			}
			finally
			{
				FreeAndNil(ref PublicKeyCrypto);
			}
			return Result;
		}

		/// <summary>
		/// [READONLY] Specifies the issuer name.
		/// </summary>
		public TElRelativeDistinguishedName Issuer
		{
			get
			{
				return FIssuer; 
			}
		}

		/// <summary>
		/// Specifies the date/time of CRL issuing. 
		/// </summary>
		public DateTime ThisUpdate
		{
			get
			{
				return FThisUpdate;
			}
			set
			{
				FThisUpdate = value;
			}
		}

		/// <summary>
		/// Specifies the date/time of next CRL release. 
		/// </summary>
		public DateTime NextUpdate
		{
			get
			{
				return FNextUpdate;
			}
			set
			{
				FNextUpdate = value;
			}
		}

		/// <summary>
		/// [READONLY] Specifies the signature algorithm.
		/// </summary>
		public int SignatureAlgorithm
		{
			get
			{
				return FSignatureAlgorithm;
			}
		}

		/// <summary>
		/// [READONLY, INDEXER] Specifies items by index.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Items")]
		public TElRevocationItem this[int Index]
		{
			get
			{
				return GetItems(Index);
			}
		}

		/// <summary>
		/// [READONLY] Specifies the number of items in the list.
		/// </summary>
		public int Count
		{
			get
			{
				return GetCount();
			}
		}

		/// <summary>
		/// [READONLY] Specifies a list of extensions.
		/// </summary>
		public TElCRLExtensions Extensions
		{
			get
			{
				return FExtensions;
			}
		}

	}

}

/*
 * Part of an X.509 certificate class that loads certificates from buffers, writes them back out
 * and builds their DER pieces. Loading runs from LoadFromBuffer through optional Base64 decoding
 * and ClearData, then copies the bytes into FPData and FAllSize before calling ReadCertificate.
 * InternalSaveToBuffer either returns those stored bytes or, when FGenerate is set, assembles a
 * new TBS, algorithm and signature sequence. SetupKeyMaterial builds FKeyMaterial from the subject
 * public key info in FtbsCertificate. The private key flags and the certificate handle read
 * through FKeyMaterial, so they fall back to defaults while it is null.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;

using System.ComponentModel;
using System.Security.Cryptography;
using SBCustomCertStorage;

using SBMath;
using SBPublicKeyCrypto;

using SBUtils;


namespace SBX509
{
	public partial class TElX509Certificate : Component
	{
		/// <summary>
		/// Encodes one distribution point as a SEQUENCE of up to three optional parts, in this
		/// order: the name (Included bit 1), the reason flags (bit 4) and the CRL issuer (bit 2). A
		/// part is skipped when its bit is clear or, for the two name lists, when the list is
		/// empty. With no parts, the result is an empty SEQUENCE.
		/// </summary>
		protected internal byte[] WriteDistributionPoint(SBX509Ext.TElDistributionPoint P)
		{
			byte[][] Result = null;
			SBUtils.__Global.SetLength(ref Result, 0);
			byte[] tmp_array = null;
			if ((P.Included  &  1) == 1 && P.Name.Count > 0)
			{
				SBASN1Tree.TElASN1ConstrainedTag TmpTag = new SBASN1Tree.TElASN1ConstrainedTag();
				try
				{
					P.Name.SaveToTag(TmpTag);
					int i = 0;
					// The first SaveToBuffer call starts from a zero size and leaves the needed
					// size in i. The array is then sized to i, the second call writes the
					// encoding, and the array is trimmed to the length actually written.
					TmpTag.SaveToBuffer(ref tmp_array, ref i);
					SBUtils.__Global.SetLength(ref tmp_array, i);
					TmpTag.SaveToBuffer(ref tmp_array, ref i);
					SBUtils.__Global.SetLength(ref tmp_array, i);
					// The outer tag byte of the encoded list is overwritten with 160 (0xA0), a
					// context-specific constructed tag.
					tmp_array[0] = 160;
				}
				finally
				{
					object tmp_object = TmpTag;
					SBUtils.__Global.FreeAndNil(ref tmp_object);
					TmpTag = tmp_object as SBASN1Tree.TElASN1ConstrainedTag;
				}
				// Setting the length to 1 only works because this is the first part that can be
				// added, so Result is still empty here.
				SBUtils.__Global.SetLength(ref Result, 1);
				Result[0] = QUABELIO.__Global.WritePrimitive(160, tmp_array);
			}
			if ((P.Included  &  4) == 4)
			{
				// W rebuilds the reason flags in a different bit layout. Bits 1 and 128 to 1024
				// keep their place, while bits 2, 4, 8, 16, 32 and 64 map to 64, 32, 16, 8, 4 and
				// 2. For example, ReasonFlags 6 (2|4) gives W 96 (64|32), and 257 stays 257.
				ushort W = 0;
				if ((P.ReasonFlags  &  1024)  ==  1024)
					W = (ushort)(W  |  1024);
				if ((P.ReasonFlags  &  512)  ==  512)
					W = (ushort)(W  |  512);
				if ((P.ReasonFlags  &  256)  ==  256)
					W = (ushort)(W  |  256);
				if ((P.ReasonFlags  &  128)  ==  128)
					W = (ushort)(W  |  128);
				if ((P.ReasonFlags  &  1)  ==  1)
					W = (ushort)(W  |  1);
				if ((P.ReasonFlags  &  2)  ==  2)
					W = (ushort)(W  |  64);
				if ((P.ReasonFlags  &  4)  ==  4)
					W = (ushort)(W  |  32);
				if ((P.ReasonFlags  &  8)  ==  8)
					W = (ushort)(W  |  16);
				if ((P.ReasonFlags  &  16)  ==  16)
					W = (ushort)(W  |  8);
				if ((P.ReasonFlags  &  32)  ==  32)
					W = (ushort)(W  |  4);
				if ((P.ReasonFlags  &  64)  ==  64)
					W = (ushort)(W  |  2);
				// The BIT STRING's tag byte is replaced with 129 (0x81), a context-specific
				// primitive tag.
				byte[] TmpV = QUABELIO.__Global.WriteBitString(SBUtils.__Global.GetByteArrayFromWord(W)); TmpV[0] = 129;
				int TmpI = ((Result != null) ? Result.Length : 0);
				SBUtils.__Global.SetLength(ref Result, TmpI + 1);
				Result[((Result != null) ? Result.Length : 0) - 1] = TmpV;
			}
			if ((P.Included  &  2) == 2 && P.CRLIssuer.Count > 0)
			{
				SBASN1Tree.TElASN1ConstrainedTag TmpTag = new SBASN1Tree.TElASN1ConstrainedTag();
				try
				{
					// This uses the same two-pass encoding as the name. The issuer list is
					// retagged with 162 (0xA2) and stored without the extra wrapper the name gets.
					P.CRLIssuer.SaveToTag(TmpTag);
					int i = 0;
					TmpTag.SaveToBuffer(ref tmp_array, ref i);
					SBUtils.__Global.SetLength(ref tmp_array, i);
					TmpTag.SaveToBuffer(ref tmp_array, ref i);
					SBUtils.__Global.SetLength(ref tmp_array, i);
					tmp_array[0] = 162;
				}
				finally
				{
					object tmp_object = TmpTag;
					SBUtils.__Global.FreeAndNil(ref tmp_object);
					TmpTag = tmp_object as SBASN1Tree.TElASN1ConstrainedTag;
				}

				int TmpI = ((Result != null) ? Result.Length : 0);
				SBUtils.__Global.SetLength(ref Result, TmpI + 1);
				Result[((Result != null) ? Result.Length : 0) - 1] = tmp_array;
			}
			return QUABELIO.__Global.WriteSequence(Result);
		}
		
		/// <summary>
		/// Encodes an RDN as a SEQUENCE with one SET per entry. Each SET holds a single SEQUENCE of
		/// the entry's OID and its value, and every value is written as a PrintableString. An empty
		/// Name yields an empty SEQUENCE.
		/// </summary>
		protected internal byte[] WriteName(SBRDN.TElRelativeDistinguishedName Name)
		{
			byte[][] Result = new byte[Name.Count][];
			// These holders are reused on every pass. Both slots of TmpBytes are overwritten
			// before each WriteSequence call, so nothing carries over from the previous entry.
			byte[][] TmpBytes = new byte[2][];
			byte[][] TmpBytes2 = new byte[1][];
			
			int i = Name.Count - 1;
			
			for(int j = 0; j <= i; j++)
			{
				TmpBytes[0] = QUABELIO.__Global.WriteOID(Name.get_OIDs(j));
				TmpBytes[1] = QUABELIO.__Global.WritePrintableString(Name[j]);
				TmpBytes2[0] = QUABELIO.__Global.WriteSequence(TmpBytes);
				Result[j] = QUABELIO.__Global.WriteSet(TmpBytes2);
			}
			
			return QUABELIO.__Global.WriteSequence(Result);
		}
		
		/// <summary>
		/// Size comes in as the capacity of P and goes out as the full encoded length. When that
		/// length is larger, nothing is copied and the method returns false, so the caller can grow
		/// P and call again. For example, Size 100 with an 800-byte certificate returns false and
		/// sets Size to 800.
		/// </summary>
		protected internal bool InternalSaveToBuffer(ref byte[] P, ref int Size)
		{
			bool Result = false;

			byte[][] Sequence = null;
			
			if (!FGenerate)
			{
				if (Size < FAllSize)
				{
					Size = FAllSize;
					Result = false;
				}
				else
				{
					Size = FAllSize;
					SBUtils.__Global.Move(FPData, 0, P, 0, FAllSize);
					Result = true;
				}
				return Result;
			}
			else
			{
				// In generation mode the certificate is rebuilt on every call, with the signature
				// value produced from the freshly encoded TBS bytes. A call that only learns the
				// size still does the full build.
				SBUtils.__Global.SetLength(ref Sequence, 3);
				Sequence[0] = WriteTBSCertificate();
				Sequence[1] = WriteSignatureAlgorithm();
				Sequence[2] = WriteSignatureValue(Sequence[0]);
				byte[] tmp_array = QUABELIO.__Global.WriteSequence(Sequence);
				// The check uses the incoming Size rather than P.Length, so P must really hold at
				// least Size bytes.
				if (((tmp_array != null) ? tmp_array.Length : 0) > Size)
				{
					Result = false;
					Size = ((tmp_array != null) ? tmp_array.Length : 0);
				}
				else
				{
					SBUtils.__Global.Move(tmp_array, 0, P, 0, ((tmp_array != null) ? tmp_array.Length : 0));
					Size = ((tmp_array != null) ? tmp_array.Length : 0);
					Result = true;
				}
			}
			return Result;
		}
		
		/// <summary>
		/// Resets the names, the RDN counts, the stored length and the request flag, and frees any
		/// key material. It does not touch the extensions, which is why LoadFromBuffer clears them
		/// separately.
		/// </summary>
		protected internal void ClearData()
		{
			FIssuerName.Country = "";
			FIssuerName.StateOrProvince = "";
			FIssuerName.Locality = "";
			FIssuerName.Organization = "";
			FIssuerName.OrganizationUnit = "";
			FIssuerName.CommonName = "";
			FIssuerName.EMailAddress = "";
			FSubjectName.Country = "";
			FSubjectName.StateOrProvince = "";
			FSubjectName.Locality = "";
			FSubjectName.Organization = "";
			FSubjectName.OrganizationUnit = "";
			FSubjectName.CommonName = "";
			FSubjectName.EMailAddress = "";
			FAllSize = 0;
			FIssuerRDN.Count = 0;
			FSubjectRDN.Count = 0;
			FGeneratingFromRequest = false;
			if (FKeyMaterial != null)
			{
				object tmp_object = FKeyMaterial;
				SBUtils.__Global.FreeAndNil(ref tmp_object);
				FKeyMaterial = tmp_object as SBPublicKeyCrypto.TElPublicKeyMaterial;
			}
		}
		
		protected internal void RaiseInvalidCertificateException()
		{
			throw new SBX509Ext.EElCertificateException("No X.509 certificate data found");
		}
		
		/// <summary>
		/// Reads R and S from the first Size bytes of P. The data must parse to exactly one
		/// constructed tag 48 (SEQUENCE) holding exactly two primitive tag 2 (INTEGER) elements. On
		/// a parse failure or any mismatch it returns false and leaves R and S unchanged.
		/// </summary>
		protected internal bool ParseDSSSignature(byte[] P, int Size, ref byte[] R, ref byte[] S)
		{
			bool Result = false;
			byte[] Buf = null;
			SBASN1Tree.TElASN1ConstrainedTag Seq = new SBASN1Tree.TElASN1ConstrainedTag();

			SBUtils.__Global.SetLength(ref Buf, Size);
			SBUtils.__Global.Move(P, 0, Buf, 0, Size);
			
			if (Seq.LoadFromBuffer(Buf))
			{
				if (Seq.Count != 1  ||  !Seq.GetField(0).IsConstrained  ||  Seq.GetField(0).TagId != 48)
				{
					Result = false;
				}
				else
				{
					SBASN1Tree.TElASN1ConstrainedTag TmpSeq = ((SBASN1Tree.TElASN1ConstrainedTag)(object)Seq.GetField(0));
					
					if ((TmpSeq.Count != 2  ||  TmpSeq.GetField(0).IsConstrained  ||  TmpSeq.GetField(1).IsConstrained)  ||  
						(TmpSeq.GetField(0).TagId != 2)  ||  (TmpSeq.GetField(1).TagId != 2))
					{
						Result = false;
					}
					else
					{
						SBUtils.__Global.SetLength(ref R, ((((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(0)).Content != null) ? 
							((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(0)).Content.Length : 0));
						SBUtils.__Global.SetLength(ref S, ((((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(1)).Content != null) ? 
							((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(1)).Content.Length : 0));
						SBUtils.__Global.Move(((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(0)).Content, 0, R, 0, 
							((((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(0)).Content != null) ? ((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(0)).Content.Length : 0));
						SBUtils.__Global.Move(((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(1)).Content, 0, S, 0, 
							((((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(1)).Content != null) ? ((SBASN1Tree.TElASN1SimpleTag)(object)TmpSeq.GetField(1)).Content.Length : 0));
						Result = true;
					}
				}
			}
			return Result;
		}
		
		protected internal void SetupOriginalKeyMaterial()
		{
		}
		
		/// <summary>
		/// Returns true only for algorithm codes 0 and 12. Code 4 and code 11, which GetCanSign
		/// accepts, report false here.
		/// </summary>
		protected internal bool GetCanEncrypt()
		{
			int W = PublicKeyAlgorithm;
			return W == 0 ||
				W == 12;
		}
		
		protected internal bool GetCanSign()
		{
			int W = PublicKeyAlgorithm;
			return W == 0 ||
				W == 4 ||
				W == 11;
		}
		
		protected internal byte GetVersion()
		{
			return FtbsCertificate.FVersion;
		}
		
		protected internal void SetVersion(byte Value)
		{
			FtbsCertificate.FVersion = Value;
		}
		
		protected internal byte[] GetSerialNumber()
		{
			return FtbsCertificate.FSerialNumber;
		}
		
		protected internal void SetSerialNumber(byte[] Value)
		{
			FtbsCertificate.FSerialNumber = Value;
		}
		
		protected internal SBStringList.TElStringList GetIssuer()
		{
			return FtbsCertificate.FIssuer;
		}
		
		protected internal SBStringList.TElStringList GetSubject()
		{
			return FtbsCertificate.FSubject;
		}
		
		protected internal byte[] GetIssuerUniqueID()
		{
			return FtbsCertificate.FIssuerUniqueID;
		}
		
		protected internal byte[] GetSubjectUniqueID()
		{
			return FtbsCertificate.FSubjectUniqueID;
		}
		
		protected internal bool GetPrivateKeyExtractable()
		{
			// Like GetPrivateKeyExists, this returns false when FKeyMaterial is null.
			return FKeyMaterial != null && FKeyMaterial.Exportable;
		}
		
		protected internal bool GetPrivateKeyExists()
		{
			bool Result = FKeyMaterial == null ? false : FKeyMaterial.SecretKey;
			return Result;
		}
		
		/// <summary>
		/// Rebuilds FKeyMaterial from the subject public key info, picking the key class from the
		/// type of EncryptionParameters. The RSA variants load the raw key bytes in Buf, while DSA
		/// and DH take their values from the parameter object.
		/// </summary>
		protected internal void SetupKeyMaterial()
		{
			byte[] P = null;
			byte[] Q = null;
			byte[] G = null;
			byte[] Y = null;

			SBUtils.__Global.SetLength(ref P, 0);
			SBUtils.__Global.SetLength(ref Q, 0);
			SBUtils.__Global.SetLength(ref G, 0);
			SBUtils.__Global.SetLength(ref Y, 0);

			byte[] Buf = null;
			// Buf gets the raw key data minus its first byte, so 271 stored bytes give a 270-byte
			// Buf. With no raw data the method returns before FKeyMaterial is touched, and any
			// existing material stays.
			if (((FtbsCertificate.FSubjectPublicKeyInfo.FRawData != null) ? FtbsCertificate.FSubjectPublicKeyInfo.FRawData.Length : 0) > 0)
			{
				SBUtils.__Global.SetLength(ref Buf, ((FtbsCertificate.FSubjectPublicKeyInfo.FRawData != null) ? FtbsCertificate.FSubjectPublicKeyInfo.FRawData.Length : 0) - 1); SBUtils.__Global.Move(
					FtbsCertificate.FSubjectPublicKeyInfo.FRawData, 1, Buf, 0, ((Buf != null) ? Buf.Length : 0));
			}
			else
				return ;
			
			// Old material is freed only after key data is found. If no parameter type below
			// matches, FKeyMaterial ends up null.
			if (FKeyMaterial != null)
			{
				object tmp_object = FKeyMaterial;
				SBUtils.__Global.FreeAndNil(ref tmp_object);
				FKeyMaterial = tmp_object as SBPublicKeyCrypto.TElPublicKeyMaterial;
			}
			
			if (FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElRSAPSSSignParameters)
			{
				FKeyMaterial = new TElRSAKeyMaterial(FCryptoProvider);
				((TElRSAKeyMaterial) FKeyMaterial).RawPublicKey = true;
				((TElRSAKeyMaterial) FKeyMaterial).LoadPublic(Buf, 0, ((Buf != null) ? Buf.Length : 0));
				((TElRSAKeyMaterial) FKeyMaterial).SaltSize = ((TElRSAPSSSignParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).SaltSize;
				((TElRSAKeyMaterial) FKeyMaterial).HashAlgorithm = ((TElRSAPSSSignParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FHashAlgorithm;
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElRSAOAEPEncryptionParameters)
			{
				// OAEP keys are loaded without RawPublicKey and copy the hash algorithm and label
				// instead of a salt size.
				FKeyMaterial = new TElRSAKeyMaterial(FCryptoProvider);
				((TElRSAKeyMaterial) FKeyMaterial).LoadPublic(Buf, 0, ((Buf != null) ? Buf.Length : 0));
				((TElRSAKeyMaterial) FKeyMaterial).HashAlgorithm = ((TElRSAOAEPEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FHashAlgorithm;
				((TElRSAKeyMaterial) FKeyMaterial).StrLabel = ((TElRSAOAEPEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FStrLabel;
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElRSAEncryptionParameters)
			{
				FKeyMaterial = new TElRSAKeyMaterial(FCryptoProvider);
				((TElRSAKeyMaterial) FKeyMaterial).RawPublicKey = true;
				((TElRSAKeyMaterial) FKeyMaterial).LoadPublic(Buf, 0, ((Buf != null) ? Buf.Length : 0));
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElDSAEncryptionParameters)
			{
				FKeyMaterial = new TElDSAKeyMaterial(FCryptoProvider);
				P = ((TElDSAEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FP;
				Q = ((TElDSAEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FQ;
				G = ((TElDSAEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FG;
				Y = ((TElDSAEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).FY;
				
				((TElDSAKeyMaterial) FKeyMaterial).ImportPublicKey(P, 0, ((P != null) ? P.Length : 0), Q, 0, ((Q != null) ? Q.Length : 0), G, 0, 
					((G != null) ? G.Length : 0), Y, 0, ((Y != null) ? Y.Length : 0));
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElDHEncryptionParameters)
			{
				FKeyMaterial = new TElDHKeyMaterial(FCryptoProvider);
				P = ((TElDHEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).P;
				G = ((TElDHEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).G;
				Y = ((TElDHEncryptionParameters)FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters).Y;
				((TElDHKeyMaterial) FKeyMaterial).LoadPublic(P, 0, ((P != null) ? P.Length : 0), G, 0, ((G != null) ? G.Length : 0), Y, 0, ((Y != null) ? Y.Length : 0));
			}
		}
		
		/// <summary>
		/// Fills the issuer side of a certificate signed by FCACert, which must be assigned before
		/// the call. The CA's subject name and RDN become the new issuer, and FCACertType is
		/// derived from the CA's algorithm codes.
		/// </summary>
		protected internal void AdjustCACertificateProperties()
		{
			FNewIssuer.Country = FCACert.SubjectName.Country;
			FNewIssuer.StateOrProvince = FCACert.SubjectName.StateOrProvince;
			FNewIssuer.Locality = FCACert.SubjectName.Locality;
			FNewIssuer.Organization = FCACert.SubjectName.Organization;
			FNewIssuer.OrganizationUnit = FCACert.SubjectName.OrganizationUnit;
			FNewIssuer.CommonName = FCACert.SubjectName.CommonName;
			FNewIssuer.EMailAddress = FCACert.SubjectName.EMailAddress;
			FIssuerRDN.Assign(FCACert.SubjectRDN);
			FCACertType = FCACert.PublicKeyAlgorithm;
			FCACertTypeSign = FCACert.SignatureAlgorithm;
			// A key code of 0 defers to the signature code: 1, 2, 7, 8, 9 and 10 are kept and
			// anything else becomes 3. For example, signature code 8 gives 8 and code 5 gives 3. A
			// key code of 4 becomes 5, and other key codes pass through.
			if (FCACertType == 0)
			{
				FCACertType = FCACertTypeSign == 2 ? 2 : 
					(FCACertTypeSign == 1 ? 1 : 
					(FCACertTypeSign == 7 ? 7 : 
					(FCACertTypeSign == 8 ? 8 : 
					(FCACertTypeSign == 9 ? 9 : 
					(FCACertTypeSign == 10 ? 10 : 
					3)))));
			}
			else if (FCACertType == 4)
			{
				FCACertType = 5;
			}
			// The CA's subject key identifier is taken only when bit 2 of its extension flags is
			// set. Otherwise an empty buffer is stored.
			if ((FCACert.Extensions.Included & 2) == 2)
				FCAKeyIdentifier = FCACert.Extensions.SubjectKeyIdentifier.KeyIdentifier;
			else
				FCAKeyIdentifier = SBUtils.__Global.EmptyBuffer;
		}
		
		/// <summary>
		/// The handle lives on FKeyMaterial, so with no key material Get returns IntPtr.Zero and
		/// Set drops the value. This is separate from the FCertHandle field that the constructor
		/// and Clone use.
		/// </summary>
		protected internal IntPtr GetCertHandle()
		{
			IntPtr Result = FKeyMaterial != null ? FKeyMaterial.CertHandle : IntPtr.Zero;
			return Result;
		}
		
		protected internal void SetCertHandle(IntPtr Value)
		{
			if (FKeyMaterial != null)
				FKeyMaterial.CertHandle = Value;
		}

		/// <summary>
		/// FDisposed makes the cleanup run at most once. The finally block marks the object
		/// disposed and calls the base Dispose even if freeing a member throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if ((!FDisposed))
			{
				try
				{
					if (Disposing)
					{
						ClearData();
						object tmp_object = null;
						// FCACert is freed together with this certificate, so any certificate
						// assigned to it is owned by this instance.
						tmp_object = FCACert;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FCACert = tmp_object as TElX509Certificate;

						tmp_object = FtbsCertificate;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FtbsCertificate = tmp_object as TElTBSCertificate;

						tmp_object = FCertificateExtensions;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FCertificateExtensions = tmp_object as SBX509Ext.TElCertificateExtensions;

						tmp_object = FIssuerRDN;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FIssuerRDN = tmp_object as SBRDN.TElRelativeDistinguishedName;

						tmp_object = FSubjectRDN;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FSubjectRDN = tmp_object as SBRDN.TElRelativeDistinguishedName;

						if (FSignatureAlgorithm != null)
						{
							tmp_object = FSignatureAlgorithm;
							SBUtils.__Global.FreeAndNil(ref tmp_object);
							FSignatureAlgorithm = tmp_object as TElEncryptionParameters;
						}

						tmp_object = FPSSParams;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FPSSParams = tmp_object as TElRSAPSSSignParameters;

						tmp_object = FOAEPParams;
						SBUtils.__Global.FreeAndNil(ref tmp_object);
						FOAEPParams = tmp_object as TElRSAOAEPEncryptionParameters;
					}
				}
				finally
				{
					FDisposed = true;
					base.Dispose(Disposing);
				}
			}
		}

		/// <summary>
		/// Creates the helper objects that Dispose later frees. FPData starts as a 4096-byte
		/// buffer, which LoadFromBuffer replaces with an array of the exact loaded length.
		/// </summary>
		public TElX509Certificate(Component Owner)
		{
			FtbsCertificate = new TElTBSCertificate();
			SBUtils.__Global.SetLength(ref FPData, 4096);
			FPSSParams = new TElRSAPSSSignParameters();
			FOAEPParams = new TElRSAOAEPEncryptionParameters();
			FCertificateExtensions = new SBX509Ext.TElCertificateExtensions();
			FIssuerRDN = new SBRDN.TElRelativeDistinguishedName();
			FSubjectRDN = new SBRDN.TElRelativeDistinguishedName();
			FGeneratingFromRequest = false;
			FBelongsTo = 0;
			FPreserveKeyMaterial = false;
			FStrictMode = false;
			FSignatureAlgorithm = null;
			FParent = null;
			FUseUTF8 = false;
			FGenerationToken = null;
			FDisposed = false;
			FCertHandle = IntPtr.Zero;
			SBUtils.__Global.SetLength(ref FPublicKeyBlob, 0);
		}

		public TElX509Certificate() : this(null)
		{
		}

		/// <summary>
		/// Stores the properties of the certificate into another instance.
		/// </summary>
		/// <param name="Dest">
		/// The instance where the properties are to be stored.
		/// </param>
		/// <param name="CopyPrivateKey">
		/// Indicates whether the private key material should also be copied.
		/// </param>
		public void Clone(TElX509Certificate Dest, [DefaultParameterValue(true)] bool CopyPrivateKey)
		{
			// With no certificate loaded, Dest is left untouched.
			if (FAllSize == 0)
				return;
			
			byte[] Buf = null;
			
			if (Dest != null)
			{
				// Dest parses its own copy of FPData, so it builds separate parsed state instead
				// of sharing this instance's objects.
				SBUtils.__Global.SetLength(ref Buf, ((FPData != null) ? FPData.Length : 0));
				SBUtils.__Global.Move(FPData, 0, Buf, 0, ((FPData != null) ? FPData.Length : 0));
				Dest.LoadFromBuffer(Buf);

				Dest.StorageName = StorageName;
				// Any key material Dest built while loading is replaced by a clone of this
				// instance's. If this instance has none, Dest ends with none.
				if (Dest.FKeyMaterial != null)
				{
					object tmp_object = Dest.FKeyMaterial;
					SBUtils.__Global.FreeAndNil(ref tmp_object);
					Dest.FKeyMaterial = tmp_object as SBPublicKeyCrypto.TElPublicKeyMaterial;
				}
				
				if (FKeyMaterial != null)
				{
					Dest.FKeyMaterial = FKeyMaterial.Clone() as SBPublicKeyCrypto.TElPublicKeyMaterial;
					// Without CopyPrivateKey, the secret part is cleared and BelongsTo is reset to
					// 0.
					if (!CopyPrivateKey)
					{
						Dest.FKeyMaterial.ClearSecret();
						Dest.BelongsTo = 0;
					}
					else
						Dest.BelongsTo = BelongsTo;
				}
				
				Dest.FCertHandle = SBWinCrypt.__Global.CertDuplicateCertificateContext(FCertHandle);
			}
		}
		
		/// <summary>
		/// Parses the buffer and loads an X.509 certificate from it.
		/// </summary>
		/// <param name="Buffer">
		/// Buffer that contains the certificate in DER or Base64-encoded format.
		/// </param>
		/// <remarks>
		/// This method fills all the certificate properties and extensions ( if any ).
		/// </remarks>
		public void LoadFromBuffer(byte[] Buffer)
		{
			LoadFromBuffer(Buffer, 0, ((Buffer != null) ? Buffer.Length : 0));
		}
		
		/// <summary>
		/// Parses a portion of a buffer and loads an X.509 certificate from it.
		/// </summary>
		/// <param name="Buffer">
		/// Buffer that contains the certificate at some offset in DER or Base64-encoded format.
		/// </param>
		/// <param name="StartIndex">
		/// Offset of the certificate in the buffer.
		/// </param>
		/// <param name="Count">
		/// Length of the certificate.
		/// </param>
		/// <remarks>
		/// This method fills all the certificate properties and extensions ( if any ).
		/// </remarks>
		public void LoadFromBuffer(byte[] Buffer, int StartIndex, int Count)
		{
			int Size = Count;
			byte[] TempBuffAsRefParam = null;
			// A slice is copied out only when the range is not the whole array, and otherwise the
			// caller's array is used directly. For example, 1200 bytes at offset 10 of a 2000-byte
			// buffer go into a new 1200-byte array.
			if (StartIndex != 0 || Count < ((Buffer != null) ? Buffer.Length : 0))
			{
				SBUtils.__Global.SetLength(ref TempBuffAsRefParam, Count);
				SBUtils.__Global.Move(Buffer, StartIndex, TempBuffAsRefParam, 0, Count);
			}
			else
				TempBuffAsRefParam = Buffer;
			byte[] SourceBuf = null;
			// The Unicode Base64 test runs before the plain one. Decoding sets Size to the decoded
			// length, while raw input keeps Size equal to Count.
			if (SBPEM.__Global.IsBase64UnicodeSequence(TempBuffAsRefParam))
			{
				SBUtils.__Global.Base64UnicodeDecode(TempBuffAsRefParam, ref SourceBuf, ref Size);
			}
			else if (SBPEM.__Global.IsBase64Sequence(TempBuffAsRefParam))
			{
				SBUtils.__Global.Base64Decode(TempBuffAsRefParam, ref SourceBuf, ref Size);
			}
			else
			{
				SourceBuf = TempBuffAsRefParam;
			}
			// State is cleared before the size check, so input over 32768 bytes leaves an empty
			// certificate (FAllSize 0) without raising an exception.
			ClearData();
			FCertificateExtensions.ClearExtensions();
			if (Size > 32768)
				return ;
			FAllSize = Size;

			SBUtils.__Global.SetLength(ref this.FPData, FAllSize); SBUtils.__Global.Move(SourceBuf, 0, this.FPData, 0, FAllSize);
			// FErrorCode stays 255 if ReadCertificate throws and is reset to 0 only when parsing
			// returns normally.
			FErrorCode = 255;

			ReadCertificate();
			FErrorCode = 0;
		}

		/// <summary>
		/// Loads an X.509 certificate from a Base64 encoded buffer.
		/// </summary>
		/// <param name="Buffer">
		/// PEM-encoded certificate buffer.
		/// </param>
		/// <param name="PassPhrase">
		/// Pass phrase that was used when the private key was being encrypted.
		/// </param>
		public int LoadFromBufferPEM(byte[] Buffer, string PassPhrase)
		{
			return LoadFromBufferPEM(Buffer, 0, ((Buffer != null) ? Buffer.Length : 0), PassPhrase);
		}
	}
}

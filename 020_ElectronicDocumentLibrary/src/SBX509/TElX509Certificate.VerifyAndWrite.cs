using System;
using System.ComponentModel;
using System.IO;

using SBAlgorithmDescriptors;
using QUABELIO;
using SBASN1Tree;
using SBCRLCommon;
using SBCRL;
using SBCertValidation;
using SBCustomCertStorage;
using SBCryptoProv;
using SBException;
using SBMessages;
using SBPublicKeyCrypto;
using SBRDN;
using SBRSA;
using SBTypes;
using SBUtils;
#if !NO_WIN32_CAPI
using SBWinCertStorage;
#endif
using SBX509Ext;
using static SBUtils.__Global;
using static QUABELIO.__Global;
using static SBMD.__Global;
using static SBSHA.__Global;

namespace SBX509
{
	/// <summary>
	///  Represents an X.509 certificate
	/// </summary>
	public partial class TElX509Certificate : System.ComponentModel.Component
    {
		/// <summary>
		/// Verifies that either detached or attached signature corresponds to InBuffer.
		/// </summary>
		public bool Verify(byte[] InBuffer, byte[] Signature) 
		{
			TElMemoryCertStorage certStorage;
			TElMessageVerifier messageVerifier;
			int sz;
			bool detachedSig;
			byte[] tmpBuf = null;
		
			certStorage = new TElMemoryCertStorage(null);
			messageVerifier = new TElMessageVerifier(null);
			try
			{
				messageVerifier.CertStorage = certStorage;
				certStorage.Add(this, true);
		
				sz = 0;
				detachedSig = TElMessageVerifier.IsSignatureDetached(Signature);
		
				if (detachedSig)
				{
					return messageVerifier.VerifyDetached(InBuffer, Signature) == 0;
				}
				else
				{
					SetLength(ref tmpBuf, 0);
					messageVerifier.Verify(Signature, ref tmpBuf, ref sz);
		
					SetLength(ref tmpBuf, sz);
					return (messageVerifier.Verify(Signature, ref tmpBuf, ref sz) == 0) &&
						(InBuffer != null ? InBuffer.Length : 0) == sz && CompareMem(InBuffer, tmpBuf);                        
				}
			}
			finally
			{
				object tempObject;
				tempObject = certStorage; FreeAndNil(ref tempObject); certStorage = tempObject as TElMemoryCertStorage;
				tempObject = messageVerifier; FreeAndNil(ref tempObject); messageVerifier = tempObject as TElMessageVerifier;
			}
		}
		
		
		/// <summary>
		/// Verifies that either detached or attached signature corresponds to InBuffer.
		/// </summary>
		public bool Verify(byte[] InBuffer, int InStartIndex, int InCount, byte[] SigBuffer, int SigStartIndex, int SigCount) 
		{
			byte[] tmIn = CloneBuffer(InBuffer, InStartIndex, InCount);
			byte[] tmpSig = CloneBuffer(SigBuffer, SigStartIndex, SigCount);
		
			return Verify(tmIn, tmpSig);
		}

		public TMessageDigest128 GetHashMD5()
		{
			return HashMD5(FPData, (uint)(FPData != null ? FPData.Length : 0));
		}


		public TMessageDigest160 GetHashSHA1()
		{
			return HashSHA1(FPData, (uint)(FPData != null ? FPData.Length : 0));
		}
		
		
		/// <summary>
		/// Calculates a hash over the certificate's subject public key
		/// </summary>
		public TMessageDigest160 GetKeyHashSHA1()
		{
			int RSAmodulusLength = 0;
			byte[] RSAmodulus = null, RSAexponent = null;
			int RSAexponentLength = default(int), i;
		
			if (this.PublicKeyAlgorithm == 0)
			{
				RSAmodulusLength = 0;
				GetRSAParams(ref RSAmodulus, ref RSAmodulusLength, ref RSAexponent, ref RSAexponentLength);
				SetLength(ref RSAmodulus, RSAmodulusLength);
				SetLength(ref RSAexponent, RSAexponentLength);
			
				GetRSAParams(ref RSAmodulus, ref RSAmodulusLength, ref RSAexponent, ref RSAexponentLength);
			
				for (i = 0; i < RSAmodulusLength; i++)
					if (RSAmodulus[i] != 0)
						break;
			
				if (i < RSAmodulusLength)
					return HashSHA1(CloneBuffer(RSAmodulus, i, RSAmodulusLength - i));
				else
					return HashSHA1(EmptyBuffer);
			}
		
			return HashSHA1(FtbsCertificate.FSubjectPublicKeyInfo.FRawData);
			
		}


		/// <summary>
		/// Gets the size of the public key, in bits.
		/// </summary>
		public int GetPublicKeySize()
		{
			return (FKeyMaterial != null) ? FKeyMaterial.Bits : 0;
		}
		

		/// <summary>
		/// Writes the SubjectKeyIdentifier extension based on the current key material.
		/// </summary>        
		public byte[] WriteExtensionSubjectKeyIdentifier()
		{
			TElExtensionWriter extensionWriter = new TElExtensionWriter(FCertificateExtensions, true);
			try
			{
				return extensionWriter.WriteExtensionSubjectKeyIdentifier();
			}
			finally
			{
				object tempObject;
				tempObject = extensionWriter; FreeAndNil(ref tempObject); extensionWriter = tempObject as TElExtensionWriter;
			}
		}
		
		
		/// <summary>
		/// Writes the issuer in DER-encoded form.
		/// </summary>
		public byte[] WriteIssuer()
		{
			byte[][] tmpFields = null;
			byte[][] tmpSet = null;
			byte[][] tmp = null;
			int fieldCount, i;
		
			string tempString;

			SetLength(ref tmpFields, 2);
			SetLength(ref tmpSet, 1);
			SetLength(ref tmp, 0);
		
			if (FIssuerRDN.Count == 0)
			{
				if ((((tempString = FNewIssuer.Country) ?? "").Length > 0))
				{
					// writing the country field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x06).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.Country);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.Country);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.StateOrProvince) ?? "").Length > 0))
				{
					// writing the state field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x08).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.StateOrProvince);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.StateOrProvince);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.Locality) ?? "").Length > 0))
				{
					// writing the area field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x07).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.Locality);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.Locality);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.Organization) ?? "").Length > 0))
				{
					// writing the organization field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x0a).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.Organization);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.Organization);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.OrganizationUnit) ?? "").Length > 0))
				{
					// writing the organization unit field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x0b).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.OrganizationUnit);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.OrganizationUnit);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.CommonName) ?? "").Length > 0))
				{
					// writing the subject name field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x3).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewIssuer.CommonName);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewIssuer.CommonName);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewIssuer.EMailAddress) ?? "").Length > 0))
				{
					// writing the email address field
					tmpFields[0] = WriteOID(SB_CERT_OID_EMAIL.Data);
					tmpFields[1] = WriteIA5String(FNewIssuer.EMailAddress);
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
			
				if ((tmp != null ? tmp.Length : 0) == 0)
				// no fields found
					throw new EElCertificateException("Issuer fields are empty");
			}
			else
			{
				SetLength(ref tmp, FIssuerRDN.Count);
				fieldCount = FIssuerRDN.Count - 1;
				i = 0;
				if (i <= fieldCount)
				{
					fieldCount++;
					do
					{
						tmpFields[0] = WriteOID(FIssuerRDN.get_OIDs(i));
						if (FIssuerRDN.get_Tags(i) == 0)
						{
							if (CompareContent(SB_CERT_OID_EMAIL, FIssuerRDN.get_OIDs(i)))
								tmpFields[1] = WriteIA5String(FIssuerRDN[i]);
							else if (FUseUTF8)
								tmpFields[1] = WriteUTF8String(FIssuerRDN[i]);
							else
								tmpFields[1] = WritePrintableString(FIssuerRDN[i]);
						}
						else
							tmpFields[1] = WritePrimitive(FIssuerRDN.get_Tags(i), FIssuerRDN[i]);
						tmpSet[0] = WriteSequence(tmpFields);
						tmp[i] = WriteSet(tmpSet);
						i++;
					}
					while (i != fieldCount);
				}
			}
			return WriteSequence(tmp);
		}
		
		
		/// <summary>
		/// Writes the serial number in DER-encoded form.
		/// </summary>
		public byte[] WriteSerialNumber()
		{
			if ((FtbsCertificate.FSerialNumber != null ? FtbsCertificate.FSerialNumber.Length : 0) > 0)
			{
				return WriteInteger(FtbsCertificate.FSerialNumber, SB_ASN1_INTEGER);
			}
			return WriteInteger(0, SB_ASN1_INTEGER);
		}
		
		
		/// <summary>
		/// Writes the subject in DER-encoded form.
		/// </summary>
		public byte[] WriteSubject()
		{
			byte[][] tmpFields = null;
			byte[][] tmpSet = null;
			byte[][] tmp = null;
			int fieldCount, i;
		
			string tempString;

			SetLength(ref tmpFields, 2);
			SetLength(ref tmpSet, 1);
			SetLength(ref tmp, 0);
			if (FSubjectRDN.Count == 0)
			{
				if ((((tempString = FNewSubject.Country) ?? "").Length > 0))
				{
					// writing the country field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x06).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.Country);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.Country);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.StateOrProvince) ?? "").Length > 0))
				{
					// writing the state field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x08).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.StateOrProvince);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.StateOrProvince);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.Locality) ?? "").Length > 0))
				{
					// writing the area field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x07).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.Locality);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.Locality);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.Organization) ?? "").Length > 0))
				{
					// writing the organization field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x0a).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.Organization);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.Organization);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.OrganizationUnit) ?? "").Length > 0))
				{
					// writing the organization unit field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x0b).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.OrganizationUnit);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.OrganizationUnit);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.CommonName) ?? "").Length > 0))
				{
					// writing the subject name field
					tmpFields[0] = WriteOID(new TBufferTypeConst((ushort)0x55, (ushort)0x04, (ushort)0x03).Data);
					if (FUseUTF8)
					{
						tmpFields[1] = WriteUTF8String(FNewSubject.CommonName);
					}
					else
					{
						tmpFields[1] = WritePrintableString(FNewSubject.CommonName);
					}
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
				if ((((tempString = FNewSubject.EMailAddress) ?? "").Length > 0))
				{
					// writing the email address field
					tmpFields[0] = WriteOID(SB_CERT_OID_EMAIL.Data);
					tmpFields[1] = WriteIA5String(FNewSubject.EMailAddress);
					tmpSet[0] = WriteSequence(tmpFields);
					SetLength(ref tmp, ((tmp != null ? tmp.Length : 0)) + 1);
					tmp[(tmp != null ? tmp.Length : 0) - 1] = WriteSet(tmpSet);
				}
			
				if ((tmp != null ? tmp.Length : 0) == 0)
				// no fields found
					throw new EElCertificateException("Subject fields are empty");
			}
			else
			{
				SetLength(ref tmp, FSubjectRDN.Count);
				fieldCount = FSubjectRDN.Count - 1;
				i = 0;
				if (i <= fieldCount)
				{
					fieldCount++;
					do
					{
						tmpFields[0] = WriteOID(FSubjectRDN.get_OIDs(i));
						if (FSubjectRDN.get_Tags(i) == 0)
						{
							if (CompareContent(FSubjectRDN.get_OIDs(i), SB_CERT_OID_EMAIL))
								tmpFields[1] = WriteIA5String(FSubjectRDN[i]);
							else if (FUseUTF8)
								tmpFields[1] = WriteUTF8String(FSubjectRDN[i]);
							else
								tmpFields[1] = WritePrintableString(FSubjectRDN[i]);
						}
						else
							tmpFields[1] = WritePrimitive(FSubjectRDN.get_Tags(i), FSubjectRDN[i]);
						tmpSet[0] = WriteSequence(tmpFields);
						tmp[i] = WriteSet(tmpSet);
						i++;
					}
					while (i != fieldCount);
				}
			}
			return WriteSequence(tmp);
		}
		
		
		/// <summary>
		/// Checks whether a private key exists, and it is known to be valid.
		/// </summary>
		public bool IsKeyValid()
		{
			bool result = false;
			if (!PrivateKeyExists)
				return result;
		
			return FKeyMaterial.Valid;
		}
		
		

		#region Class-specific routines


		public virtual MetaClass GetMetaClass()
		{
			return MetaClass.instance;
		}


		public static int DetectKeyFileFormat(System.IO.Stream Stream, string Password)
		{
			return MetaClass.instance.DetectKeyFileFormat(Stream, Password);
		}


		public static int DetectKeyFileFormat(string FileName, string Password)
		{
			return MetaClass.instance.DetectKeyFileFormat(FileName, Password);
		}


		public static int DetectCertFileFormat(System.IO.Stream Stream)
		{
			return MetaClass.instance.DetectCertFileFormat(Stream);
		}


		public static int DetectCertFileFormat(string FileName)
		{
			return MetaClass.instance.DetectCertFileFormat(FileName);
		}

		#endregion


		/// <summary>
		/// Gets a certificate's data block.
		/// </summary>        
		public byte[] CertificateBinary 
		{
			get
			{
				return FPData;
			}
		}



		public int CertificateSize 
		{
			get
			{
				return FAllSize;
			}
		}



		public int SignatureAlgorithm 
		{
			get
			{
				return FSignatureAlgorithmInt;
			}
		}



		public byte[] Signature 
		{
			get
			{
				return FSignatureValue;
			}
		}
		
		public byte Version 
		{
			get
			{
				return GetVersion();
			}
			set
			{
				SetVersion(value);
			}
		}



		public byte[] SerialNumber 
		{
			get
			{
				return GetSerialNumber();
			}
			set
			{
				SetSerialNumber(value);
			}
		}



		public TElRSAPSSSignParameters PSSParams 
		{
			get
			{
				return FPSSParams;
			}
		}



		public TElRSAOAEPEncryptionParameters OAEPParams 
		{
			get
			{
				return FOAEPParams;
			}
		}



		public System.DateTime ValidFrom 
		{
			get
			{
				return GetValidFrom();
			}
			set
			{
				SetValidFrom(value);
			}
		}



		public System.DateTime ValidTo 
		{
			get
			{
				return GetValidTo();
			}
			set
			{
				SetValidTo(value);
			}
		}



		public int BelongsTo 
		{
			get
			{
				return FBelongsTo;
			}
			set
			{
				FBelongsTo = value;
			}
		}



		public IntPtr CertHandle 
		{
			get
			{
				return GetCertHandle();
			}
			set
			{
				SetCertHandle(value);
			}
		}



		public byte[] IssuerUniqueID 
		{
			get
			{
				return GetIssuerUniqueID();
			}
		}



		public byte[] SubjectUniqueID 
		{
			get
			{
				return GetSubjectUniqueID();
			}
		}



		public int PublicKeyAlgorithm 
		{
			get
			{
				return GetPublicKeyAlgorithm();
			}
		}



		public bool PrivateKeyExists 
		{
			get
			{
				return GetPrivateKeyExists();
			}
		}



		public bool PrivateKeyExtractable 
		{
			get
			{
				return GetPrivateKeyExtractable();
			}
		}



		public bool CAAvailable 
		{
			get
			{
				return FCAAvailable;
			}
			set
			{
				FCAAvailable = value;
			}
		}



		public bool SelfSigned 
		{
			get
			{
				return GetCertificateSelfSigned();
			}
		}


    /// <summary>
    /// Specifies the certificate issuer's name
    /// </summary>
    public TName IssuerName {
      get { return FIssuerName; }
    }

    /// <summary>
    /// Specifies the certificate subject's name
    /// </summary>
    public TName SubjectName {
      get { return FSubjectName; }
    }

    /// <summary>
    /// Returns Issuer's relative distinguished name (RDN)
    /// </summary>
    public TElRelativeDistinguishedName IssuerRDN {
      get { return FIssuerRDN; }
    }

    /// <summary>
    /// Returns Subject's relative distinguished name (RDN)
    /// </summary>
    public TElRelativeDistinguishedName SubjectRDN {
      get { return FSubjectRDN; }
    }

    /// <summary>
    /// Returns the certificate's extensions
    /// </summary>
    public TElCertificateExtensions Extensions {
      get { return FCertificateExtensions; }
    }

    public TElBaseCertStorage CertStorage {
      get { return FCertStorage; }
      set { FCertStorage = value; }
    }

    /// <summary>
    /// Name used to identify certificate in storage
    /// </summary>
    public string StorageName {
      get { return FStorageName; }
      set { FStorageName = value; }
    }

    /// <summary>
    /// Controls whether private key data will be preserved when certificate loaded or just handle of key should be obtained.
    /// </summary>
    public bool PreserveKeyMaterial {
      get { return FPreserveKeyMaterial; }
      set { FPreserveKeyMaterial = value; }
    }

    /// <summary>
    /// Returns 'true' if given certificate's key material can be used for encryption and 'false' otherwise.
    /// </summary>
    public bool CanEncrypt {
      get { return GetCanEncrypt(); }
    }

    /// <summary>
    /// Returns 'true' if given certificate's key material can be used for signature and 'false' otherwise.
    /// </summary>
    public bool CanSign {
      get { return GetCanSign(); }
    }

    /// <summary>
    /// Controls whether 'strict mode' enabled. When enabled only fully valid certificates can be loaded.
    /// </summary>
    public bool StrictMode {
      get { return FStrictMode; }
      set { FStrictMode = value; }
    }

    /// <summary>
    /// Indicates whether the UTF8 strings should be used during the certificate creation or not.
    /// </summary>
    public bool UseUTF8 {
      get { return FUseUTF8; }
      set { FUseUTF8 = value; }
    }

    /// <summary>
    /// Contains the certificate chain corresponding to this certificate.
    /// </summary>
    public TElX509CertificateChain Chain {
      get { return FChain; }
    }


		/// <summary>
		/// Contains the private (and possibly other parts of the key material) for the
		/// current certificate.
		/// </summary>
        public TElPublicKeyMaterial KeyMaterial {
            get { return FKeyMaterial; }
        }

        /// <summary>
        /// Checks whether the serial number of this certificate is negative.
        /// </summary>
        public bool NegativeSerial {
            get { return FNegativeSerial; }
        }

        public TElCustomCryptoProvider CryptoProvider {
            get { return FCryptoProvider; }
            set { FCryptoProvider = value; }
        }


		private void ParseRDN(TElASN1ConstrainedTag Seq, TElRelativeDistinguishedName Name)
		{
			Name.Clear();
		
			for (int i = 0; i <= Seq.Count - 1; i++)
			{
				if (!Seq.GetField(i).CheckType(49, true))
					throw new EElCertificateException("Invalid certificate data");
		
				TElASN1ConstrainedTag field = Seq.GetField(i) as TElASN1ConstrainedTag;
		
				for (int j = 0; j <= field.Count - 1; j++)
				{
					if (!field.GetField(j).CheckType(48, true))
						throw new EElCertificateException("Invalid certificate data");
		
					TElASN1ConstrainedTag constrainedField = field.GetField(j) as TElASN1ConstrainedTag;
		
					if (((constrainedField.Count != 2)) ||
						(!constrainedField.GetField(0).CheckType(6, false)))
						throw new EElCertificateException("Invalid certificate data");
		
					byte[]
					fieldOID = (constrainedField.GetField(0) as TElASN1SimpleTag).Content;
		
					int k;
		
					if (!constrainedField.GetField(1).IsConstrained)
					{
						k = Name.Add(fieldOID, (constrainedField.GetField(1) as TElASN1SimpleTag).Content, (constrainedField.GetField(1) as TElASN1SimpleTag).TagId);
		
						Name.set_Groups(k, i);
					}
					else
					{
						byte[] tmp = null;
						int size = 0;
						constrainedField.GetField(1).SaveToBuffer(ref tmp, ref size);
						SetLength(ref tmp, size);
						constrainedField.GetField(1).SaveToBuffer(ref tmp, ref size);
						SetLength(ref tmp, size);
		
						k = Name.Add(fieldOID, tmp, 0);
		
						Name.set_Groups(k, i);
					}
				}
			}
		}
		
		private DateTime ParseTime(TElASN1CustomTag Tag)
		{
			DateTime result;
			if (Tag.CheckType(23, false))
				result = UTCTimeToDateTime(StringOfBytes(((Tag as TElASN1SimpleTag)).Content));
			else if (Tag.CheckType(24, false))
				result = GeneralizedTimeToDateTime(StringOfBytes(((Tag as TElASN1SimpleTag)).Content));
			else
				throw new EElCertificateException("Invalid certificate data");
		
			return result;
		}
	}
}

/*
 * Builds, signs, parses and checks PKCS#10 certificate requests, and exports their private key.
 * Generate makes new key material, WriteCertificateRequest assembles the DER from the Write
 * helpers and Sign, and the result is parsed again through LoadFromBuffer so the fields match the
 * encoded form. LoadFromBuffer accepts Base64 or raw DER, and InternalLoadFromBuffer fills the
 * subject, key material, attributes, extensions, signed bytes, signature parameters and signature,
 * which ValidateSignature then uses. The save methods copy FSource out as DER or PEM, and the key
 * save methods write the secret key as a raw blob, PEM or PVK. FKeyMaterial is owned by the
 * instance and is freed on reload and on dispose.
 */
#region Using Directives
using System;
using System.IO;

using QUABELIO;
using SBASN1Tree;
using SBConstants;
using SBCryptoProv;
using SBCustomCrypto;
using SBHashFunction;
using SBMSKeyBlob;
using SBPEM;
using SBPKCS7;
using SBPKCS7Utils;
using SBPublicKeyCrypto;
using SBRC4;
using SBRDN;
using SBUtils;
using SBX509;
using SBX509Ext;
using System.Runtime.InteropServices;

using static SBUtils.__Global;
using static QUABELIO.__Global;
using static SBConstants.__Global;
using static SBX509.__Global;
using static SBPEM.__Global;
using static SBMSKeyBlob.__Global;
using static SBRC4.__Global;
#endregion
namespace SBPKCS10
{
	#region Class TElCertificateRequest
	/// <summary>
	/// Class provides services for PKCS#10 certificate requests creation and parsing/validation.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
	[System.ComponentModel.ToolboxItem(true)]
	public class TElCertificateRequest : System.ComponentModel.Component
	{
		/// <summary>
		/// Encoded request as last generated or loaded; this is what SaveToBuffer and the PEM
		/// savers copy out.
		/// </summary>
		private byte[] FSource;
		private TElRelativeDistinguishedName FName;
		/// <summary>
		/// Attribute values are kept as already encoded byte arrays and are written out unchanged
		/// by WriteAttributes.
		/// </summary>
		private TElPKCS7Attributes FAttributes;
		private int FVersion;
		private byte[] FPublicKey;
		/// <summary>
		/// FSignatureAlgorithm and FSignatureAlgorithmParams are only emptied by ClearInfo; the
		/// parsed signature algorithm is held in FSigParams instead.
		/// </summary>
		private byte[] FSignatureAlgorithm;
		private byte[] FSignatureAlgorithmParams;
		private byte[] FSignature;
		/// <summary>
		/// Public key algorithm id. SB_CERT_ALGORITHM_ID_RSA selects RSA signing in Sign; any other
		/// value goes to SignDSA.
		/// </summary>
		private int FAlgorithm;
		/// <summary>
		/// Signature algorithm chosen for Generate, used to pick the OID and the RSA hash when
		/// writing.
		/// </summary>
		private int FSignAlgorithm;
		private TElCertificateExtensions FExtensions;
		private bool FDisposed;
		
		/// <summary>
		/// Key pair or public key for the request. Generate creates it with a secret part; loading
		/// builds it from the encoded public key only.
		/// </summary>
		private TElKeyMaterial FKeyMaterial;
		/// <summary>
		/// Parameters parsed from the outer signature AlgorithmIdentifier; SignatureAlgorithm reads
		/// them and they are freed on reload and dispose.
		/// </summary>
		private object FSigParams;
		/// <summary>
		/// Exact encoded bytes of CertificationRequestInfo as they appeared in the loaded buffer;
		/// ValidateSignature hashes these.
		/// </summary>
		private byte[] FTBS;
		/// <summary>
		/// Bit flags: bit 1 asks SetupExtensions for a subject key identifier, and
		/// CERTREQ_USE_ID_CERT_EXTENSIONS_MS picks the alternative OID for the extensions
		/// attribute.
		/// </summary>
		private short FOptions;

		private const int SB_CERT_ALGORITHM_ID_RSA = 0;
		private const int SB_CERT_ALGORITHM_ID_DSA = 4;
		private const int SB_CERT_ALGORITHM_ID_UNKNOWN = 65535;
		private const int SB_CERTIFICATE_FILE_FORMAT_DER = 1;
		private const int SB_CERTIFICATE_FILE_FORMAT_PEM = 2;
		private const int SB_ASN1_BOOLEAN = 1;
		private const int SB_ASN1_INTEGER = 2;
		private const int SB_ASN1_BITSTRING = 3;
		private const int SB_ASN1_OCTETSTRING = 4;
		private const int SB_ASN1_OBJECT = 6;
		private const int SB_ASN1_SEQUENCE = 48;
		private const int SB_ALGORITHM_DGST_SHA1 = 28929;
		private const int EXT_INCLUDED_SUBJECTKEYIDENTIFIER = 2;
		private const int CERTREQ_USE_ID_CERT_EXTENSIONS_MS = 2;
		private const int SB_CERTIFICATE_ERROR_INVALID_KEYBLOB = 20483;
		private const int SB_CERTIFICATE_ERROR_INVALID_PVK_KEYBLOB = 20484;
		private const int SB_CERTIFICATE_ERROR_CANNOT_SAVE_MSBLOB = 20485;
		private const int SB_CERTIFICATE_ERROR_INVALID_PVK_KEYBLOBSIZE = 20486;
		private const int SB_CERTIFICATE_ERROR_NOT_ENOUGH_ROOM = 20487;
		private const uint PVK_ENCRYPT_NO = 0;
		private const uint PVK_ENCRYPT_YES = 1;
		private const uint PVK_SALTLEN = 16;
		private const uint PVK_SIGNATURE = 2964713758;
		private const uint PVK_KEYTYPE_RSA = 1;
		private const uint PVK_KEYTYPE_DSA = 2;

		/// <summary>
		/// Resets every parsed field before a new load, so a failed parse leaves an empty request
		/// rather than a mix of old and new data. Key material is freed and set to null.
		/// </summary>
		protected void ClearInfo()
		{
			FName.Count = 0;
			FAttributes.Count = 0;
			FVersion = 0;
			SetLength(ref FPublicKey, 0);
			SetLength(ref FSignatureAlgorithm, 0);
			SetLength(ref FSignatureAlgorithmParams, 0);
			SetLength(ref FSignature, 0);
			FAlgorithm = SB_CERT_ALGORITHM_ID_UNKNOWN;
			FSignAlgorithm = SB_CERT_ALGORITHM_ID_UNKNOWN;
			SetLength(ref FSource, 0);
			FExtensions.ClearExtensions();
			if (FKeyMaterial != null)
			{
				object temp1 = FKeyMaterial;
				FreeAndNil(ref temp1);
				FKeyMaterial = temp1 as TElKeyMaterial;
			}
		}

		/// <summary>
		/// The info block must be signed before WriteSignature runs, because WriteSignature reads
		/// FSignature, which Sign sets here. The result is SEQUENCE { info, algorithm, BIT STRING
		/// signature }.
		/// </summary>
		protected byte[] WriteCertificateRequest()
		{
		    byte[][] lst = new byte[3][];
			lst[0] = WriteCertificationRequestInfo();
			FSignature = Sign(lst[0]);
			lst[1] = WriteSignatureAlgorithm();
			lst[2] = WriteSignature();
			return WriteSequence(lst);
		}
		
		/// <summary>
		/// CertificationRequestInfo: SEQUENCE of version INTEGER, subject name,
		/// SubjectPublicKeyInfo and the attribute block.
		/// </summary>
		protected byte[] WriteCertificationRequestInfo()
		{
			byte[][] lst = new byte[4][];
			lst[0] = WriteInteger(FVersion, (byte) 2);
			lst[1] = WriteName(FName);
			lst[2] = WriteSubjectPublicKeyInfo();
			lst[3] = WriteAttributes();
			
			return WriteSequence(lst);
		}
		
		/// <summary>
		/// Writes the OID for FSignAlgorithm with a NULL parameter, whatever the key type.
		/// </summary>
		protected byte[] WriteSignatureAlgorithm()
		{
			byte[][] lst = new byte[2][];
			byte[] OID = GetOIDByAlgorithm(FSignAlgorithm);
			lst[0] = WriteOID(OID);
			lst[1] = WriteNULL();
			return WriteSequence(lst);
		}
		
		protected byte[] WriteSignature()
		{
			return WriteBitString(FSignature);
		}
		
		/// <summary>
		/// Each name entry becomes its own SET holding one SEQUENCE of OID and value, so a name
		/// with three entries yields three SETs in the outer SEQUENCE. Email entries use IA5String
		/// and all others use PrintableString.
		/// </summary>
		protected byte[] WriteName(TElRelativeDistinguishedName Name)
		{
			byte[][] lst = new byte[Name.Count][];
			// TmpLst and SetLst are reused on every pass; this works because each write encodes
			// them into new bytes before the next pass overwrites them.
			byte[][] TmpLst = new byte[2][];
			byte[][] SetLst = new byte[1][];
			
			int i;
			{
				var __ForEndI = (Name.Count - 1);
				for(i = 0; i <= __ForEndI; i++)
				{
					TmpLst[0] = WriteOID(Name.get_OIDs(i));
					if (CompareContent(Name.get_OIDs(i), SB_CERT_OID_EMAIL))
						TmpLst[1] = WriteIA5String(Name[i]);
					else
						TmpLst[1] = WritePrintableString(Name[i]);

					SetLst[0] = WriteSequence(TmpLst);
					lst[i] = WriteSet(SetLst);
				}
			}
			return WriteSequence(lst);
		}
		
		/// <summary>
		/// Returns the SubjectPublicKeyInfo bytes for the current key, or EmptyBuffer when there is
		/// no RSA or DSA key material.
		/// </summary>
		protected byte[] WriteSubjectPublicKeyInfo()
		{
			int tmpsize;
			byte[] PublicKey = null;

			// With RawPublicKey false, the output of SavePublic is placed directly in the
			// SubjectPublicKeyInfo slot. The first call with size 0 only fills in the needed size,
			// and the second call writes into the buffer that was sized from it.
			if (FKeyMaterial is TElRSAKeyMaterial)
			{
				(FKeyMaterial as TElRSAKeyMaterial).RawPublicKey = false;
				tmpsize = 0;
				(FKeyMaterial as TElRSAKeyMaterial).SavePublic(ref PublicKey, 0, ref tmpsize);
				SetLength(ref PublicKey, tmpsize);
				(FKeyMaterial as TElRSAKeyMaterial).SavePublic(ref PublicKey, 0, ref tmpsize);
				SetLength(ref PublicKey, tmpsize);
				return PublicKey;
			}
			else if (FKeyMaterial is TElDSAKeyMaterial)
			{
				byte[][] lst = new byte[0][];
				byte[][] TmpLst;
				byte[][] AlgLst = null;
				byte[] P = null, Q = null, G = null, Y = null;

				int pSize = 0, qSize = 0, gSize = 0, ySize = 0;
		        (FKeyMaterial as TElDSAKeyMaterial).ExportPublicKey(ref P, 0, ref pSize, ref Q, 0, ref qSize, ref G, 0, ref gSize, ref Y, 0, ref ySize);
		        SetLength(ref P, pSize);
		        SetLength(ref Q, qSize);
		        SetLength(ref G, gSize);
		        SetLength(ref Y, ySize);
		        (FKeyMaterial as TElDSAKeyMaterial).ExportPublicKey(ref P, 0, ref pSize, ref Q, 0, ref qSize, ref G, 0, ref gSize, ref Y, 0, ref ySize);

				TmpLst = new byte[2][];
				SetLength(ref lst, 2);

				SetLength(ref AlgLst, 3);
				AlgLst[0] = WriteInteger(P, (byte) 2);
				AlgLst[1] = WriteInteger(Q, (byte) 2);
				AlgLst[2] = WriteInteger(G, (byte) 2);

				TmpLst[0] = WriteOID((byte[])SB_CERT_OID_DSA);
				TmpLst[1] = WriteSequence(AlgLst);

				lst[0] = WriteSequence(TmpLst);
				lst[1] = WriteBitString(WriteInteger(Y, (byte) 2));

				return WriteSequence(lst);
			}
			else
			{
				return EmptyBuffer;
			}
		}
		
		/// <summary>
		/// Builds the attribute block: one SEQUENCE { OID, SET of values } per attribute, plus one
		/// extra extensions-request entry when any extension is flagged in Included. The whole
		/// block is wrapped by WriteA0, which is the tag InternalLoadFromBuffer expects in the
		/// fourth field.
		/// </summary>
		protected byte[] WriteAttributes()
		{
			byte[][] lst = new byte[0][];
			SetLength(ref lst, FAttributes.Count);

			byte[][] LstTmp = new byte[0][];
			SetLength(ref LstTmp, 1);

			byte[][] TmpLst = new byte[0][];
			SetLength(ref TmpLst, 2);

			int i;
			{
				var __ForEndI = (FAttributes.Count - 1);
				for(i = 0; i <= __ForEndI; i++)
				{
					TmpLst[0] = WriteOID(FAttributes[i]);
					// LstTmp is resized to this attribute's value count, so an attribute with two
					// values makes a SET of two elements.
					SetLength(ref LstTmp, FAttributes.get_Values(i).Count);
					int __ForEndJ;
					int j;
					{
						__ForEndJ = FAttributes.get_Values(i).Count - 1;
						for(j = 0; j <= __ForEndJ; j++)
							LstTmp[j] = FAttributes.get_Values(i)[j] as byte[];
					}
					TmpLst[1] = WriteSet(LstTmp);
					lst[i] = WriteSequence(TmpLst);
				}
			}
			
			// The extra slot is added at the end of lst, and WriteExtensions fills that last
			// position.
			if (FExtensions.Included != 0)
			{
				int lstLen = lst == null ? 0 : lst.Length;
				SetLength(ref lst, lstLen + 1);
				SetLength(ref LstTmp, 1);
				WriteExtensions(TmpLst, LstTmp, lst);
			}

			return WriteA0(lst);
		}

		/// <summary>
		/// Only SB_CERT_ALGORITHM_ID_RSA goes to SignRSA; any other algorithm id, including
		/// unknown, is sent to SignDSA.
		/// </summary>
		protected byte[] Sign(byte[] S)
		{
			byte[] result;
			if (FAlgorithm == SB_CERT_ALGORITHM_ID_RSA)
				result = SignRSA(S);
			else
				result = SignDSA(S);

			return result;
		}
		
		/// <summary>
		/// RSA path: hashes S with the digest implied by FSignAlgorithm, then signs that hash with
		/// the algorithm prefix added. It throws if that digest is not supported.
		/// </summary>
		protected byte[] SignRSA(byte[] S)
		{
			// calculate the hash value
			int al = GetHashAlgorithmBySigAlgorithm(FSignAlgorithm);
			if (!TElHashFunction.IsAlgorithmSupported(al, (TElCustomCryptoProvider)null)) {
      			throw new EElCertificateRequestException("Invalid public key algorithm");
			}
			TElHashFunction h;
			h = new TElHashFunction(al, (TElCustomCryptoProvider)null);
			byte[] tmp;
			try
			{
			    h.Update(S, 0, S == null ? 0 : S.Length);
			    tmp = h.Finish();
			}
			finally
			{
				object temp1 = h;
				FreeAndNil(ref temp1);
			}

			// sign
			TElRSAPublicKeyCrypto c = new TElRSAPublicKeyCrypto();
			int sigSize;
			byte[] sig = null;
			try
			{
			    c.KeyMaterial = FKeyMaterial as TElPublicKeyMaterial;
			    c.InputIsHash = true;
			    c.UseAlgorithmPrefix = true;
			    c.HashAlgorithm = al;
			    // Starting with sigSize 0, the first SignDetached only reports the signature
			    // length; the buffer is then sized and the second call produces the signature.
			    sigSize = 0;
			    c.SignDetached(tmp, 0, tmp == null ? 0 : tmp.Length, ref sig, 0, ref sigSize);
			    SetLength(ref sig, sigSize);
			    c.SignDetached(tmp, 0, tmp == null ? 0 : tmp.Length, ref sig, 0, ref sigSize);
			    SetLength(ref sig, sigSize);
			}
			finally
			{
				object temp1 = c;
				FreeAndNil(ref temp1);
			}
			return sig;
		}
		
		/// <summary>
		/// DSA path: passes the whole input to the signer with InputIsHash false, so the signer
		/// hashes it itself. Unlike SignRSA, FSignAlgorithm is not consulted here.
		/// </summary>
		protected byte[] SignDSA(byte[] S)
		{
			// sign
			TElDSAPublicKeyCrypto c = new TElDSAPublicKeyCrypto();
			int sigSize;
			byte[] sig = null;
			try
			{
			    c.KeyMaterial = FKeyMaterial as TElPublicKeyMaterial;
			    c.InputIsHash = false;
			    sigSize = 0;
			    c.SignDetached(S, 0, S == null ? 0 : S.Length, ref sig, 0, ref sigSize);
			    SetLength(ref sig, sigSize);
			    c.SignDetached(S, 0, S == null ? 0 : S.Length, ref sig, 0, ref sigSize);
			    SetLength(ref sig, sigSize);
			}
			finally
			{
				object temp1 = c;
				FreeAndNil(ref temp1);
			}
			return sig;
		}
		
		/// <summary>
		/// Looks for the standard or alternative extensions-request attribute and parses only its
		/// first value. That value must be exactly one SEQUENCE whose items are Extension SEQUENCEs
		/// of OID, optional BOOLEAN and OCTET STRING. Items that don't match this shape are skipped
		/// silently instead of raising an error.
		/// </summary>
		protected void ProcessAttributes()
		{
			int i;
			bool crit;
			byte[] value;
			byte[] extnValue;

			var __ForEndI = FAttributes.Count - 1;
			for(i = 0; i <= __ForEndI; i++)
			{
				if (CompareContent(FAttributes[i], SB_OID_CERT_EXTENSIONS)
                     || CompareContent(FAttributes[i], SB_OID_CERT_EXTENSIONS_MS))
				{
					var t = new TElASN1ConstrainedTag();
					TElExtensionReader er = new TElExtensionReader(FExtensions, false);
					try
					{
					    value = FAttributes.get_Values(i)[0] as byte[];
					    if (t.LoadFromBuffer(value))
					    {
					        if ((t.Count == 1) && t.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
					        {
					            TElASN1ConstrainedTag Tag = t.GetField(0) as TElASN1ConstrainedTag;
					            var __ForEndK = Tag.Count - 1;
					            int k;
					            {
					                for(k = 0; k <= __ForEndK; k++)
					                {
					                    if (Tag.GetField(k).CheckType(SB_ASN1_SEQUENCE, true))
					                    {
					                        var tag2 = Tag.GetField(k) as TElASN1ConstrainedTag;
					                        int j = 0;
					                        if ((j < tag2.Count) && tag2.GetField(j).CheckType(SB_ASN1_OBJECT, false))
					                        {
					                            value = (tag2.GetField(j) as TElASN1SimpleTag).Content;
					                            j++;
					                            if ((j < tag2.Count) && tag2.GetField(j).CheckType(SB_ASN1_BOOLEAN, false))
					                            {
					                                byte[] critContent = (tag2.GetField(j) as TElASN1SimpleTag).Content;
					                                // Critical is true only for a one-byte BOOLEAN equal
					                                // to 0xFF. Any other content, or a missing BOOLEAN,
					                                // counts as not critical.
					                                crit = (critContent == null ? 0 : critContent.Length) == 1 && critContent[0] == 0xFF;
					                                j++;
					                            }
					                            else
					                                crit = false;

					                            // An extension is passed to the reader only when its
					                            // OCTET STRING value is present; an OID without a
					                            // value is ignored.
					                            if ((j < tag2.Count) && tag2.GetField(j).CheckType(SB_ASN1_OCTETSTRING, false))
					                            {
					                                extnValue = (tag2.GetField(j) as TElASN1SimpleTag).Content;
					                                er.ParseExtension(value, crit, extnValue);
					                            }
					                        }
					                    }
					                }
					            }
					        }
					    }
					}
					finally
					{
						object temp1 = t;
						FreeAndNil(ref temp1);
						temp1 = er;
						FreeAndNil(ref temp1);
					}
				}
			}
		}
		
		protected int GetPublicKeySize()
		{
			// Bit length of the key, or 0 before any key has been loaded or generated.
			return FKeyMaterial != null ? FKeyMaterial.Bits : 0;
		}
		
		/// <summary>
		/// Comes from the parsed signature parameters, so it is unknown until a load (including the
		/// reparse at the end of Generate) has run.
		/// </summary>
		protected int GetSignatureAlgorithm()
		{
			return FSigParams != null ? (FSigParams as TElEncryptionParameters).Algorithm : SB_CERT_ALGORITHM_ID_UNKNOWN;
		}
		
		/// <summary>
		/// Builds public-only key material from the key bytes found in the SubjectPublicKeyInfo BIT
		/// STRING. Returns null for parameter types other than RSA and DSA.
		/// </summary>
		protected TElKeyMaterial EncParamsToKeyMaterial(byte[] KeyBlob, object EncParams)
		{
			TElKeyMaterial result;
			byte[] RawKey;

			if (EncParams is TElRSAEncryptionParameters)
			{
				result = new TElRSAKeyMaterial();
				(result as TElRSAKeyMaterial).RawPublicKey = true;
				(result as TElRSAKeyMaterial).LoadPublic(KeyBlob, 0, KeyBlob == null ? 0 : KeyBlob.Length);
			}
			else if (EncParams is TElDSAEncryptionParameters)
			{
				result = new TElDSAKeyMaterial();
				TElDSAEncryptionParameters dsaEncParams = EncParams as TElDSAEncryptionParameters;
				TElASN1ConstrainedTag t = new TElASN1ConstrainedTag();
				try
				{
				    // The DSA public value may be DER-wrapped as a single INTEGER. If so, its
				    // content is taken; otherwise the blob is used as raw Y.
				    if (t.LoadFromBuffer(KeyBlob, 0, KeyBlob == null ? 0 : KeyBlob.Length) 
					    && (t.Count == 1)
	                    && (t.GetField(0).CheckType(SB_ASN1_INTEGER, false)))
				    {
				        RawKey = (t.GetField(0) as TElASN1SimpleTag).Content;
				    }
				    else
				    {
				        RawKey = KeyBlob;
				    }
				}
				finally
				{
					object temp1 = t;
					FreeAndNil(ref temp1);
				}
				(result as TElDSAKeyMaterial).ImportPublicKey(dsaEncParams.P, 0, dsaEncParams.P == null ? 0 : dsaEncParams.P.Length, 
					dsaEncParams.Q, 0, dsaEncParams.Q == null ? 0 : dsaEncParams.Q.Length, dsaEncParams.G, 0,
					dsaEncParams.G == null ? 0 : dsaEncParams.G.Length, RawKey, 0, RawKey == null ? 0 : RawKey.Length);
			}
			else
			{
				result = null;
			}

			return result;
		}
		
		/// <summary>
		/// When bit 1 of Options is set, sets the subject key identifier flag and uses the SHA-1
		/// digest of the SavePublic output as the identifier. It must run before
		/// WriteCertificateRequest so the extension ends up in the attributes.
		/// </summary>
		protected void SetupExtensions()
		{
			byte[] PublicKey = null;
			int tmpSize;
			if (((1 & Options) == 1) && (FKeyMaterial is TElPublicKeyMaterial))
			{
				FExtensions.Included |= EXT_INCLUDED_SUBJECTKEYIDENTIFIER;
				tmpSize = 0;
				(FKeyMaterial as TElPublicKeyMaterial).SavePublic(ref PublicKey, 0, ref tmpSize);
				SetLength(ref PublicKey, tmpSize);
				(FKeyMaterial as TElPublicKeyMaterial).SavePublic(ref PublicKey, 0, ref tmpSize);
				
				TElHashFunction h = new TElHashFunction(SB_ALGORITHM_DGST_SHA1, (TElCustomCryptoProvider)null);
				try
				{
					h.Update(PublicKey, 0, tmpSize);
				    FExtensions.SubjectKeyIdentifier.KeyIdentifier = h.Finish();
				}
				finally
				{
					object temp1 = h;
					FreeAndNil(ref temp1);
				}
			}
		}

		#region Public
		/// <summary>
		/// Frees the owned name, attributes, extensions, key material and signature parameters
		/// once; FDisposed stops a second call from freeing again. base.Dispose runs in finally,
		/// even if freeing throws.
		/// </summary>
		protected override void Dispose(bool Disposing) 
		{ 
			if (!FDisposed) 
			{
				try
				{
					if (Disposing)
					{
						object temp1 = FExtensions;
						FreeAndNil(ref temp1);
						FExtensions = temp1 as TElCertificateExtensions;
						temp1 = FName;
						FreeAndNil(ref temp1);
						FName = temp1 as TElRelativeDistinguishedName;
						temp1 = FAttributes;
						FreeAndNil(ref temp1);
						FAttributes = temp1 as TElPKCS7Attributes;
						if (FKeyMaterial != null)
						{
							temp1 = FKeyMaterial;
							FreeAndNil(ref temp1);
							FKeyMaterial = temp1 as TElKeyMaterial;
						}
						
						if (FSigParams != null)
						{
							FreeAndNil(ref FSigParams);
						}
						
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
		/// Owner is accepted for component-style construction but is not kept. Key material and
		/// signature parameters start null until Generate or a load.
		/// </summary>
		public TElCertificateRequest(System.ComponentModel.Component Owner)
		{
			FName = new TElRelativeDistinguishedName();
			FAttributes = new TElPKCS7Attributes();
			FExtensions = new TElCertificateExtensions();
			FDisposed = false;
			
			FKeyMaterial = null;
			FSigParams = null;

			FOptions = 0;
		}

		public TElCertificateRequest() : this((System.ComponentModel.Component)null)
		{
		}
					
		/// <summary>
		/// Returns 0 when the file cannot be opened or its contents parse neither as DER nor as
		/// PEM, because every exception is swallowed.
		/// </summary>
		public static int DetectCertReqFileFormat(string FileName)
		{
			int result = 0;

			try
			{
				FileStream fs = new FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.Read);
				try
				{
				    result = DetectCertReqFileFormat(fs);
				}
				finally
				{
					fs.Close();
				}
			}
			catch
			{
			}

			return result;
		}
		
		/// <summary>
		/// Copies the rest of the stream into memory and puts the caller's position back, so
		/// detection doesn't move the stream. It tries DER first (returns 1), then PEM (returns 2),
		/// and returns 0 if both fail.
		/// </summary>
		public static int DetectCertReqFileFormat(System.IO.Stream Stream)
		{
			int result = 0;
			var ms = new MemoryStream();

			try
			{
				int pos = (int)(Stream.Position);
				CopyStream(Stream, ms, Stream.Length - Stream.Position);
				ms.Position = 0;
				Stream.Position = pos;
				var c = new TElCertificateRequest(null);
				try
				{
					try
					{
						// A load that throws is taken to mean the format did not match; the next
						// attempt starts again from position 0.
						c.LoadFromStream(ms, 0);
						result = SB_CERTIFICATE_FILE_FORMAT_DER;
						return result;
					}
					catch
					{
					}
					
					ms.Position = 0;
					try
					{
						c.LoadFromStreamPEM(ms, 0);
						result = SB_CERTIFICATE_FILE_FORMAT_PEM;
						return result;
					}
					catch
					{
					}
				}
				finally
				{
					object temp1 = c;
					FreeAndNil(ref temp1);
				}
			}
			finally
			{
				ms.Close();
			}

			return result;
		}
		
		/// <summary>
		/// Accepts Base64 (Unicode or plain) or raw DER. For Base64, the decode buffer is sized to
		/// the input length, which is an upper bound, and size is set to the decoded length. The
		/// buffer must hold exactly one top-level SEQUENCE, or RaiseE throws after ClearInfo has
		/// already emptied the object.
		/// </summary>
		public void LoadFromBuffer(byte[] Buffer)
		{
			int size;
			byte[] decoded = null;

			CheckLicenseKey();

			if (IsBase64UnicodeSequence(Buffer))
			{
				size = Buffer == null ? 0 : Buffer.Length;
				SetLength(ref decoded, size);
				Base64UnicodeDecode(Buffer, ref decoded, ref size);
			}
			else if (IsBase64Sequence(Buffer))
			{
				size = Buffer == null ? 0 : Buffer.Length;
				SetLength(ref decoded, size);
				Base64Decode(Buffer, ref decoded, ref size);
			}
			else
			{
				decoded = Buffer;
				size = Buffer == null ? 0 : Buffer.Length;
			}

			ClearInfo();
			var t = new TElASN1ConstrainedTag();
			try
			{
			    if (t.LoadFromBuffer(decoded, 0, size))
			    {
			        if ((t.Count == 1) && t.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
			        {
			            InternalLoadFromBuffer(t.GetField(0) as TElASN1ConstrainedTag, decoded);
			        }
			        else
			        {
			        	RaiseE();
			        }
			    }
			    else
			    {
			    	RaiseE();
			    }
			}
			finally
			{
				object temp1 = t;
				FreeAndNil(ref temp1);
			}

			// FSource is set only after a successful parse, so it holds the decoded DER and not
			// the Base64 text.
			FSource = CloneBuffer(decoded);
		}
		
		/// <summary>
		/// Decodes the PEM armour and passes the payload to LoadFromBuffer; any nonzero Decode
		/// result throws.
		/// </summary>
		public void LoadFromBufferPEM(byte[] Buffer)
		{
			int pos = 0;
			byte[] ResultBuffer = null;
			string header = null;
			
			if (Decode(Buffer, ref ResultBuffer, "", ref pos, ref header) != 0)
			{
				throw new EElCertificateRequestException("Invalid PEM data");
			}

			LoadFromBuffer(ResultBuffer);
		}
		
		/// <summary>
		/// A Count of 0 means read everything from the current position to the end of the stream.
		/// </summary>
		public void LoadFromStream(System.IO.Stream Stream, [DefaultParameterValue(0)] int Count)
		{
			if (Count == 0)
				Count = (int)(Stream.Length - Stream.Position);
			byte[] Buffer = null;
			SetLength(ref Buffer, Count);

  			Stream.Read(Buffer, 0, Buffer == null ? 0 : Buffer.Length);

   			LoadFromBuffer(Buffer);
		}
		
		public void LoadFromStreamPEM(System.IO.Stream Stream, [DefaultParameterValue(0)] int Count)
		{
			if (Count == 0)
				Count = (int)(Stream.Length - Stream.Position);
			byte[] Buffer = null;
			SetLength(ref Buffer, Count);

  			Stream.Read(Buffer, 0, Buffer == null ? 0 : Buffer.Length);

   			LoadFromBufferPEM(Buffer);
		}
		
		/// <summary>
		/// Throws for key algorithms other than RSA and DSA, after the old key material has already
		/// been freed. After signing, the request is parsed again to set the fields, but that load
		/// replaces the key material with a public-only copy. The clone made beforehand is put back
		/// so the secret key can still be saved.
		/// </summary>
		public void Generate(int PublicKeyAlgorithm, int Bits, int SignatureAlgorithm)
		{
			CheckLicenseKey();
			
			if (FKeyMaterial != null)
			{
				object temp1 = FKeyMaterial;
				FreeAndNil(ref temp1);
				FKeyMaterial = temp1 as TElKeyMaterial;
			}
			
			if (PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSA)
				FKeyMaterial = new TElRSAKeyMaterial();
			else if (PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_DSA)
				FKeyMaterial = new TElDSAKeyMaterial();
			else
				throw new EElCertificateRequestException("Invalid public key algorithm");
			
			FKeyMaterial.Generate(Bits);
			SetupExtensions();

			FSignAlgorithm = SignatureAlgorithm;
			FAlgorithm = PublicKeyAlgorithm;

			byte[] a = WriteCertificateRequest();
			SetLength(ref FSource, a == null ? 0 : a.Length);
			Move(a as Array, 0, FSource as Array, 0, FSource == null ? 0 : FSource.Length);
			
			TElKeyMaterial km = FKeyMaterial.Clone();
			LoadFromBuffer(a);
			FKeyMaterial = km;
		}
		
		/// <summary>
		/// Writes the DER form held in FSource; this is empty if nothing has been generated or
		/// loaded.
		/// </summary>
		public void SaveToStream(System.IO.Stream Stream)
		{
			byte[] a;

			SaveToBuffer(out a);

			Stream.Write(a, 0, a == null ? 0 : a.Length);
		}
		
		public void SaveKeyToStream(System.IO.Stream Stream)
		{
			byte[] a;
			
			GetPrivateKey(out a);

			Stream.Write(a, 0, a == null ? 0 : a.Length);
		}
		
		/// <summary>
		/// A size of -1 tells the ref overload to allocate the buffer itself.
		/// </summary>
		public bool SaveToBuffer(out byte[] Buffer)
		{
			int size = -1;
			Buffer = null;
			return SaveToBuffer(ref Buffer, ref size);
		}
		
		/// <summary>
		/// When Size is -1 the buffer is allocated to fit. Otherwise a Size that is too small gets
		/// the required length and false: with 300 bytes stored and Size 100, Size becomes 300 and
		/// nothing is copied. With Size 500, Size becomes 300, 300 bytes are copied, and the result
		/// is true.
		/// </summary>
		public bool SaveToBuffer(ref byte[] Buffer, ref int Size)
		{
			CheckLicenseKey();
			if ((Size < (FSource == null ? 0 : FSource.Length)) && (Size != -1))
			{
				Size = FSource == null ? 0 : FSource.Length;
				return false;
			}
			else
			{
				if (Size == -1)
				{
					Size = FSource == null ? 0 : FSource.Length;
					SetLength(ref Buffer, Size);
				}
				else
					Size = FSource == null ? 0 : FSource.Length;
				Move(FSource as Array, 0, Buffer as Array, 0, Size);
				return true;
			}
		}
		
		public bool SaveToBufferPEM(out byte[] Buffer)
		{
			int size = -1;
			Buffer = null;
			return SaveToBufferPEM(ref Buffer, ref size);
		}
		
		/// <summary>
		/// PEM label is NEW CERTIFICATE REQUEST, with no encryption; Encode takes the same Buffer
		/// and Size negotiation as the DER overload.
		/// </summary>
		public bool SaveToBufferPEM(ref byte[] Buffer, ref int Size)
		{
			byte[] t;
			SaveToBuffer(out t);
			return Encode(t, ref Buffer, ref Size, "NEW CERTIFICATE REQUEST", false, "");
		}
		
		/// <summary>
		/// The first call with size 0 gets the PEM length, the buffer is sized, and the second call
		/// fills it.
		/// </summary>
		public void SaveToStreamPEM(System.IO.Stream Stream)
		{
			int tempSize = 0;
			byte[] tempBuffer = null;
			SaveToBufferPEM(ref tempBuffer, ref tempSize);
			SetLength(ref tempBuffer, tempSize);
			SaveToBufferPEM(ref tempBuffer, ref tempSize);
			
			Stream.Write(tempBuffer, 0, tempSize);
		}
		
		public void SaveKeyToStreamPEM(System.IO.Stream Stream, string Passphrase)
		{
			int tempSize = 0;
			byte[] tempBuffer = null;
			SaveKeyToBufferPEM(ref tempBuffer, ref tempSize, Passphrase);
			SetLength(ref tempBuffer, tempSize);
			SaveKeyToBufferPEM(ref tempBuffer, ref tempSize, Passphrase);
			
			Stream.Write(tempBuffer, 0, tempSize);
		}
		
		/// <summary>
		/// Sizes the buffer with a first call, then fills it and trims to the final length.
		/// </summary>
		public bool SaveKeyToBufferPEM(out byte[] Buffer, string Passphrase)
		{
			Buffer = null;
			SetLength(ref Buffer, 0);
			int i = 0;
			SaveKeyToBufferPEM(ref Buffer, ref i, Passphrase);
			SetLength(ref Buffer, i);
			bool result = SaveKeyToBufferPEM(ref Buffer, ref i, Passphrase);
			SetLength(ref Buffer, i);
			return result;
		}
		
		/// <summary>
		/// Returns false without writing when there is no secret key to save. The PEM label follows
		/// the key algorithm, and encryption is used only for a non-empty passphrase.
		/// </summary>
		public bool SaveKeyToBufferPEM(ref byte[] Buffer, ref int Size, string Passphrase)
		{
			byte[] sbKeyBlob = null;
			int SBKeyBlobSize = 0;
			
			bool result = false;
			SaveKeyToBuffer(ref sbKeyBlob, ref SBKeyBlobSize);
			if (SBKeyBlobSize == 0) 
				return result;
			SetLength(ref sbKeyBlob, SBKeyBlobSize);
			SaveKeyToBuffer(ref sbKeyBlob, ref SBKeyBlobSize);
			SetLength(ref sbKeyBlob, SBKeyBlobSize);

			string sbPEM;
			if (FAlgorithm == SB_CERT_ALGORITHM_ID_RSA) sbPEM = "RSA PRIVATE KEY";
			else if (FAlgorithm == SB_CERT_ALGORITHM_ID_DSA) sbPEM = "DSA PRIVATE KEY";
			else sbPEM = "PRIVATE KEY";
			bool sbEnc = (Passphrase != null ? Passphrase.Length : 0) > 0;
			result = Encode(sbKeyBlob, ref Buffer, ref Size, sbPEM, sbEnc, Passphrase);
			return result;
		}
		
		public int SaveKeyToBufferPVK(out byte[] Buffer, string Password, [DefaultParameterValue(true)] bool UseStrongEncryption)
		{
			int i = 0;
			Buffer = null;
			SaveKeyToBufferPVK(ref Buffer, ref i, Password, UseStrongEncryption);
			SetLength(ref Buffer, i);
			int result = SaveKeyToBufferPVK(ref Buffer, ref i, Password, UseStrongEncryption);
			SetLength(ref Buffer, i);
			return result;
		}
		
		/// <summary>
		/// PVK output is header, then salt, then the key blob. The blob is converted to the
		/// platform key blob format first, and a blob shorter than 8 bytes is rejected. If Size is
		/// too small, it is set to the needed length and SB_CERTIFICATE_ERROR_NOT_ENOUGH_ROOM is
		/// returned, so callers size the buffer and call again. Returns 0 on success.
		/// </summary>
		public unsafe int SaveKeyToBufferPVK(ref byte[] Buffer, ref int Size, string Password, [DefaultParameterValue(true)] bool UseStrongEncryption)
		{
			#region Local Variables
			byte[] sbKeyBlob = null;
			int SBKeyBlobSize = 0;
			byte btype;
			int BlobSize = 0;
			byte[] sbMSKeyBlob = null;
			byte[] Salt = null;
			byte[] Key;
			byte[] NewSBKeyBlob = null;
			TPVKHeader Hdr = new TPVKHeader();
			#endregion
			
			SaveKeyToBuffer(ref sbKeyBlob, ref SBKeyBlobSize);
			if (SBKeyBlobSize == 0)
			{
				return SB_CERTIFICATE_ERROR_INVALID_KEYBLOB;
			}
			SetLength(ref sbKeyBlob, SBKeyBlobSize);
			if (!SaveKeyToBuffer(ref sbKeyBlob, ref SBKeyBlobSize))
			{
				return SB_CERTIFICATE_ERROR_INVALID_KEYBLOB;
			}
			SetLength(ref sbKeyBlob, SBKeyBlobSize);
			// btype 1 marks RSA and 2 marks DSA for WriteMSKeyBlob; other key types return an
			// error.
			if (PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSA)
    			btype = 1;
			else if (PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_DSA)
    			btype = 2;
			else
    			return SB_CERTIFICATE_ERROR_INVALID_PVK_KEYBLOB;
  			BlobSize = 0;
  			WriteMSKeyBlob(sbKeyBlob, ref sbMSKeyBlob, ref BlobSize, btype);
  			SetLength(ref sbMSKeyBlob, BlobSize);
  			if (!WriteMSKeyBlob(sbKeyBlob, ref sbMSKeyBlob, ref BlobSize, btype))
  			{
    			return SB_CERTIFICATE_ERROR_CANNOT_SAVE_MSBLOB;
  			}
  			if (BlobSize < 8)
    			return SB_CERTIFICATE_ERROR_INVALID_PVK_KEYBLOBSIZE;
  			// With a password, 16 more bytes are needed for the salt from GetRandom, so a 600-byte
  			// blob needs 616 bytes plus the header.
  			if ((Password != null ? Password.Length : 0) > 0)
  			{
  				if (Size < (BlobSize + 16 + sizeof(TPVKHeader)))
  				{
  			        Size = BlobSize + 16 + sizeof(TPVKHeader);
  					return SB_CERTIFICATE_ERROR_NOT_ENOUGH_ROOM;
  				}
    			Salt = GetRandom();
		      	// UseStrongEncryption is negated because PVK_DeriveKey's third argument asks for
		      	// the weak key form.
		      	Key = PVK_DeriveKey(BytesOfString(Password), Salt, !UseStrongEncryption);
      			// The first 8 bytes of the blob stay in plain form; only the part after them is
      			// RC4-encrypted and copied back in place.
      			SetLength(ref NewSBKeyBlob, BlobSize - 8);
      			Move(sbMSKeyBlob as Array, 8, NewSBKeyBlob as Array, 0, NewSBKeyBlob == null ? 0 : NewSBKeyBlob.Length);
      			DataEncryptRC4(Key, ref NewSBKeyBlob);
      			Move(NewSBKeyBlob as Array, 0, sbMSKeyBlob as Array, 8, BlobSize - 8);
      			Hdr.encrypted = PVK_ENCRYPT_YES;
      			Hdr.saltlen = PVK_SALTLEN;
  			}
  			else
  			{
				if (Size < (BlobSize + sizeof(TPVKHeader)))
				{
  			        Size = BlobSize + sizeof(TPVKHeader);
					return SB_CERTIFICATE_ERROR_NOT_ENOUGH_ROOM;
				}
      			Hdr.encrypted = PVK_ENCRYPT_NO;
      			Hdr.saltlen = 0;
  			}
  			Hdr.magic = PVK_SIGNATURE;
  			Hdr.reserved = 0;
  			if (btype == 1)
    			Hdr.keytype = PVK_KEYTYPE_RSA;
  			else
    			Hdr.keytype = PVK_KEYTYPE_DSA;
  			Hdr.keylen = (uint)BlobSize;
			Move(StructureToByteArray(Hdr) as Array, 0, Buffer as Array, 0, sizeof(TPVKHeader));
  			// With no password saltlen is 0, so nothing is copied for the salt and the blob
  			// follows the header directly.
  			Move(Salt as Array, 0, Buffer as Array, sizeof(TPVKHeader), (int)Hdr.saltlen);
  			Move(sbMSKeyBlob as Array, 0, Buffer as Array, sizeof(TPVKHeader) + (int)Hdr.saltlen, BlobSize);
  			Size = sizeof(TPVKHeader) + (int)Hdr.saltlen + BlobSize;
  			return 0;
		}
		
		/// <summary>
		/// Writes to the stream only when the second call returns 0. On error the stream is
		/// untouched and the code is returned.
		/// </summary>
		public int SaveKeyToStreamPVK(System.IO.Stream Stream, string Password, [DefaultParameterValue(true)] bool UseStrongEncryption)
		{
			int tempSize = 0;
			byte[] tempBuffer = null;
			SaveKeyToBufferPVK(ref tempBuffer, ref tempSize, Password, UseStrongEncryption);
			SetLength(ref tempBuffer, tempSize);
			int result = SaveKeyToBufferPVK(ref tempBuffer, ref tempSize, Password, UseStrongEncryption);

			if (result == 0)
				Stream.Write(tempBuffer, 0, tempSize);

			return result;
		}
		
		/// <summary>
		/// Hashes the stored CertificationRequestInfo bytes with the digest implied by the parsed
		/// signature algorithm and verifies the signature over that hash. Returns false if the
		/// digest is unsupported, the key type is neither RSA nor DSA, or no key material is
		/// loaded.
		/// </summary>
		public bool ValidateSignature()
		{
			CheckLicenseKey();
			bool result = false;
			int AlgId = GetHashAlgorithmBySigAlgorithm(SignatureAlgorithm);
			TElPublicKeyCrypto h;
			TElPublicKeyCryptoFactory pkcf;
			byte[] hash;
			object temp1;

			if (!TElHashFunction.IsAlgorithmSupported(AlgId, (TElCustomCryptoProvider)null))
				return false;

			TElHashFunction hf = new TElHashFunction(AlgId, (TElCustomCryptoProvider)null);
			try
			{
			    hf.Update(FTBS, 0, FTBS == null ? 0 : FTBS.Length);
			    hash = hf.Finish();
			}
			finally
			{
				temp1 = hf;
				FreeAndNil(ref temp1);
			}

			pkcf = new TElPublicKeyCryptoFactory(null);
			try
			{
				h = pkcf.CreateInstance(FAlgorithm);
			}
			finally
			{
				temp1 = pkcf;
				FreeAndNil(ref temp1);
			}

			if (h is TElRSAPublicKeyCrypto)
			{
				(h as TElRSAPublicKeyCrypto).InputIsHash = true;
				(h as TElRSAPublicKeyCrypto).UseAlgorithmPrefix = true;
			}
			else if (h is TElDSAPublicKeyCrypto)
			{
				(h as TElDSAPublicKeyCrypto).InputIsHash = true;
			}
			else
				h = null;
			
			if ((h != null) && (FKeyMaterial is TElPublicKeyMaterial))
			{
				h.KeyMaterial = FKeyMaterial as TElPublicKeyMaterial;
				result = h.VerifyDetached(hash, 0, hash == null ? 0 : hash.Length, FSignature, 0, FSignature == null ? 0 : FSignature.Length) == TSBPublicKeyVerificationResult.pkvrSuccess;
			}
			return result;
		}

		/// <summary>
		/// Follows the same size negotiation as SaveToBuffer: if either array is too small, both
		/// sizes are set to the needed lengths and false is returned without copying. Returns false
		/// when the key is not RSA.
		/// </summary>
		public bool GetRSAParams(ref byte[] PublicModulus, ref int PublicModulusSize, ref byte[] PublicExponent, ref int PublicExponentSize)
		{
			bool result;
			if (FKeyMaterial is TElRSAKeyMaterial)
			{
				TElRSAKeyMaterial rsakm = FKeyMaterial as TElRSAKeyMaterial;
				if (
					((rsakm.PublicModulus == null ? 0 : rsakm.PublicModulus.Length) > PublicModulusSize) ||
					((rsakm.PublicExponent == null ? 0 : rsakm.PublicExponent.Length) > PublicExponentSize))
				{
					PublicModulusSize = rsakm.PublicModulus == null ? 0 : rsakm.PublicModulus.Length;
					PublicExponentSize = rsakm.PublicExponent == null ? 0 : rsakm.PublicExponent.Length;
					result = false;
				}
				else
				{
					PublicModulusSize = rsakm.PublicModulus == null ? 0 : rsakm.PublicModulus.Length;
					PublicExponentSize = rsakm.PublicExponent == null ? 0 : rsakm.PublicExponent.Length;
					Move(rsakm.PublicModulus as Array, 0, PublicModulus as Array, 0, PublicModulusSize);
					Move(rsakm.PublicExponent as Array, 0, PublicExponent as Array, 0, PublicExponentSize);
					result = true;
				}
			}
			else
				result = false;
			return result;
		}
		
		/// <summary>
		/// Returns true only if PSize was nonzero on entry and the export did not throw. A call
		/// with PSize 0 still runs the export, which lets callers read the needed sizes.
		/// </summary>
		public bool GetDSAParams(ref byte[] P, ref int PSize, ref byte[] Q, ref int QSize, ref byte[] G, ref int GSize, ref byte[] Y, ref int YSize)
		{
			bool result;
			TElDSAKeyMaterial dsakm;

			if (FKeyMaterial is TElDSAKeyMaterial)
			{
				dsakm = FKeyMaterial as TElDSAKeyMaterial;
				try
				{
					result = PSize != 0;
					dsakm.ExportPublicKey(ref P, 0, ref PSize, ref Q, 0, ref QSize, ref G, 0, 
						ref GSize, ref Y, 0, ref YSize);
				}
				catch
				{
					result = false;
				}
			}
			else
				result = false;

			return result;
		}
		
		public bool SaveKeyToBuffer(out byte[] Buffer)
		{
			return GetPrivateKey(out Buffer);
		}
		
		public bool SaveKeyToBuffer(ref byte[] Buffer, ref int Size)
		{
			return GetPrivateKey(ref Buffer, ref Size);
		}
		
		public bool GetPrivateKey(out byte[] Buffer)
		{
			int size = -1;
			Buffer = null;
			return GetPrivateKey(ref Buffer, ref size);
		}
		
		/// <summary>
		/// Size -1 allocates a buffer that fits. Any other Size is passed to SaveSecret, and the
		/// result is true only if Size was positive. A call with Size 0 returns false and leaves
		/// the needed length in Size, which is what the two-pass callers depend on. Missing key
		/// material, no secret part, or an exception all give false.
		/// </summary>
		public bool GetPrivateKey(ref byte[] Buffer, ref int Size)
		{
			bool result;
			if ((FKeyMaterial != null) && (FKeyMaterial as TElPublicKeyMaterial).SecretKey)
			{
				try
				{
					if (Size != -1)
					{
						if (Size > 0)
							result = true;
						else
						    result = false;
						(FKeyMaterial as TElPublicKeyMaterial).SaveSecret(ref Buffer, 0, ref Size);
					}
					else
					{
						Size = 0;
						(FKeyMaterial as TElPublicKeyMaterial).SaveSecret(ref Buffer, 0, ref Size);
						SetLength(ref Buffer, Size);
						(FKeyMaterial as TElPublicKeyMaterial).SaveSecret(ref Buffer, 0, ref Size);
						SetLength(ref Buffer, Size);
						result = true;
					}
				}
				catch
				{
					result = false;
				}
			}
			else
				result = false;

			return result;
		}
		
		#endregion

		#region Properties
		public TElRelativeDistinguishedName Subject
		{
			get { return FName; }
		}

		public TElPKCS7Attributes Attributes
		{
			get { return FAttributes; }
		}

		public int Version
		{
			get { return FVersion; }
			// Version is only written as an INTEGER on the next Generate; changing it does not
			// re-encode FSource.
			set { FVersion = value; }
		}

		public int PublicKeyAlgorithm
		{
			get { return FAlgorithm; }
		}

		public int SignatureAlgorithm
		{
			get { return GetSignatureAlgorithm(); }
		}
		
		public TElCertificateExtensions Extensions
		{
			get { return FExtensions; }
		}

		public int PublicKeySize
		{
			get { return GetPublicKeySize(); }
		}
		
		public short Options
		{
			get { return FOptions; }
			set { FOptions = value; }
		}
		
		#endregion

		private void RaiseE()
		{
			throw new EElCertificateRequestException("Invalid PKCS10 data");
		}

		/// <summary>
		/// Checks the PKCS#10 layout strictly (a SEQUENCE of info, algorithm and BIT STRING, with
		/// an info SEQUENCE of four fields) and raises on any mismatch. The version is taken from
		/// the first content byte of the INTEGER.
		/// </summary>
		private void InternalLoadFromBuffer(TElASN1ConstrainedTag Root, byte[] BinaryBuf)
		{
            if (!Root.CheckType(SB_ASN1_SEQUENCE, true) || (Root.Count != 3))
            {
            	RaiseE();
            }

            if (!Root.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
            {
            	RaiseE();
            }

            TElASN1ConstrainedTag CertificateInfo = Root.GetField(0) as TElASN1ConstrainedTag;

            if (((CertificateInfo.Count != 4)
                || (!CertificateInfo.GetField(0).CheckType(SB_ASN1_INTEGER, false)))
                || (!CertificateInfo.GetField(1).CheckType(SB_ASN1_SEQUENCE, true)))
            {
            	RaiseE();
            }
            
            if ((!CertificateInfo.GetField(2).CheckType(SB_ASN1_SEQUENCE, true))
                || (!CertificateInfo.GetField(3).CheckType(160, true)))
            {
            	RaiseE();
            }

            byte[] temp = (CertificateInfo.GetField(0) as TElASN1SimpleTag).Content;
            if ((temp == null ? 0 : temp.Length) > 0)
                FVersion = temp[0];
            else
                FVersion = 0;
           	FName.LoadFromTag(CertificateInfo.GetField(1) as TElASN1ConstrainedTag, false);
           	
            TElASN1ConstrainedTag PublicKey = CertificateInfo.GetField(2) as TElASN1ConstrainedTag;
            if (PublicKey.Count != 2)
            {
            	RaiseE();
            }
            if (!PublicKey.GetField(0).CheckType(SB_ASN1_SEQUENCE, true))
            {
            	RaiseE();
            }
            TElEncryptionParameters EncParams = null;
            ReadAlgorithmIdentifier(PublicKey.GetField(0) as TElASN1ConstrainedTag, ref EncParams);
            
            if (!PublicKey.GetField(1).CheckType(SB_ASN1_BITSTRING, false))
            {
            	RaiseE();
            }
            
            temp = (PublicKey.GetField(1) as TElASN1SimpleTag).Content;
            // The first byte of BIT STRING content is dropped only when it is zero, so content 00
            // 30 82 ... keeps 30 82 ... as the key.
            if (((temp == null ? 0 : temp.Length) > 0) && (temp[0] == 0)) 
				temp = CloneBuffer(temp, 1, (temp == null ? 0 : temp.Length) - 1);
            if (EncParams != null)
            {
            	if (FKeyMaterial != null)
            	{
            	    object temp1 = FKeyMaterial;
            		FreeAndNil(ref temp1);
            		FKeyMaterial = temp1 as TElKeyMaterial;
            	}
            	FKeyMaterial = EncParamsToKeyMaterial(temp, EncParams);
            	FAlgorithm = EncParams.Algorithm;
            	object temp2 = EncParams;
            	FreeAndNil(ref temp2);
            	EncParams = temp2 as TElEncryptionParameters;
            }
            else
            	FAlgorithm = SB_CERT_ALGORITHM_ID_UNKNOWN;

            FPublicKey = temp;
           	SBPKCS7.__Global.ProcessAttributes(CertificateInfo.GetField(3), FAttributes);
           	ProcessAttributes();
           	
           	// Copies the raw info bytes by their offset and size inside BinaryBuf, so signature
           	// checks hash exactly what was signed and not a re-encoding.
           	SetLength(ref FTBS, (int)Root.GetField(0).TagSize);
           	Move(BinaryBuf as Array, (int)Root.GetField(0).TagOffset, FTBS as Array, 0, FTBS == null ? 0 : FTBS.Length);
           
           	if (!Root.GetField(1).CheckType(SB_ASN1_SEQUENCE, true))
           	{
           		RaiseE();
           	}
           	
           	if (FSigParams != null)
           	{
           		FreeAndNil(ref FSigParams);
           	}

           	TElEncryptionParameters sigParams = null;
           	ReadAlgorithmIdentifier(Root.GetField(1) as TElASN1ConstrainedTag, ref sigParams);
           	FSigParams = sigParams;

            if (!Root.GetField(2).CheckType(SB_ASN1_BITSTRING, false))
            {
            	RaiseE();
            }

            temp = (Root.GetField(2) as TElASN1SimpleTag).Content;
            // The same leading-zero trim is applied to the signature BIT STRING before it is
            // stored.
            if (((temp == null ? 0 : temp.Length) > 0) && (temp[0] == 0)) 
				temp = CloneBuffer(temp, 1, (temp == null ? 0 : temp.Length) - 1);
            FSignature = temp;
		}

  		/// <summary>
  		/// Fills the last slot of Lst with SEQUENCE { extensions OID, SET { encoded extensions } }.
  		/// The OID is the alternative one when the CERTREQ_USE_ID_CERT_EXTENSIONS_MS option bit is
  		/// set.
  		/// </summary>
  		private void WriteExtensions(byte[][] TmpLst, byte[][] SetLst, byte[][] Lst)
  		{
			var w = new TElExtensionWriter(FExtensions, false);
			try
			{
			    if ((Options & CERTREQ_USE_ID_CERT_EXTENSIONS_MS) == CERTREQ_USE_ID_CERT_EXTENSIONS_MS)
			        TmpLst[0] = WriteOID((byte[])SB_OID_CERT_EXTENSIONS_MS);
			    else 
			        TmpLst[0] = WriteOID((byte[])SB_OID_CERT_EXTENSIONS);
			    SetLst[0] = w.WriteExtensions();
			    TmpLst[1] = WriteSet(SetLst);
			    Lst[Lst.Length - 1] = WriteSequence(TmpLst);
			}
			finally
			{
				object temp1 = w;
				FreeAndNil(ref temp1);
			}
  		}

  		/// <summary>
  		/// 16 random bytes, the same length as PVK_SALTLEN, used as the PVK salt.
  		/// </summary>
  		private byte[] GetRandom()
		{
			byte[] result = null;
			SetLength(ref result, 16);
			SBRndGenerate(ref result, result == null ? 0 : result.Length);
			return result;
		}
		
		/// <summary>
		/// Encrypts Buffer with RC4 under Key through a temporary array and copies the result back,
		/// so the caller's array is changed in place and keeps its length.
		/// </summary>
		private void DataEncryptRC4(byte[] Key, ref byte[] Buffer)
		{
			TRC4Context c = new TRC4Context();
			Initialize(ref c, Key);
			byte[] tmp = null;
			Encrypt(ref c , Buffer, ref tmp, (uint)(Buffer == null ? 0 : Buffer.Length));
			Move(tmp as Array, 0, Buffer as Array, 0, Buffer == null ? 0 : Buffer.Length);
		}
	}
	#endregion



}

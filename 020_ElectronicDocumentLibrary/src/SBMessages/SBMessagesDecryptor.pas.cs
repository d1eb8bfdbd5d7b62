/*
 * Decrypts PKCS#7 messages in two ways. EnvelopedData is opened with a recipient certificate found
 * in CertStorage. EncryptedData is opened with a caller-supplied symmetric key. Each public
 * Decrypt parses the input into a TElPKCS7Message, checks its content type, obtains a key, and
 * hands the encrypted content to DecryptContent, which streams it through a symmetric decryptor
 * into a buffer or a Stream. Recipient identifiers are copied into FCertIDs before the certificate
 * search, so OnCertIDs and CertIDs can show them even when no matching certificate is found.
 * Results are integer codes, with 0 meaning success.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using SBPKCS7;
using SBX509;
using SBUtils;
using QUABELIO;
using SBASN1Tree;
using SBASN1Common;
using SBConstants;
using SBCustomCertStorage;
using SBCryptoProv;
using SBRDN;
using SBSymmetricCrypto;
using SBTypes;
using SBSymmetric;
using SBPGPKeys;
namespace SBMessages
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public partial class TElMessageDecryptor : TElMessageProcessor
	{
		/// <summary>
		/// Certificates searched for a recipient match; while this is null, envelope decryption
		/// returns 8194 after the recipient IDs have been extracted.
		/// </summary>
		private TElMemoryCertStorage FCertStorage;
		/// <summary>
		/// Set by DecryptContent from the content-encryption OID, so it describes the last content
		/// attempted even if decryption then failed.
		/// </summary>
		private int FAlgorithm;
		/// <summary>
		/// Key length in bits, taken from the raw key (a 16-byte key gives 128); it is 0 when only
		/// imported key material is used.
		/// </summary>
		private int FBitsInKey;
		/// <summary>
		/// Index into FCertStorage of the certificate that decrypted the last envelope; reset to -1
		/// at the start of each call and set only on success.
		/// </summary>
		private int FUsedCertificate;
		/// <summary>
		/// Deep copies of the recipient issuer/serial pairs from the last enveloped message, owned
		/// by this object and freed in Dispose.
		/// </summary>
		private ArrayList FCertIDs;
		private TSBCertIDsEvent FOnCertIDs;

		/// <summary>
		/// Decrypts every encrypted content part in order into OutBuffer, or into OutStream when
		/// one is given. Either Key or a caller-owned KeyMaterial supplies the key. Any exception,
		/// including a user cancel raised from progress, is caught and reported as false.
		/// </summary>
		protected bool DecryptContent(TElPKCS7EncryptedContent Content, byte[] Key, TElSymmetricKeyMaterial KeyMaterial, ref byte[] OutBuffer, ref int OutSize, Stream OutStream = null)
		{
			bool result = false;
			byte[] P = null;
			byte[] InBuf = null;
			byte[] OutBuf = null;
			long Size = 0;
			int i;
			int Count;
			int OutCount;
			long Current;
			long Count2;
			object Obj;
			// Buffer mode only: when the total encrypted size exceeds OutSize, OutSize is set to
			// that total and false is returned before any work. For example, parts of 100 and 60
			// bytes with OutSize 150 give OutSize 160.
			if (OutStream == null)
			{
				Size = 0;
				for (i = 0, Count = Content.EncryptedContentPartCount - 1; i <= Count; i++)
				{
					Size += Content[i].Size;
				}
				if (Size > OutSize)
				{
					OutSize = (int) Size;
					return result;
				}
			}
			int Alg = SBUtils.__Global.GetAlgorithmByOID(Content.ContentEncryptionAlgorithm, false);
			FAlgorithm = Alg;
			// Key is null on the imported-key path, which gives 0 bits.
			FBitsInKey = (Key != null ? Key.Length : 0) * 8;
			bool KeyMatExists = KeyMaterial != null;
			result = false;
			try
			{
				TElSymmetricCryptoFactory cf = new TElSymmetricCryptoFactory();
				TElSymmetricCrypto Decryptor;
				try
				{
					TSBSymmetricCryptoMode Mode;
					// Algorithm 28673 is created in default mode and later given an empty IV;
					// every other algorithm uses CBC.
					if (Alg != 28673) Mode = TSBSymmetricCryptoMode.cmCBC;
					else Mode = TSBSymmetricCryptoMode.cmDefault;
					Decryptor = cf.CreateInstance(Content.ContentEncryptionAlgorithm, Mode);
				}
				finally
				{
					// The factory is needed only to create the instance and is freed whether
					// creation succeeded or threw.
					Obj = cf;
					SBUtils.__Global.FreeAndNil(ref Obj);
					cf = Obj as TElSymmetricCryptoFactory;
				}
				if (Decryptor != null)
				{
					try
					{
						// Key material built here is owned by this method and freed in the finally
						// below; material passed in by the caller is used as is and left for the
						// caller to free.
						if (KeyMaterial == null)
							KeyMaterial = new TElSymmetricKeyMaterial((TElCustomCryptoProvider) null);
						try
						{
							// Key and IV are set only on material built here; caller-supplied
							// material already carries them.
							if (!KeyMatExists)
							{
								KeyMaterial.Key = Key;
								if ((Alg != 28673) && (Alg != 28676))
								{
									// The IV is the last BlockSize bytes of the algorithm
									// parameters. With block size 16 and 18 bytes of parameters,
									// bytes 2 to 17 are copied. Shorter parameters make the method
									// return false.
									if ((Content.ContentEncryptionAlgorithmParams != null ? Content.ContentEncryptionAlgorithmParams.Length : 0) < Decryptor.BlockSize)
									{
										return result;
									}
									SBUtils.__Global.SetLength(ref P, Decryptor.BlockSize);
									SBUtils.__Global.Move(Content.ContentEncryptionAlgorithmParams, (Content.ContentEncryptionAlgorithmParams != null ? Content.ContentEncryptionAlgorithmParams.Length : 0) - Decryptor.BlockSize, P, 0, Decryptor.BlockSize);
								}
								else if (Alg == 28676)
								{
									// For algorithm 28676 the IV comes from
									// ExtractRC2KeyParameters instead; on failure the method
									// returns false.
									if (!ExtractRC2KeyParameters(Content, Key, ref P))
									{
										return result;
									}
								}
								else
								{
									SBUtils.__Global.SetLength(ref P, 0);
								}
								KeyMaterial.IV = P;
							}
							Decryptor.KeyMaterial = KeyMaterial;
							// PKCS#5 padding is stripped during FinalizeDecryption, so the output
							// can be shorter than the input.
							Decryptor.Padding = TSBSymmetricCipherPadding.cpPKCS5;
							Decryptor.OnProgress += new TSBProgressEvent(DecryptProgressFunc);
							Decryptor.InitializeDecryption();
							// Input is read in 32 KB chunks. A 70000-byte part is read as 32768,
							// 32768 and 4464 bytes.
							SBUtils.__Global.SetLength(ref InBuf, 32768);
							SBUtils.__Global.SetLength(ref OutBuf, 32768);
							Size = 0;
							Current = 0;
							Count2 = 0;
							// The total ciphertext size is summed first so progress can report
							// Count2 as the total.
							for (i = 0, Count = Content.EncryptedContentPartCount - 1; i <= Count; i++)
							{
								Count2 += Content[i].Size;
							}
							for (i = 0, Count = Content.EncryptedContentPartCount - 1; i <= Count; i++)
							{
								long Pos = 0;
								while (Pos < Content[i].Size)
								{
									// Read returns the number of bytes actually read at offset
									// Pos; Pos advances by that count until the part's Size is
									// reached.
									Current = Content[i].Read(InBuf, 0, InBuf != null ? InBuf.Length : 0, Pos);
									Pos += Current;
									// OutCount is reset to the buffer capacity before every call,
									// because DecryptUpdate replaces it with the number of bytes
									// produced.
									OutCount = OutBuf != null ? OutBuf.Length : 0;
									Decryptor.DecryptUpdate(InBuf, 0, (int) Current, ref OutBuf, 0, ref OutCount);
									if (OutStream == null)
									{
										// Size is the running write offset into OutBuffer; the
										// earlier size check keeps these writes inside the
										// caller's capacity.
										SBUtils.__Global.Move(OutBuf, 0, OutBuffer, (int) Size, OutCount);
									}
									else
									{
										OutStream.Write(OutBuf, 0, OutCount);
									}
									Size += OutCount;
									if (!DoProgress(Count2, Size))
									{
										// A false return from DoProgress raises an exception; the
										// catch at the end of the method turns it into a false
										// result.
										RaiseCancelledByUserException();
									}
								}
							}
							OutCount = OutBuf != null ? OutBuf.Length : 0;
							// Flushes the last block and removes padding; in buffer mode OutSize
							// becomes the exact plaintext length.
							Decryptor.FinalizeDecryption(ref OutBuf, 0, ref OutCount);
							if (OutStream == null)
							{
								SBUtils.__Global.Move(OutBuf, 0, OutBuffer, (int) Size, OutCount);
								OutSize = (int) (Size + OutCount);
							}
							else
							{
								OutStream.Write(OutBuf, 0, OutCount);
							}
							result = true;
						}
						finally
						{
							if (!KeyMatExists)
							{
								Obj = KeyMaterial;
								SBUtils.__Global.FreeAndNil(ref Obj);
								KeyMaterial = Obj as TElSymmetricKeyMaterial;
							}
						}
					}
					finally
					{
						Obj = Decryptor;
						SBUtils.__Global.FreeAndNil(ref Obj);
						Decryptor = Obj as TElSymmetricCrypto;
					}
				}
			}
			catch (Exception)
			{
			}
			return result;
		}
		
		/// <summary>
		/// Looks up a key length in RC2Identifiers2KeyLength. With several bytes it indexes by the
		/// last byte ({0, 58} reads entry 58), with one byte by that byte, and with null or empty
		/// input by entry 0.
		/// </summary>
		protected uint GetRC2KeyLengthByIdentifier(byte[] Id)
		{
			uint result = 0;
			result = ((Id != null ? Id.Length : 0) > 1) ? __Global.RC2Identifiers2KeyLength[Id[(Id != null ? Id.Length : 0) - 1]] : ((Id != null ? Id.Length : 0) == 1) ? __Global.RC2Identifiers2KeyLength[Id[0]] : __Global.RC2Identifiers2KeyLength[0];
			return result;
		}
		
		protected void SetCertStorage(TElMemoryCertStorage Value)
		{
			FCertStorage = Value;
		}

		protected TElPKCS7Issuer GetCertIDs(int Index)
		{
			TElPKCS7Issuer result = default(TElPKCS7Issuer);
			// Out-of-range indexes return null instead of throwing.
			if ((Index >= 0) && (Index < FCertIDs.Count))
			{
				result = ((FCertIDs[Index]) as TElPKCS7Issuer);
			}
			else
			{
				result = null;
			}
			return result;
		}

		protected void ClearCertIDs()
		{
			FCertIDs.Clear();
		}
		
		protected int GetCertIDCount()
		{
			int result = 0;
			result = FCertIDs.Count;
			return result;
		}
		
		protected int GetUsedCertificate()
		{
			int result = 0;
			result = FUsedCertificate;
			return result;
		}
		
		/// <summary>
		/// Finds a certificate in FCertStorage whose issuer RDN and serial number both match a
		/// recipient. Recipients are scanned in order. A match without a private key does not stop
		/// the scan, so a later match replaces it. If the last match has no private key, null is
		/// returned, although Recipient and CertIndex keep that match.
		/// </summary>
		protected TElX509Certificate FindRecipientCertificate(TElPKCS7Message Msg, ref TElPKCS7Recipient Recipient, ref int CertIndex)
		{
			bool Found = false;
			TElX509Certificate result = null;
			int i;
			int Count;
			int j;
			int Count2;
			for (i = 0, Count = Msg.EnvelopedData.RecipientCount - 1; i <= Count; i++)
			{
				for (j = 0, Count2 = FCertStorage.Count - 1; j <= Count2; j++)
				{
					if (__Global.CompareRDN(FCertStorage[j].IssuerRDN, Msg.EnvelopedData[i].Issuer.Issuer) && SBUtils.__Global.CompareMem(FCertStorage[j].SerialNumber, Msg.EnvelopedData[i].Issuer.SerialNumber))
					{
						result = FCertStorage[j];
						Recipient = Msg.EnvelopedData[i];
						CertIndex = j;
						Found = true;
						break;
					}
				}
				if (Found && result.PrivateKeyExists)
				{
					break;
				}
			}
			if (Found && ((result == null) || !result.PrivateKeyExists))
			{
				result = null;
			}
			return result;
		}
		
		/// <summary>
		/// Replaces FCertIDs with copies of each recipient's issuer. OnCertIDs fires after the list
		/// is filled, including when it is empty.
		/// </summary>
		protected void ExtractRecipientIDs(TElPKCS7Message Msg)
		{
			ClearCertIDs();
			int i;
			int Count;
			int j;
			int Count2;
			for (i = 0, Count = Msg.EnvelopedData.RecipientCount - 1; i <= Count; i++)
			{
				TElPKCS7Issuer Issuer = new TElPKCS7FakedIssuer();
				Issuer.SerialNumber = Msg.EnvelopedData[i].Issuer.SerialNumber;
				// Count is set first so the indexed setters below have slots to fill.
				Issuer.Issuer.Count = Msg.EnvelopedData[i].Issuer.Issuer.Count;
				for (j = 0, Count2 = Msg.EnvelopedData[i].Issuer.Issuer.Count - 1; j <= Count2; j++)
				{
					// Buffers are cloned so the copies stay valid after the message is freed.
					Issuer.Issuer.set_OIDs(j, SBUtils.__Global.CloneBuffer(Msg.EnvelopedData[i].Issuer.Issuer.get_OIDs(j)));
					Issuer.Issuer[j] = SBUtils.__Global.CloneBuffer(Msg.EnvelopedData[i].Issuer.Issuer[j]);
					Issuer.Issuer.set_Tags(j, Msg.EnvelopedData[i].Issuer.Issuer.get_Tags(j));
					Issuer.Issuer.set_Groups(j, Msg.EnvelopedData[i].Issuer.Issuer.get_Groups(j));
				}
				FCertIDs.Add(Issuer);
			}
			if (FOnCertIDs != null)
				FOnCertIDs(this, FCertIDs);
		}
		
		/// <summary>
		/// Relays decryptor progress to the processor's OnProgress. Cancel starts false so it stays
		/// false when no handler is attached.
		/// </summary>
		protected void DecryptProgressFunc(object Sender, long Total, long Current, ref bool Cancel)
		{
			Cancel = false;
			if (FOnProgress != null)
			{
				FOnProgress(this, Total, Current, ref Cancel);
			}
		}
		
		/// <summary>
		/// FDisposed makes repeated calls do nothing. FCertIDs is freed only on an explicit
		/// dispose, and the base class is disposed even if freeing throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						ClearCertIDs();
						object Obj = FCertIDs;
						SBUtils.__Global.FreeAndNil(ref Obj);
						FCertIDs = Obj as ArrayList;
					}
					FDisposed = true;
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElMessageDecryptor(Component AOwner)
		{
			FAlgorithm = 65535;
			FCertIDs = new ArrayList();
			FDisposed = false;
			FErrorInfo = "";
		}

		public TElMessageDecryptor() : this((Component) null)
		{
		}
		
		/// <summary>
		/// Decrypts an EnvelopedData buffer. Return codes: 8198 for parse failure, 8193 for the
		/// wrong content type, 8196 for too small an output (OutSize is then set to the needed
		/// size), 8194 when no usable certificate is found, 8195 when the key cannot be recovered,
		/// 8197 when content decryption fails.
		/// </summary>
		public int Decrypt(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
            {
				throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            }
            if ((SBUtils.__Global.GetVersion() != 0) || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            
			int result;
			object Obj;
			TElPKCS7Message Msg = new TElPKCS7Message();
			FUsedCertificate = -1;
			int CertIndex = -1;
			FErrorInfo = "";
			TElPKCS7Recipient Recipient = null;
			TElSymmetricKeyMaterial KeyMaterial = null;
			result = Msg.LoadFromBuffer(InBuffer);
			if (result != 0)
			{
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				result = 8198;
				return result;
			}
			if (Msg.ContentType != TSBPKCS7ContentType.ctEnvelopedData)
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			// The output must be at least as large as the whole input message. For example, a
			// 2048-byte message with OutSize 1000 returns 8196 with OutSize 2048.
			if (OutSize < (InBuffer != null ? InBuffer.Length : 0))
			{
				OutSize = InBuffer != null ? InBuffer.Length : 0;
				result = 8196;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			// Runs before the certificate-store check, so recipient IDs are available even when
			// 8194 follows.
			ExtractRecipientIDs(Msg);
			if (FCertStorage == null)
			{
				result = 8194;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			TElX509Certificate Cert = FindRecipientCertificate(Msg, ref Recipient, ref CertIndex);
			if (Cert == null || !Cert.PrivateKeyExists)
			{
				result = 8194;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			if (OutSize < (Msg.EnvelopedData.EncryptedContent.EncryptedContent != null ? Msg.EnvelopedData.EncryptedContent.EncryptedContent.Length : 0))
			{
				OutSize = Msg.EnvelopedData.EncryptedContent.EncryptedContent != null ? Msg.EnvelopedData.EncryptedContent.EncryptedContent.Length : 0;
				result = 8196;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			byte[] Key = null;
			// DecryptKey yields a raw key. If it fails, the key is imported as key material and
			// Key stays null, so DecryptContent uses the material instead.
			if (!DecryptKey(Cert, Recipient, ref Key))
			{
				if (!ImportEncryptedSymmetricKey(Cert, Recipient, Msg, ref KeyMaterial))
				{
					result = 8195;
					Obj = Msg;
					SBUtils.__Global.FreeAndNil(ref Obj);
					Msg = Obj as TElPKCS7Message;
					return result;
				}
			}
			bool ContentDecrypted = DecryptContent(Msg.EnvelopedData.EncryptedContent, Key, KeyMaterial, ref OutBuffer, ref OutSize);
			// Key material from the import is owned here and freed whether or not decryption
			// succeeded.
			if (KeyMaterial != null)
			{
				Obj = KeyMaterial;
				SBUtils.__Global.FreeAndNil(ref Obj);
				KeyMaterial = Obj as TElSymmetricKeyMaterial;
			}
			if (!ContentDecrypted)
			{
				result = 8197;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			Obj = Msg;
			SBUtils.__Global.FreeAndNil(ref Obj);
			Msg = Obj as TElPKCS7Message;
			// UsedCertificate is only set once decryption has succeeded.
			FUsedCertificate = CertIndex;
			return 0;
		}
		
		/// <summary>
		/// Decrypts a slice of InBuffer through a temporary output array of OutSize bytes. The
		/// plaintext is copied to OutBuffer at OutStartIndex only on success. For example,
		/// InStartIndex 10 and InSize 500 decrypt bytes 10 to 509.
		/// </summary>
		public int Decrypt(byte[] InBuffer, int InStartIndex, int InSize, byte[] OutBuffer, int OutStartIndex, ref int OutSize)
		{
			int result;
			byte[] Buf = SBUtils.__Global.CloneBuffer(InBuffer, InStartIndex, InSize);
			byte[] OutBuf = null;
			SBUtils.__Global.SetLength(ref OutBuf, OutSize);
			result = Decrypt(Buf, ref OutBuf, ref OutSize);
			if (result == 0)
			{
				SBUtils.__Global.Move(OutBuf, 0, OutBuffer, OutStartIndex, OutSize);
			}
			return result;
		}
		
		/// <summary>
		/// Decrypts EncryptedData with a caller key, using the same codes as envelope decryption.
		/// It also returns 8198 for version above 2 and 8193 when the inner content type is not
		/// PKCS#7 data.
		/// </summary>
		public int Decrypt(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, byte[] Key)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
            {
				throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            }
            if ((SBUtils.__Global.GetVersion() != 0) || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            int KeyLength = 0; int result;
			object Obj;
			KeyLength = Key != null ? Key.Length : 0;
			TElPKCS7Message Msg = new TElPKCS7Message();
			FUsedCertificate = -1;
			FErrorInfo = "";
			result = Msg.LoadFromBuffer(InBuffer);
			if (result != 0)
			{
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				result = 8198;
				return result;
			}
			if (Msg.ContentType != TSBPKCS7ContentType.ctEncryptedData)
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			if (OutSize < (InBuffer != null ? InBuffer.Length : 0))
			{
				OutSize = InBuffer != null ? InBuffer.Length : 0;
				result = 8196;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			// Clears recipient IDs because this message type has none.
			ClearCertIDs();
			if (Msg.EncryptedData.Version > 2)
			{
				result = 8198;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			if (!SBUtils.__Global.CompareContent(Msg.EncryptedData.EncryptedContent.ContentType, SBPKCS7.__Global.SB_OID_PKCS7_DATA))
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			byte[] Key2 = null;
			// The key is copied so the caller's array is not handed to the key material.
			SBUtils.__Global.SetLength(ref Key2, KeyLength);
			SBUtils.__Global.Move(Key, 0, Key2, 0, Key2 != null ? Key2.Length : 0);
			if (DecryptContent(Msg.EncryptedData.EncryptedContent, Key2, null, ref OutBuffer, ref OutSize))
				result = 0;
			else
				result = 8197;
			return result;
		}
		
		public int Decrypt(byte[] InBuffer, int InStartIndex, int InSize, byte[] OutBuffer, int OutStartIndex, ref int OutSize, byte[] Key)
		{
			int result;
			byte[] Buf = SBUtils.__Global.CloneBuffer(InBuffer, InStartIndex, InSize);
			byte[] OutBuf = null;
			SBUtils.__Global.SetLength(ref OutBuf, OutSize);
			result = Decrypt(Buf, ref OutBuf, ref OutSize, Key);
			if (result == 0)
			{
				SBUtils.__Global.Move(OutBuf, 0, OutBuffer, OutStartIndex, OutSize);
			}
			return result;
		}
		
		/// <summary>
		/// Streams an EnvelopedData message into OutStream. There is no output-size check here, and
		/// InCount is cast to int when passed to LoadFromStream.
		/// </summary>
		public int Decrypt(Stream InStream, Stream OutStream, long InCount = 0)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
            {
				throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            }
            if ((SBUtils.__Global.GetVersion() != 0) || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
			int result;
			object Obj;
			TElPKCS7Message Msg = new TElPKCS7Message();
			FUsedCertificate = -1;
			int CertIndex = -1;
			TElPKCS7Recipient Recipient = null;
			TElSymmetricKeyMaterial KeyMaterial = null;
			FErrorInfo = "";
			result = Msg.LoadFromStream(InStream, (int) InCount);
			if (result != 0)
			{
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				result = 8198;
				return result;
			}
			if (Msg.ContentType != TSBPKCS7ContentType.ctEnvelopedData)
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			ExtractRecipientIDs(Msg);
			if (FCertStorage == null)
			{
				result = 8194;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			TElX509Certificate Cert = FindRecipientCertificate(Msg, ref Recipient, ref CertIndex);
			if (Cert == null)
			{
				result = 8194;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			byte[] Key = null;
			if (!DecryptKey(Cert, Recipient, ref Key))
			{
				bool KeyImported;
				// Import is tried only when the private key is not extractable. If it is
				// extractable and DecryptKey already failed, the result is 8195.
				if (!Cert.PrivateKeyExtractable) 
					KeyImported = ImportEncryptedSymmetricKey(Cert, Recipient, Msg, ref KeyMaterial);
				else
					KeyImported = false;
				if (!KeyImported)
				{
					result = 8195;
					Obj = Msg;
					SBUtils.__Global.FreeAndNil(ref Obj);
					Msg = Obj as TElPKCS7Message;
					return result;
				}
			}
			// With OutStream given, DecryptContent skips the size check and ignores these buffer
			// arguments.
			byte[] DummyOutBuffer; 
			DummyOutBuffer = null;
			int DummyOutSize = 0;
			bool ContentDecrypted = DecryptContent(Msg.EnvelopedData.EncryptedContent, Key, KeyMaterial, ref DummyOutBuffer, ref DummyOutSize, OutStream);
			if (KeyMaterial != null)
			{
				Obj = KeyMaterial;
				SBUtils.__Global.FreeAndNil(ref Obj);
				KeyMaterial = Obj as TElSymmetricKeyMaterial;
			}
			if (!ContentDecrypted)
			{
				result = 8197;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			Obj = Msg;
			SBUtils.__Global.FreeAndNil(ref Obj);
			Msg = Obj as TElPKCS7Message;
			FUsedCertificate = CertIndex;
			return 0;
		}
		
		/// <summary>
		/// Stream form of key-based EncryptedData decryption, with the same version and inner
		/// content-type checks as the buffer form.
		/// </summary>
		public int Decrypt(Stream InStream, Stream OutStream, byte[] Key, long InCount = 0)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!TSBLicenseTypes.op_In(TSBLicenseType.ltPKI, SBUtils.__Global.GetLicense()))
            {
				throw new EZalreNoError("ZalreNo license doesn't cover the requested functionality.");
            }
            if ((SBUtils.__Global.GetVersion() != 0) || (SBUtils.__Global.GetUserName() != SBUtils.__Global.GetCompanyName()))
            {
                SBUtils.__Global.ShowNagScreen();
                Thread.Sleep(1500);
            }
            int KeyLength = 0; int result;
			object Obj;
			KeyLength = Key != null ? Key.Length : 0;
			TElPKCS7Message Msg = new TElPKCS7Message();
			FUsedCertificate = -1;
			FErrorInfo = "";
			result = Msg.LoadFromStream(InStream, (int) InCount);
			if (result != 0)
			{
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				result = 8198;
				return result;
			}
			if (Msg.ContentType != TSBPKCS7ContentType.ctEncryptedData)
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			ClearCertIDs();
			if (Msg.EncryptedData.Version > 2)
			{
				result = 8198;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			if (!SBUtils.__Global.CompareContent(Msg.EncryptedData.EncryptedContent.ContentType, SBPKCS7.__Global.SB_OID_PKCS7_DATA))
			{
				result = 8193;
				Obj = Msg;
				SBUtils.__Global.FreeAndNil(ref Obj);
				Msg = Obj as TElPKCS7Message;
				return result;
			}
			byte[] Key2 = null;
			SBUtils.__Global.SetLength(ref Key2, KeyLength);
			SBUtils.__Global.Move(Key, 0, Key2, 0, Key2 != null ? Key2.Length : 0);
			byte[] DummyOutBuffer; 
			DummyOutBuffer = null;
			int DummyOutSize = 0;
			if (DecryptContent(Msg.EncryptedData.EncryptedContent, Key2, null, ref DummyOutBuffer, ref DummyOutSize, OutStream))
				result = 0;
			else
				result = 8197;
			return result;
		}
		
		/// <summary>
		/// Returns true only when the buffer parses and its content type is EncryptedData; parse
		/// errors give false instead of a code.
		/// </summary>
		public static bool IsConventionallyEncrypted(byte[] Buffer)
		{
			SBUtils.__Global.CheckLicenseKey();
			TElPKCS7Message Msg = new TElPKCS7Message();
			int result = Msg.LoadFromBuffer(Buffer);
			bool _IsConventionallyEncrypted;
			if (result == 0)
				_IsConventionallyEncrypted = Msg.ContentType == TSBPKCS7ContentType.ctEncryptedData;
			else
				_IsConventionallyEncrypted = false;
			object Obj = Msg;
			SBUtils.__Global.FreeAndNil(ref Obj);
			Msg = Obj as TElPKCS7Message;
			return _IsConventionallyEncrypted;
		}

		/// <summary>
		/// Exposes the recipient IDs from the last enveloped message; out-of-range indexes give
		/// null.
		/// </summary>
		[IndexerName("CertIDs")]
		public TElPKCS7Issuer this[int Index]
		{
			get
			{
				return GetCertIDs(Index);
			}
		}

		public int Algorithm
		{
			get
			{
				return FAlgorithm;
			}
		}

		public int BitsInKey
		{
			get
			{
				return FBitsInKey;
			}
		}
		
		public int CertIDCount
		{
			get
			{
				return GetCertIDCount();
			}
		}
		
		public int UsedCertificate
		{
			get
			{
				return GetUsedCertificate();
			}
		}
		
		public bool UseOAEP
		{
			get
			{
				return FUseOAEP;
			}
		}
		
		public TElMemoryCertStorage CertStorage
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
		
		public event TSBCertIDsEvent OnCertIDs
		{
			add
			{
				FOnCertIDs += value;
			}
			remove
			{
				FOnCertIDs -= value;
			}
		}
	}
}

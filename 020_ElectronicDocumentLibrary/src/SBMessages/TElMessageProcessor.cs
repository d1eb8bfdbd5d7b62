#if !CIAB
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;

using SBASN1Tree;
using SBUtils;
using SBCustomCrypto;
using SBCryptoProv;
using SBPublicKeyCrypto;
using SBSymmetricCrypto;
using SBHashFunction;
using SBX509;
using SBRSA;
using SBPKCS7;
using static SBUtils.__Global;

namespace SBMessages
{
	#region TElMessageProcessor

    /// <summary>
    /// Contains the abstract message (S/MIME or CMS) processor.
    /// </summary>
	[ToolboxItem(false)]
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElMessageProcessor : System.ComponentModel.Component
	{
		private const int PKAlgorithmRSA = 0;
		private const int PKAlgorithmRSAOAEP = 12;
		private const int ASN1TagSequence = 0x30;
		private const int ASN1TagOctetString = 0x04;

		protected internal bool FDisposed;
		protected internal SBUtils.TSBProgressEvent FOnProgress;
		protected internal string FErrorInfo;

		protected bool FUseOAEP;

        /// <summary>
        /// Use doProgress method to pass progress to event handler.
        /// </summary>
        /// <param name="Total">Total number of items.</param>
        /// <param name="Current">Current progress.</param>
        protected internal bool DoProgress(long Total, long Current)
		{
			bool b = false;
			if (FOnProgress != null)
				FOnProgress(this, Total, Current, ref b);
			return !b;
		}
	
		protected internal void RaiseCancelledByUserException()
		{
			throw new EElMessageUserCancelledException("Cancelled by user");
		}

		protected bool EncryptRSA(byte[] Key, TElX509Certificate Certificate, ref byte[] EncryptedKey)
		{
			bool result;
			try 
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try 
				{
					TElRSAKeyMaterial KL = new TElRSAKeyMaterial();
					try 
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.KeyMaterial = KL;
						PC.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
						int BytesRead = 0;
						PC.Encrypt(Key, 0, Key != null ? Key.Length : 0, ref EncryptedKey, 0, ref BytesRead);
						SetLength(ref EncryptedKey, BytesRead);
						PC.Encrypt(Key, 0, Key != null ? Key.Length : 0, ref EncryptedKey, 0, ref BytesRead);
						SetLength(ref EncryptedKey, BytesRead);
					} 
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				} 
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
				result = true;
			} 
			catch 
			{
				result = false;
			}
			return result;
		}
		
		protected bool EncryptRSAOAEP(byte[] Key, TElX509Certificate Certificate, ref byte[] EncryptedKey)
		{
			bool result;
			try 
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try 
				{
					TElRSAKeyMaterial KL = new TElRSAKeyMaterial();
					try 
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.KeyMaterial = KL;
						PC.CryptoType = TSBRSAPublicKeyCryptoType.rsapktOAEP;
						int BytesRead = 0;
						PC.Encrypt(Key, 0, Key != null ? Key.Length : 0, ref EncryptedKey, 0, ref BytesRead);
						SetLength(ref EncryptedKey, BytesRead);
						PC.Encrypt(Key, 0, Key != null ? Key.Length : 0, ref EncryptedKey, 0, ref BytesRead);
						SetLength(ref EncryptedKey, BytesRead);
					} 
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				} 
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
				result = true;
			} 
			catch 
			{
				result = false;
			}
			return result;
		}
		
		protected bool SignRSA(TElX509Certificate Certificate, byte[] Digest, byte[] OID, ref byte[] EncryptedDigest)
		{
			bool result =true;
			try
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try 
				{
					TElRSAKeyMaterial KL = new TElRSAKeyMaterial();
					try 
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.KeyMaterial = KL;
						PC.UseAlgorithmPrefix = true;
						PC.HashFuncOID = OID;
						PC.HashAlgorithm = GetAlgorithmByOID(OID, false);
						PC.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
						PC.InputIsHash = true;
						int BytesRead = 0;
						PC.SignDetached(Digest, 0, Digest != null ? Digest.Length : 0,  ref EncryptedDigest, 0, ref BytesRead );
						SetLength(ref EncryptedDigest, BytesRead );
						PC.SignDetached(Digest, 0, Digest != null ? Digest.Length : 0,  ref EncryptedDigest, 0, ref BytesRead );
						SetLength(ref EncryptedDigest, BytesRead );
					} 
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				} 
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch
			{
				result = false;
			}
			return result;
		}
		
		protected bool DecryptRSA(TElX509Certificate Certificate, TElPKCS7Recipient Recipient, ref byte[] Key)
		{
			bool result;
			try 
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try
				{
					TElRSAKeyMaterial KL = new TElRSAKeyMaterial();
					try
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.KeyMaterial = KL;
						byte[] EncryptedKey = Recipient.EncryptedKey;
						int BytesWritten = 0;
						PC.Decrypt(EncryptedKey, 0, EncryptedKey != null ? EncryptedKey.Length : 0, ref Key, 0, ref BytesWritten);
						SetLength(ref Key, BytesWritten);
						PC.Decrypt(EncryptedKey, 0, EncryptedKey != null ? EncryptedKey.Length : 0, ref Key, 0, ref BytesWritten);
						SetLength(ref Key, BytesWritten);
						result = true;
					}
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				}
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch
			{
				result = false;
			}
			return result;
		}
		
		protected bool DecryptRSAOAEP(TElX509Certificate Certificate, TElPKCS7Recipient Recipient, ref byte[] Key)
		{
			bool result;
			try
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try
				{
					TElRSAKeyMaterial KL = new TElRSAKeyMaterial();
					try
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.KeyMaterial = KL;
						PC.CryptoType = TSBRSAPublicKeyCryptoType.rsapktOAEP;
						byte[] EncryptedKey = Recipient.EncryptedKey;
						int BytesWritten = 0;
						PC.Decrypt(EncryptedKey, 0, EncryptedKey != null ? EncryptedKey.Length : 0, ref Key, 0, ref BytesWritten);
						SetLength(ref Key, BytesWritten);
						PC.Decrypt(EncryptedKey, 0, EncryptedKey != null ? EncryptedKey.Length : 0, ref Key, 0, ref BytesWritten);
						SetLength(ref Key, BytesWritten);
						result = true;
					}
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				}
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch
			{
				result = false;
			}
			return result;
		}

		protected bool DecryptRSAForSigner(TElX509Certificate Certificate, TElPKCS7Signer Signer, ref byte[] Digest)
		{
			bool result = false;
			int ExpLen;
			int ModLen;
			byte[] RSAMod;
			byte[] RSAExp;
			
			ExpLen = 0;
			ModLen = 0;
			RSAMod = null;

			SetLength(ref RSAMod, ModLen);
			RSAExp = null;
			SetLength(ref RSAExp, ExpLen);
			Certificate.GetRSAParams(ref RSAExp, ref ExpLen, ref RSAMod, ref ModLen);
			SetLength(ref RSAMod, ModLen);
			SetLength(ref RSAExp, ExpLen);

			if (!Certificate.GetRSAParams(ref RSAExp, ref ExpLen, ref RSAMod, ref ModLen)) 
				return result;

			int DecLen = ExpLen;
			byte[] Decrypted = null;
			SetLength(ref Decrypted, DecLen);

			if (!SBRSA.__Global.Decrypt(Signer.EncryptedDigest, RSAExp, RSAMod, ref Decrypted, ref DecLen )) 
				return result;

			SetLength(ref Decrypted, DecLen );

			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			if (Tag.LoadFromBuffer(Decrypted)) 
			{
				if ((Tag.Count < 1) || !Tag.GetField(0).IsConstrained) 
					return result;

				TElASN1ConstrainedTag Seq = Tag.GetField(0) as TElASN1ConstrainedTag;
				if ((Seq.TagId != ASN1TagSequence) || (Seq.Count != 2)) 
					return result;

				if (Seq.GetField(1).IsConstrained || (Seq.GetField(1).TagId != ASN1TagOctetString)) 
					return result;
				
				Digest = (Seq.GetField(1) as TElASN1SimpleTag).Content;
			}
			else
				Digest = Decrypted;
			return true;
		}

		protected bool VerifyDSA(TElX509Certificate Certificate, TElPKCS7Signer Signer, byte[] Digest)
		{
			bool result;
			try
			{
				TElDSAPublicKeyCrypto PC = new TElDSAPublicKeyCrypto();
				try
				{
					TElDSAKeyMaterial KL = new TElDSAKeyMaterial();
					try
					{
						KL.Assign(Certificate.KeyMaterial);
						PC.InputIsHash = true;
						PC.KeyMaterial = KL;
						result = PC.VerifyDetached(Digest, 0, Digest != null ? Digest.Length : 0,
							Signer.EncryptedDigest, 0, Signer.EncryptedDigest != null ? Signer.EncryptedDigest.Length : 0) == TSBPublicKeyVerificationResult.pkvrSuccess;
					}
					finally
					{
						object Obj = KL;
						FreeAndNil(ref Obj);
					}
				}
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch 
			{
				result = false;
			}
			return result;
		}
		
		protected bool VerifyRSAPSS(TElX509Certificate Certificate, TElPKCS7Signer Signer, byte[] Digest, 
			int HashAlgorithm, int SaltSize)
		{
			bool Result;
			try
			{
				TElRSAPublicKeyCrypto PC = new TElRSAPublicKeyCrypto();
				try
				{
					PC.KeyMaterial = Certificate.KeyMaterial;
					PC.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPSS;
					PC.HashAlgorithm = HashAlgorithm;
					PC.SaltSize = SaltSize;
					PC.InputIsHash = true;
					Result = PC.VerifyDetached(Digest, 0, Digest != null ? Digest.Length : 0,
						Signer.EncryptedDigest, 0, Signer.EncryptedDigest != null ? Signer.EncryptedDigest.Length : 0) == TSBPublicKeyVerificationResult.pkvrSuccess;
				}
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch
			{
				Result = false;
			}
			return Result;
		}
		
		protected bool EncryptKey(byte[] Key, TElX509Certificate Certificate, ref byte[] EncryptedKey)
		{
			bool result;
			if (Certificate.PublicKeyAlgorithm == PKAlgorithmRSAOAEP || (Certificate.PublicKeyAlgorithm == PKAlgorithmRSA && FUseOAEP))
				result = EncryptRSAOAEP(Key, Certificate, ref EncryptedKey);
			else if (Certificate.PublicKeyAlgorithm == PKAlgorithmRSA)
				result = EncryptRSA(Key, Certificate, ref EncryptedKey);
			else 
				result = false;
			return result;
		}
		
		protected bool DecryptKey(TElX509Certificate Certificate, TElPKCS7Recipient Recipient, ref byte[] Key) 
		{
			int KeyEncryptionAlgorithm = GetPKAlgorithmByOID(Recipient.KeyEncryptionAlgorithm);
			bool result;
			if (KeyEncryptionAlgorithm == PKAlgorithmRSA)
				result = DecryptRSA(Certificate, Recipient, ref Key);
			else if (KeyEncryptionAlgorithm == PKAlgorithmRSAOAEP)
				result = DecryptRSAOAEP(Certificate, Recipient, ref Key);
			else 
				result = false;
			return result;
		}
		
		protected bool ImportEncryptedSymmetricKey(TElX509Certificate Certificate, TElPKCS7Recipient Recipient, TElPKCS7Message Msg, 
			ref TElSymmetricKeyMaterial Key)
		{
			bool Result;
			try
			{
				TElPublicKeyCryptoFactory PKCFactory = new TElPublicKeyCryptoFactory(null);
				TElPublicKeyCrypto PC;
				
				try
				{
					PC = PKCFactory.CreateInstance(Recipient.KeyEncryptionAlgorithm);
				}
				finally
				{
					object Obj = PKCFactory;
					FreeAndNil(ref Obj);
				}
				
				try
				{
					PC.KeyMaterial = Certificate.KeyMaterial;
					byte[] EnryptedKey = Recipient.EncryptedKey;
					TElKeyMaterial pKey = PC.DecryptKey(EnryptedKey, 0, EnryptedKey != null ? EnryptedKey.Length : 0, 
						Msg.EnvelopedData.EncryptedContent.ContentEncryptionAlgorithm, 
						Msg.EnvelopedData.EncryptedContent.ContentEncryptionAlgorithmParams);
					
					if (!(pKey is TElSymmetricKeyMaterial))
						throw new EZalreNoError("");
					Key = pKey as TElSymmetricKeyMaterial;
					Result = true;
				}
				finally
				{
					object Obj = PC;
					FreeAndNil(ref Obj);
				}
			}
			catch
			{
				Key = null;
				Result = false;
			}
			return Result;
		}

		protected bool FillRecipient(TElPKCS7Recipient Recipient, TElX509Certificate Certificate, byte[] Key)
		{
			bool result = false;
			byte[] EncryptedKey = null;

			Recipient.Version = 0;
			Recipient.Issuer.SerialNumber = CloneBuffer(Certificate.SerialNumber);
			Recipient.Issuer.Issuer.Count = Certificate.IssuerRDN.Count;
			for (int i = 0; i <= Certificate.IssuerRDN.Count - 1; i++) 
			{
				Recipient.Issuer.Issuer.set_OIDs(i, CloneBuffer(Certificate.IssuerRDN.get_OIDs(i)));
				Recipient.Issuer.Issuer[i] = CloneBuffer(Certificate.IssuerRDN[i]);
				Recipient.Issuer.Issuer.set_Tags(i, Certificate.IssuerRDN.get_Tags(i));
				Recipient.Issuer.Issuer.set_Groups(i, Certificate.IssuerRDN.get_Groups(i));
			}

			if (Certificate.PublicKeyAlgorithm == PKAlgorithmRSAOAEP || 
				Certificate.PublicKeyAlgorithm == PKAlgorithmRSA && FUseOAEP)
			{

				Recipient.KeyEncryptionAlgorithm = GetOIDByPKAlgorithm(PKAlgorithmRSAOAEP);
				Recipient.KeyEncryptionAlgorithmParams = TElRSAKeyMaterial.WriteOAEPParams(Certificate.OAEPParams.HashAlgorithm, 
													Certificate.OAEPParams.MGFHashAlgorithm, Certificate.OAEPParams.StrLabel);

				if (!EncryptKey(Key, Certificate, ref EncryptedKey)) 
					return result;
				
				Recipient.EncryptedKey = EncryptedKey;
			}
			else if (Certificate.PublicKeyAlgorithm == PKAlgorithmRSA)
			{
				Recipient.KeyEncryptionAlgorithm = GetOIDByPKAlgorithm(PKAlgorithmRSA);
				Recipient.KeyEncryptionAlgorithmParams = EmptyBuffer;

				if (!EncryptKey(Key, Certificate, ref EncryptedKey)) 
					return result;

				Recipient.EncryptedKey = EncryptedKey;
			}
			
			return true;
		}

		protected bool CalculateMAC(byte[] Buffer, int StartIndex, int Size, byte[] Key, ref byte[] Mac, 
			int MacAlg, object PKCS7Data = null, TElASN1DataSource DataSource = null, bool FireOnProgress = false)
		{
			bool Result = false;

			TElHMACKeyMaterial KeyMaterial = new TElHMACKeyMaterial((TElCustomCryptoProvider)null);
			KeyMaterial.Key = Key;

			TElHashFunction HashFunction;
			
			try
			{
				HashFunction = new TElHashFunction(MacAlg, KeyMaterial);
			}
			catch
			{
				object Obj = KeyMaterial;
				FreeAndNil(ref Obj);
				return false;
			}
			
			try
			{
				if (Buffer != null)
				{
					if (FireOnProgress && !DoProgress(Size, 0))
						RaiseCancelledByUserException();
					
					HashFunction.Update(Buffer, StartIndex, Size);
					Mac = CloneBuffer(HashFunction.Finish());

					if (FireOnProgress && !DoProgress(Size, Size))
						RaiseCancelledByUserException();

					Result = true;
				}
				else if (DataSource != null)
				{
					if (FireOnProgress && !DoProgress(DataSource.Size, 0))
						RaiseCancelledByUserException();

					SetLength(ref Buffer, 65536);
					long Position = 0;
					while (Position < DataSource.Size)
					{
						int BytesRead = DataSource.Read(Buffer, 0, Buffer != null ? Buffer.Length : 0, Position);
						Position = Position + BytesRead;
						HashFunction.Update(Buffer, 0, BytesRead);
						
						if (FireOnProgress && !DoProgress(DataSource.Size, Position))
							RaiseCancelledByUserException();
					}
					Mac = CloneBuffer(HashFunction.Finish());
					Result = true;
				}
				else if (PKCS7Data is TElPKCS7AuthenticatedData)
				{
					TElPKCS7AuthenticatedData SignedData = PKCS7Data as TElPKCS7AuthenticatedData;
					long TotalSize = 0;
					long Position = 0;
					int i;
					for (i = 0; i <= SignedData.ContentPartCount - 1; i++)
						TotalSize = TotalSize + SignedData.get_ContentParts(i).Size;
						
					if (FireOnProgress && !DoProgress(TotalSize, 0))
						RaiseCancelledByUserException();
					
					SetLength(ref Buffer, 65536);
					for (i = 0; i <= SignedData.ContentPartCount - 1; i++)
					{
						long PartPos = 0;
						while (PartPos < SignedData.get_ContentParts(i).Size)
						{
							int BytesRead = SignedData.get_ContentParts(i).Read(Buffer, 0, Buffer != null ? Buffer.Length : 0, PartPos);
							PartPos = PartPos + BytesRead;
							Position = Position + BytesRead;
							HashFunction.Update(Buffer, 0, BytesRead);
							
							if (FireOnProgress && !DoProgress(TotalSize, Position))
								RaiseCancelledByUserException();
						}
					}

					Mac = CloneBuffer(HashFunction.Finish());
					Result = true;
				}
			}
			finally
			{
				object Obj = HashFunction;
				FreeAndNil(ref Obj);
				Obj = KeyMaterial;
				FreeAndNil(ref Obj);
			}

			return Result;
		}

		protected void CalculateDigests(byte[] Buffer, int StartIndex, int Size, ArrayList HashFunctions, 
			ArrayList Digests, object PKCS7Data = null, TElASN1DataSource DataSource = null, bool FireOnProgress = false)
		{
			byte[] tmpSrc = new byte[32768];

			int i;
			if (Size > 0)
			{
				if (FireOnProgress && !DoProgress(Size, 0))
					RaiseCancelledByUserException();
				
				ProcessChunk(Buffer, StartIndex, Size, HashFunctions);

				if (FireOnProgress && !DoProgress(Size, Size))
					RaiseCancelledByUserException();
			}
			else if (DataSource != null)
			{
				if (FireOnProgress && !DoProgress(DataSource.Size, 0))
					RaiseCancelledByUserException();
						
				long Position = 0;
				while (Position < DataSource.Size)
				{
					long ReadSize = DataSource.Read(tmpSrc, 0, tmpSrc != null ? tmpSrc.Length : 0, Position);
					Position = Position + ReadSize;
					ProcessChunk(tmpSrc, 0, (int)ReadSize, HashFunctions);
					
					if (FireOnProgress && !DoProgress(DataSource.Size, Position))
						RaiseCancelledByUserException();
				}
			}
			else if (PKCS7Data is TElPKCS7SignedData)
			{
				TElPKCS7SignedData SignedData = PKCS7Data as TElPKCS7SignedData;
					
				long TotalSize = 0;
				long Position = 0;
				for (i = 0; i <= SignedData.ContentPartCount - 1; i++)
					TotalSize = TotalSize + SignedData.get_ContentParts(i).Size;
					
				if (FireOnProgress && !DoProgress(TotalSize, 0))
					RaiseCancelledByUserException();
					
				for (i = 0; i <= SignedData.ContentPartCount - 1; i++)
				{
					long PartPos = 0;
					while (PartPos < SignedData.get_ContentParts(i).Size)
					{
						long ReadSize = SignedData.get_ContentParts(i).Read(tmpSrc, 0, tmpSrc != null ? tmpSrc.Length : 0, PartPos);
						PartPos = PartPos + ReadSize;
						Position = Position + ReadSize;

						ProcessChunk(tmpSrc, 0, (int)ReadSize, HashFunctions);

						if (FireOnProgress && !DoProgress(TotalSize, Position))
							RaiseCancelledByUserException();
					}
				}
			}
			else if (PKCS7Data is TElPKCS7AuthenticatedData)
			{
				TElPKCS7AuthenticatedData AuthenticatedData = PKCS7Data as TElPKCS7AuthenticatedData;
					
				long TotalSize = 0;
				long Position = 0;
				for (i = 0; i <= AuthenticatedData.ContentPartCount - 1; i++)
					TotalSize = TotalSize + AuthenticatedData.get_ContentParts(i).Size;
					
				if (FireOnProgress && !DoProgress(TotalSize, 0))
					RaiseCancelledByUserException();
					
				for (i = 0; i <= AuthenticatedData.ContentPartCount - 1; i++)
				{
					long PartPos = 0;
					while (PartPos < AuthenticatedData.get_ContentParts(i).Size)
					{
						long ReadSize = AuthenticatedData.get_ContentParts(i).Read(tmpSrc, 0, tmpSrc != null ? tmpSrc.Length : 0, PartPos);
						PartPos = PartPos + ReadSize;
						Position = Position + ReadSize;

						ProcessChunk(tmpSrc, 0, (int)ReadSize, HashFunctions);

						if (FireOnProgress && !DoProgress(TotalSize, Position))
							RaiseCancelledByUserException();
					}
				}
			}

			Digests.Clear();
			for (i = 0; i <= HashFunctions.Count - 1; i++)
				Digests.Add((HashFunctions[i] as TElHashFunction).Finish());
		}

		protected byte[] CalculateDigest(byte[] Buffer, int StartIndex, int Size, int Alg, object PKCS7Data = null, 
			TElASN1DataSource DataSource = null, bool FireOnProgress = false)
		{
			byte[] Result;
			try
			{
				ArrayList HashFunctions = new ArrayList();
				try
				{
					ArrayList Digests = new ArrayList();
					try
					{
						TElHashFunction HashFunction = new TElHashFunction(Alg, (TElCustomCryptoProvider)null);
						
						try
						{
							HashFunctions.Add(HashFunction);
							CalculateDigests(Buffer, StartIndex, Size, HashFunctions, Digests, PKCS7Data, DataSource, FireOnProgress);
							if (Digests.Count > 0)
								Result = Digests[0] as byte[];
							else
								Result = null;
						}
						finally
						{
							object Obj = HashFunction;
							FreeAndNil(ref Obj);
						}
					}
					finally
					{
						object Obj = Digests;
						FreeAndNil(ref Obj);
					}
				}
				finally
				{
					object Obj = HashFunctions;
					FreeAndNil(ref Obj);
				}
			}
			catch (EElMessageUserCancelledException)
			{
				throw;
			}
			catch (Exception E)
			{
				FErrorInfo = E.Message;
				Result = EmptyBuffer;
			}
			return Result;
		}

		public TElMessageProcessor()
		{
		}
		
		protected void HandleProgress(Object Sender, long Total, long Current, ref bool Cancel)
		{
			Cancel = !DoProgress(Total, Current);
		}
		
		private void ProcessChunk(byte[] Chunk, int ChunkStartIndex, int ChunkSize, ArrayList HashFunctions)
		{
			// process the chunk
			for (int i = 0; i <= HashFunctions.Count - 1; i++)
				(HashFunctions[i] as TElHashFunction).Update(Chunk, ChunkStartIndex, ChunkSize);
		}

		#region Properties

		public string ErrorInfo
		{
			get { return FErrorInfo; }
		}
		
		#endregion
		
		#region Events

		public event SBUtils.TSBProgressEvent OnProgress
		{
			add { FOnProgress = (SBUtils.TSBProgressEvent)Delegate.Combine(FOnProgress, value); }
			remove { FOnProgress = (SBUtils.TSBProgressEvent)Delegate.Remove(FOnProgress, value); }
		}
		
		#endregion
	}

	#endregion

}
#endif

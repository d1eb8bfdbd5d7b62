/*
 * Implements a cryptographic provider that serves keys, cipher, signature and hash contexts, and
 * random numbers from in-process implementations. Keys and contexts come from factory-style
 * methods, are registered in two lists under one shared lock and announced through DoCreateObject;
 * release methods remove them, call DoDestroyObject and free them, and Deinit runs DoDestroyObject
 * on whatever is still registered before discarding the lists. Cipher and signature work follows
 * an Init, Update, Final sequence on a context: symmetric contexts stream through their own
 * engine, while public-key encryption and decryption collect all input in a spool and process it
 * only in the Final call. A null output buffer turns an Update or Final call into a size probe
 * that reports a length instead of producing data. A single generator behind a second lock
 * supplies random bytes.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Drawing;

using SBSharedResource;
using SBCryptoProv;
using SBCryptoProvBuiltIn;
using SBCryptoProvBuiltInSym;
using SBCryptoProvBuiltInHash;
using SBCryptoProvBuiltInPKI;
using SBUtils;
using SBRDN;
using SBRandom;
using Global = SBUtils.__Global;


namespace SBCryptoProvBuiltIn
{
	/// <summary>
	/// Provider class; Init must run before any other member, because the lists, the locks and the
	/// generator are all created there and the other members use them without null checks.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElBuiltInCryptoProvider : TElBlackboxCryptoProvider
	{
		/// <summary>
		/// SB_ALGORITHM_UNKNOWN is the marker that tells InternalCreateKey to resolve the algorithm
		/// from the OID; the other constants are compared with algorithm ids and class results
		/// exchanged through Global and the base class.
		/// </summary>
		private const int SB_ALGORITHM_UNKNOWN = 32767;
		private const int SB_ALGORITHM_PKI_RSA = 29697;
		private const int SB_ALGORITHM_PKI_DSA = 29698;
		private const int SB_ALGORITHM_PKI_ELGAMAL = 29699;
		private const int SB_ALGORITHM_PKI_DH = 29703;
		private const int SB_ALGORITHM_CNT_RC4 = 28673;
		private const int SB_ALGORITHM_CNT_PRNG = 28682;
		private const int SB_ALGORITHM_GEN_ERROR = 0;
		private const int SB_ALGORITHM_CLS_BLOCK_CIPHER = 1;
		private const int SB_ALGORITHM_CLS_STREAM_CIPHER = 2;
		private const int SB_ALGORITHM_CLS_ASYMMETRIC = 3;
		private const int SB_ALGORITHM_CLS_HASH = 4;
		/// <summary>
		/// Returned by VerifyFinal when it is called with a null buffer, in place of a verification
		/// result.
		/// </summary>
		private const int SB_SIGERROR_REQUIRE_RIGHT_SIGLEN = 3;
		
		/// <summary>
		/// Every key handed out by InternalCreateKey or CloneKey, kept so ReleaseKey can tell its
		/// own keys apart and ClearKeys can reach the rest; guarded by FLock.
		/// </summary>
		private ArrayList FKeys;
		/// <summary>
		/// Every context handed out by the Init methods, under the same rules and the same lock as
		/// FKeys.
		/// </summary>
		private ArrayList FContexts;
		/// <summary>
		/// The generator behind all Random methods; RandomInit replaces it, and it is guarded by
		/// FRandomAccess, not by FLock.
		/// </summary>
		private TElRandom FRandom;
		private TElSharedResource FRandomAccess;
		/// <summary>
		/// One write lock shared by both lists, so adding to or removing from either one blocks
		/// work on the other.
		/// </summary>
		private TElSharedResource FLock;
		
		/// <summary>
		/// Runs DoDestroyObject on each registered key in list order and then empties the list, all
		/// while holding the write lock so no key can be added part-way through.
		/// </summary>
		private void ClearKeys()
		{
			FLock.WaitToWrite();
			try
			{
				for (int i = 0; i <= FKeys.Count - 1; i++)
				    this.DoDestroyObject(FKeys[i]);
				FKeys.Clear();
			}
			finally
			{
				FLock.Done();
			}
		}
		
		/// <summary>
		/// Counterpart of ClearKeys for contexts, with the same locking and the same order of
		/// destroy-then-clear.
		/// </summary>
		private void ClearContexts()
		{
			FLock.WaitToWrite();
			try
			{
				for (int i = 0; i <= FContexts.Count - 1; i++)
					this.DoDestroyObject(FContexts[i]);
				FContexts.Clear();
			}
			finally
			{
				FLock.Done();
			}
		}
		
		/// <summary>
		/// Builds a key object for an algorithm id or, when Algorithm is SB_ALGORITHM_UNKNOWN, for
		/// the id found from AlgOID. The four public-key ids get their own key types; then
		/// symmetric ids, then MAC ids are tried, and anything else throws. Mode and each Params
		/// entry are applied before the key is registered and announced, so an exception before the
		/// lock leaves nothing in FKeys.
		/// </summary>
		private TElCustomCryptoKey InternalCreateKey(int Algorithm, int Mode, byte[] AlgOID, byte[] AlgParams, TElRelativeDistinguishedName Params = null)
		{
			if (Algorithm == SB_ALGORITHM_UNKNOWN)
				Algorithm = Global.GetAlgorithmByOID(AlgOID, false);
			
			TElCustomCryptoKey result;
			if (Algorithm == SB_ALGORITHM_PKI_RSA)
				result = new TElBuiltInRSACryptoKey(this);
			else
				if (Algorithm == SB_ALGORITHM_PKI_DSA)
					result = new TElBuiltInDSACryptoKey(this);
				else
					if (Algorithm == SB_ALGORITHM_PKI_ELGAMAL)
						result = new TElBuiltInElgamalCryptoKey(this);
					else
						if (Algorithm == SB_ALGORITHM_PKI_DH)
							result = new TElBuiltInDHCryptoKey(this);
						else
							if (Global.IsSymmetricKeyAlgorithm(Algorithm))
							{
								byte[] LocalAlgOID;
								// A non-empty AlgOID from the caller wins; a null or zero-length
								// one falls back to the OID derived from the algorithm id.
								if (((AlgOID != null) ? AlgOID.Length : 0) > 0)
									LocalAlgOID = AlgOID;
								else
									LocalAlgOID = Global.GetOIDByAlgorithm(Algorithm);
								result = new TElBuiltInSymmetricCryptoKey(this, LocalAlgOID, AlgParams);
							}
							else
								if (Global.IsMACAlgorithm(Algorithm))
									result = new TElBuiltInMACKey(this);
								else
									throw new EElBuiltInCryptoProviderError(String.Format("Unsupported algorithm ({0})", Algorithm));
			(result as TElBuiltInCryptoKey).Mode = Mode;
			// Params entries are applied by index, so a later entry with the same OID is set after
			// an earlier one.
			if (Params != null)
			{
				for (int i = 0; i <= Params.Count - 1; i++)
					result.SetKeyProp(Params.get_OIDs(i), Params[i]);
			}
			// Registration and the DoCreateObject notification both happen inside the write lock,
			// so the list and the notification stay in step.
			FLock.WaitToWrite();
			try
			{
				FKeys.Add(result);
				this.DoCreateObject(result);
			}
			finally
			{
				FLock.Done();
			}
			return result;
		}
		
		/// <summary>
		/// Prepares a freshly built context for encryption: a symmetric engine is switched to
		/// encryption, a public-key context has its spool emptied so the following EncryptUpdate
		/// calls start from zero bytes, and any other context type, such as a hash, throws.
		/// FOperation is recorded only after the type check passes.
		/// </summary>
		private void InternalEncryptInit(TElCustomCryptoContext Context)
		{
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.InitializeEncryption();
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
					// Truncating the spool discards input left from any earlier operation on this
					// context.
					Global.SetLength(ref vContext.FSpool, 0);
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid algorithm");
			(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoEncrypt;
		}
		
		/// <summary>
		/// Mirror of InternalEncryptInit for decryption, with the same spool reset and the same
		/// rejection of other context types.
		/// </summary>
		private void InternalDecryptInit(TElCustomCryptoContext Context)
		{
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.InitializeDecryption();
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
					Global.SetLength(ref vContext.FSpool, 0);
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid algorithm");
			(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoDecrypt;
		}
		
		/// <summary>
		/// Only public-key contexts can sign; Detached is passed on to the engine and also picks
		/// which sign operation is recorded.
		/// </summary>
		private void InternalSignInit(TElCustomCryptoContext Context, bool Detached)
		{
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				(Context as TElBuiltInCryptoContext).FPKICrypto.SignInit(Detached);
			else
				throw new EElBuiltInCryptoProviderError("Invalid algorithm");
			if (Detached)
				(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoSignDetached;
			else
				(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoSign;
		}
		
		/// <summary>
		/// SigSize alone selects the mode here: a size of zero gives the engine true as its first
		/// argument and records ccoVerify, while any other size passes the signature slice and
		/// records ccoVerifyDetached.
		/// </summary>
		private void InternalVerifyInit(TElCustomCryptoContext Context, byte[] SigBuffer, int SigStartIndex, int SigSize)
		{
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				(Context as TElBuiltInCryptoContext).FPKICrypto.VerifyInit(SigSize == 0, SigBuffer, SigStartIndex, SigSize);
			else
				throw new EElBuiltInCryptoProviderError("Invalid algorithm");
			if (SigSize == 0)
				(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoVerify;
			else
				(Context as TElBuiltInCryptoContext).FOperation = TSBBuiltInCryptoContextOperation.ccoVerifyDetached;
		}
		
		/// <summary>
		/// Builds a 48-byte seed from the tick count and the current time and feeds it to
		/// RandomSeed. The buffer is four 12-byte slots, each holding the 4 tick-count bytes
		/// followed by the 8 bytes of the OLE Automation date double: slot 0 uses offsets 0 and 4,
		/// slot 1 offsets 12 and 16, slot 2 offsets 24 and 28, slot 3 offsets 36 and 40.
		/// </summary>
		private void RandomSeedTime()
		{
			double D;
			DateTime DateTimeVar;
			uint UInt;
			byte[] RandBuf = new byte[48];
			byte[] TCBuf;
			UInt = (uint)Environment.TickCount;
			DateTimeVar = DateTime.Now;
			
			TCBuf = BitConverter.GetBytes(UInt);
			Global.Move(TCBuf, 0, RandBuf, 0, 4);
			Global.Move(TCBuf, 0, RandBuf, 12, 4);
			Global.Move(TCBuf, 0, RandBuf, 24, 4);
			Global.Move(TCBuf, 0, RandBuf, 36, 4);
			D = DateTimeVar.ToOADate();
			
			TCBuf = BitConverter.GetBytes(D);
			Global.Move(TCBuf, 0, RandBuf, 4, 8);
			Global.Move(TCBuf, 0, RandBuf, 16, 8);
			Global.Move(TCBuf, 0, RandBuf, 28, 8);
			Global.Move(TCBuf, 0, RandBuf, 40, 8);
			// Now seed PRNG with it
			this.RandomSeed(RandBuf, 0, (RandBuf != null) ? RandBuf.Length : 0);
		}
		
		/// <summary>
		/// Factory hook used by IsAlgorithmSupported and GetAlgorithmProperty; callers cast the
		/// result with as to TElBuiltInSymmetricCryptoFactory, so an override must return that type
		/// or a subclass or the callers get null. Each caller frees the result in a finally block.
		/// </summary>
		protected internal virtual Object CreateSymmetricCryptoFactory()
		{
			return new TElBuiltInSymmetricCryptoFactory();
		}
		
		/// <summary>
		/// Creates both registries, the generator and the two locks; calling it again replaces the
		/// lists without destroying anything they held.
		/// </summary>
		public override void Init()
		{
			FKeys = new ArrayList();
			FContexts = new ArrayList();
			FRandom = new TElRandom();
			FRandomAccess = new TElSharedResource();
			FLock = new TElSharedResource();
		}
		
		/// <summary>
		/// Destroys registered keys before contexts, then frees each field. Each field goes through
		/// an object temporary because a ref parameter of type object cannot take a typed field,
		/// and whatever FreeAndNil leaves in the temporary is written back with as.
		/// </summary>
		public override void Deinit()
		{			
			ClearKeys();
			ClearContexts();
			object Obj = FKeys;
			Global.FreeAndNil(ref Obj);
			FKeys = Obj as ArrayList;
			Obj = FContexts;
			Global.FreeAndNil(ref Obj);
			FContexts = Obj as ArrayList;
			Obj = FRandom;
			Global.FreeAndNil(ref Obj);
			FRandom = Obj as TElRandom;
			Obj = FRandomAccess;
			Global.FreeAndNil(ref Obj);
			FRandomAccess = Obj as TElSharedResource;
			Obj = FLock;
			Global.FreeAndNil(ref Obj);
			FLock = Obj as TElSharedResource;
		}
		
		/// <summary>
		/// Symmetric ids are checked by a temporary factory freed in finally, hash ids by the hash
		/// class, and public-key ids only against the four ids InternalCreateKey can build;
		/// anything else yields false. Mode does not enter the decision.
		/// </summary>
		public override bool IsAlgorithmSupported(int Algorithm, int Mode)
		{
			bool result;
			if (Global.IsSymmetricKeyAlgorithm(Algorithm))
			{
				TElBuiltInSymmetricCryptoFactory Factory = CreateSymmetricCryptoFactory() as TElBuiltInSymmetricCryptoFactory;
				try
				{
					result = Factory.IsAlgorithmSupported(Algorithm);
				}
				finally
				{
					object FactoryObj = Factory;
					Global.FreeAndNil(ref FactoryObj);
				}
			}
			else
				if (Global.IsHashAlgorithm(Algorithm))
					result = SBCryptoProvBuiltInHash.TElBuiltInHashFunction.IsAlgorithmSupported(Algorithm);
				else
					if (Global.IsPublicKeyAlgorithm(Algorithm))
						result = Algorithm == SB_ALGORITHM_PKI_RSA || Algorithm == SB_ALGORITHM_PKI_DSA || Algorithm == SB_ALGORITHM_PKI_ELGAMAL || Algorithm == SB_ALGORITHM_PKI_DH;
					else
						result = false;
			return result;
		}
		
		/// <summary>
		/// Resolves the OID to an id and reuses the id overload; AlgParams and Mode play no part in
		/// the answer.
		/// </summary>
		public override bool IsAlgorithmSupported(byte[] AlgOID, byte[] AlgParams, int Mode)
		{
			int Algorithm = Global.GetAlgorithmByOID(AlgOID, true);
			return IsAlgorithmSupported(Algorithm, Mode);
		}
		
		/// <summary>
		/// Answers a property query with a buffer built from an integer. Hash ids know only the
		/// digest size in bits; symmetric ids know the default key size and block size, both read
		/// from the factory, and any other PropID leaves the result null. All other ids throw.
		/// </summary>
		public override byte[] GetAlgorithmProperty(int Algorithm, int Mode, byte[] PropID)
		{
			byte[] result = default(byte[]);
			if (Global.IsHashAlgorithm(Algorithm))
			{
				if (Global.CompareContent(PropID, SBCryptoProv.__Global.SB_ALGPROP_DIGEST_SIZE))
					result = SBCryptoProvUtils.__Global.GetBufferFromInteger(Global.GetDigestSizeBits(Algorithm));
				else
					throw new EElCryptoProviderError(String.Format("Unknown algorithm property ({0})", PropID));
			}
			else
				if (Global.IsSymmetricKeyAlgorithm(Algorithm))
				{
					TElBuiltInSymmetricCryptoFactory Factory = CreateSymmetricCryptoFactory() as TElBuiltInSymmetricCryptoFactory;
					try
					{
						int DefaultKeySize = 0;
						int DefaultBlockSize = 0;
						if (Global.CompareContent(PropID, SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE))
						{
							// One factory call fills key and block length together; only the
							// requested one is returned.
							Factory.GetDefaultKeyAndBlockLengths(Algorithm, ref DefaultKeySize, ref DefaultBlockSize);
							result = SBCryptoProvUtils.__Global.GetBufferFromInteger(DefaultKeySize);
						}
						else
							if (Global.CompareContent(PropID, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE))
							{
								Factory.GetDefaultKeyAndBlockLengths(Algorithm, ref DefaultKeySize, ref DefaultBlockSize);
								result = SBCryptoProvUtils.__Global.GetBufferFromInteger(DefaultBlockSize);
							}
					}
					finally
					{
						object FactoryObj = Factory;
						Global.FreeAndNil(ref FactoryObj);
					}
				}
				else
					throw new EElCryptoProviderError(String.Format("Unsupported algorithm ({0})", Algorithm));
			return result;
		}
		
		public override byte[] GetAlgorithmProperty(byte[] AlgOID, byte[] AlgParams, int Mode, byte[] PropID)
		{
			int Algorithm = Global.GetAlgorithmByOID(AlgOID, true);
			return GetAlgorithmProperty(Algorithm, Mode, PropID);
		}
		
		/// <summary>
		/// Symmetric ids are tested first and split into stream ciphers (RC4 and PRNG) and block
		/// ciphers; then public-key, then hash ids are tried, and anything unmatched gets
		/// SB_ALGORITHM_GEN_ERROR, which is zero.
		/// </summary>
		public override int GetAlgorithmClass(int Algorithm)
		{
			int result;
			if (Global.IsSymmetricKeyAlgorithm(Algorithm))
			{
				if (Algorithm == SB_ALGORITHM_CNT_RC4 || Algorithm == SB_ALGORITHM_CNT_PRNG)
					result = SB_ALGORITHM_CLS_STREAM_CIPHER;
				else
					result = SB_ALGORITHM_CLS_BLOCK_CIPHER;
			}
			else
				if (Global.IsPublicKeyAlgorithm(Algorithm))
					result = SB_ALGORITHM_CLS_ASYMMETRIC;
				else
					if (Global.IsHashAlgorithm(Algorithm))
						result = SB_ALGORITHM_CLS_HASH;
					else
						result = SB_ALGORITHM_GEN_ERROR;
			return result;
		}
		
		public override int GetAlgorithmClass(byte[] AlgOID, byte[] AlgParams)
		{
			int Algorithm = Global.GetAlgorithmByOID(AlgOID, true);
			return GetAlgorithmClass(Algorithm);
		}
		
		/// <summary>
		/// Passes Global.EmptyBuffer as OID and parameters, so the key type is chosen from
		/// Algorithm.
		/// </summary>
		public override TElCustomCryptoKey CreateKey(int Algorithm, int Mode, TElRelativeDistinguishedName Params = null)
		{
			return InternalCreateKey(Algorithm, Mode, Global.EmptyBuffer, Global.EmptyBuffer, Params);
		}
		
		/// <summary>
		/// Lets InternalCreateKey resolve the algorithm from AlgOID by passing
		/// SB_ALGORITHM_UNKNOWN, with Mode fixed at 0.
		/// </summary>
		public override TElCustomCryptoKey CreateKey(byte[] AlgOID, byte[] AlgParams, TElRelativeDistinguishedName Params = null)
		{
			return InternalCreateKey(SB_ALGORITHM_UNKNOWN, 0, AlgOID, AlgParams, Params);
		}
		
		/// <summary>
		/// The clone comes from the key's own Clone and is then registered exactly like a new key,
		/// so it must be released separately from the original.
		/// </summary>
		public override TElCustomCryptoKey CloneKey(TElCustomCryptoKey Key)
		{
			TElCustomCryptoKey result = Key.Clone(null);
			FLock.WaitToWrite();
			try
			{
				FKeys.Add(result);
				this.DoCreateObject(result);
			}
			finally
			{
				FLock.Done();
			}
			return result;
		}
		
		/// <summary>
		/// Only a key found in FKeys is announced through DoDestroyObject, removed and freed, in
		/// that order; a key this provider does not track, or one already released, is left as it
		/// is and Key is not changed.
		/// </summary>
		public override void ReleaseKey(ref TElCustomCryptoKey Key)
		{
			FLock.WaitToWrite();
			try
			{
				int vIndex = FKeys.IndexOf(Key);
				if (vIndex >= 0)
				{
					this.DoDestroyObject(Key);
					FKeys.RemoveAt(vIndex);
					object KeyObj = Key;
					Global.FreeAndNil(ref KeyObj);
					Key = KeyObj as TElCustomCryptoKey;
				}
			}
			finally
			{
				FLock.Done();
			}
		}
		
		/// <summary>
		/// Deleting and releasing are the same here, since this provider keeps no stored keys.
		/// </summary>
		public override void DeleteKey(ref TElCustomCryptoKey Key)
		{
			ReleaseKey(ref Key);
		}
		
		/// <summary>
		/// Decrypts EncKey with Key under the KeyAlgOID algorithm and wraps the plain bytes in a
		/// new key created for EncKeyAlgOID. Decrypt runs twice: the first call gets a null DecKey
		/// and is used only for the DecKeySize it returns; the array is sized to that, decrypted
		/// into with the progress callback, then trimmed to the length that second call reports.
		/// </summary>
		public override TElCustomCryptoKey DecryptKey(byte[] EncKey, int EncKeyStartIndex, int EncKeySize, byte[] EncKeyAlgOID, byte[] EncKeyAlgParams, TElCustomCryptoKey Key, byte[] KeyAlgOID, byte[] KeyAlgParams, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			int DecKeySize = 0;
			byte[] DecKey = default(byte[]);
			Decrypt(KeyAlgOID, KeyAlgParams, 0, Key, EncKey, EncKeyStartIndex, EncKeySize, ref DecKey, 0, ref DecKeySize, Params, null, null);
			Global.SetLength(ref DecKey, DecKeySize);
			Decrypt(KeyAlgOID, KeyAlgParams, 0, Key, EncKey, EncKeyStartIndex, EncKeySize, ref DecKey, 0, ref DecKeySize, Params, ProgressFunc, ProgressData);
			Global.SetLength(ref DecKey, DecKeySize);
			// The new key is made through CreateKey, so it is registered and tracked like any
			// other key.
			TElCustomCryptoKey result = CreateKey(EncKeyAlgOID, EncKeyAlgParams, Params);
			result.Value = DecKey;
			return result;
		}
		
		/// <summary>
		/// Each Init method follows the same steps: build the context, run the matching internal
		/// init, and on failure free the context and rethrow, so a rejected context is never
		/// registered. Only a context that initialised is added to FContexts and announced.
		/// </summary>
		public override TElCustomCryptoContext EncryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(Algorithm, Mode, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalEncryptInit(Context);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// Same steps as the id overload, with AlgOID and AlgParams handed to the context in place
		/// of an id.
		/// </summary>
		public override TElCustomCryptoContext EncryptInit(byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(AlgOID, AlgParams, Mode, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalEncryptInit(Context);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// Decryption counterpart of EncryptInit, with the same free-on-failure and
		/// register-on-success steps.
		/// </summary>
		public override TElCustomCryptoContext DecryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(Algorithm, Mode, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalDecryptInit(Context);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		public override TElCustomCryptoContext DecryptInit(byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(AlgOID, AlgParams, Mode, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalDecryptInit(Context);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// Signing contexts are built with Mode 0; the Detached flag goes to InternalSignInit.
		/// </summary>
		public override TElCustomCryptoContext SignInit(int Algorithm, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(Algorithm, 0, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalSignInit(Context, Detached);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		public override TElCustomCryptoContext SignInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, bool Detached, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(AlgOID, AlgParams, 0, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalSignInit(Context, Detached);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// SigSize decides the verify mode as set out at InternalVerifyInit; SigBuffer is only
		/// passed on to the engine.
		/// </summary>
		public override TElCustomCryptoContext VerifyInit(int Algorithm, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(Algorithm, 0, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalVerifyInit(Context, SigBuffer, SigStartIndex, SigSize);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		public override TElCustomCryptoContext VerifyInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{			
			var Context = new TElBuiltInCryptoContext(AlgOID, AlgParams, 0, Key, this, Params) as TElCustomCryptoContext;
			try
			{
				InternalVerifyInit(Context, SigBuffer, SigStartIndex, SigSize);
			}
			catch
			{
				object ContextObj = Context;
				Global.FreeAndNil(ref ContextObj);
				throw;
			}
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// Symmetric contexts encrypt right away into OutBuffer. Public-key contexts only collect
		/// input: with a non-null OutBuffer the InSize bytes are appended to the spool and OutSize
		/// is 0, so two calls of 10 and 6 bytes leave 16 bytes spooled for EncryptFinal; a null
		/// OutBuffer is a probe that sets OutSize to 1 and spools nothing, so that data must be
		/// passed again with a buffer.
		/// </summary>
		public override void EncryptUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			int Remained;
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.EncryptUpdate(InBuffer, InStartIndex, InSize, ref OutBuffer, OutStartIndex, ref OutSize);
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
					if (OutBuffer != null)
					{
						// Remained is the current spool length, which is the offset where the new
						// bytes go.
						Remained = (vContext.FSpool != null) ? vContext.FSpool.Length : 0;
						Global.SetLength(ref vContext.FSpool, Remained + InSize);
						Global.Move(InBuffer, InStartIndex, vContext.FSpool, Remained, InSize);
						OutSize = 0;
					}
					else
						OutSize = 1;
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// Same spooling rules as EncryptUpdate; public-key decryption happens only in
		/// DecryptFinal.
		/// </summary>
		public override void DecryptUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			int Remained;
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.DecryptUpdate(InBuffer, InStartIndex, InSize, ref OutBuffer, OutStartIndex, ref OutSize);
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					if (OutBuffer != null)
					{
						TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
						Remained = (vContext.FSpool != null) ? vContext.FSpool.Length : 0;
						Global.SetLength(ref vContext.FSpool, Remained + InSize);
						Global.Move(InBuffer, InStartIndex, vContext.FSpool, Remained, InSize);
						OutSize = 0;
					}
					else
						OutSize = 1;
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// Signing data goes straight to the engine, not to a spool, but only when OutBuffer is
		/// non-null; a null OutBuffer just reports OutSize 1 and the data is not consumed.
		/// </summary>
		public override void SignUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
			{
				if (OutBuffer != null)
				{
					(Context as TElBuiltInCryptoContext).FPKICrypto.SignUpdate(InBuffer, InStartIndex, InSize);
					OutSize = 0;
				}
				else
					OutSize = 1;
			}
			else
				throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// Same rules as SignUpdate, applied to the verifying engine.
		/// </summary>
		public override void VerifyUpdate(TElCustomCryptoContext Context, byte[] InBuffer, int InStartIndex, int InSize, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
			{
				if (OutBuffer != null)
				{
					(Context as TElBuiltInCryptoContext).FPKICrypto.VerifyUpdate(InBuffer, InStartIndex, InSize);
					OutSize = 0;
				}
				else
					OutSize = 1;
			}
			else
				throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// For public-key contexts the whole spool is encrypted once into a local buffer only to
		/// learn the output length. With a null Buffer that length is returned in Size, with 0
		/// raised to 1 so a probe never reports zero; otherwise Size must be at least the length (a
		/// Size of 64 against a needed 128 throws), and the spool is encrypted a second time into
		/// Buffer at StartIndex with Size passed by ref.
		/// </summary>
		public override void EncryptFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.FinalizeEncryption(ref Buffer, StartIndex, ref Size);
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
					int InSize = 0;
					byte[] LocBuff = default(byte[]);
					vContext.FPKICrypto.Encrypt(vContext.FSpool, 0, (vContext.FSpool != null) ? vContext.FSpool.Length : 0, ref LocBuff, 0, ref InSize);
					if (Buffer == null)
					{
						Size = InSize;
						if (Size == 0)
							Size = 1;
					}
					else
					{
						if (Size < InSize)
							throw new EElBuiltInCryptoProviderError("Buffer too small");
						(Context as TElBuiltInCryptoContext).FPKICrypto.Encrypt(vContext.FSpool, 0, (vContext.FSpool != null) ? vContext.FSpool.Length : 0, ref Buffer, StartIndex, ref Size);
					}
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// Mirrors EncryptFinal: a first decryption of the spool gives the needed length, then the
		/// same probe and size check apply before decrypting into Buffer.
		/// </summary>
		public override void DecryptFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctSymCrypto)
			{
				(Context as TElBuiltInCryptoContext).FSymCrypto.FinalizeDecryption(ref Buffer, StartIndex, ref Size);
			}
			else
				if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
				{
					TElBuiltInCryptoContext vContext = Context as TElBuiltInCryptoContext;
					int InSize = 0;
					byte[] LocBuff = default(byte[]);
					vContext.FPKICrypto.Decrypt(vContext.FSpool, 0, (vContext.FSpool != null) ? vContext.FSpool.Length : 0, ref LocBuff, 0, ref InSize);
					if (Buffer == null)
					{
						Size = InSize;
						if (Size == 0)
							Size = 1;
					}
					else
					{
						if (Size < InSize)
							throw new EElBuiltInCryptoProviderError("Buffer too small");
						vContext.FPKICrypto.Decrypt(vContext.FSpool, 0, (vContext.FSpool != null) ? vContext.FSpool.Length : 0, ref Buffer, StartIndex, ref Size);
					}
				}
				else
					throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// The engine's SignFinal is first called on a null buffer to get SigSize; a null Buffer
		/// then receives only that size (0 becomes 1), while a non-null one needs a Size of at
		/// least SigSize before the real signature is written.
		/// </summary>
		public override void SignFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			int SigSize;
			byte[] dummy = default(byte[]);
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
			{
				SigSize = 0;
				(Context as TElBuiltInCryptoContext).FPKICrypto.SignFinal(ref dummy, 0, ref SigSize);
				if (Buffer == null)
				{
					Size = SigSize;
					if (Size == 0)
						Size = 1;
				}
				else
				{
					if (Size < SigSize)
						throw new EElBuiltInCryptoProviderError("Buffer too small");
					(Context as TElBuiltInCryptoContext).FPKICrypto.SignFinal(ref Buffer, StartIndex, ref Size);
				}
			}
			else
				throw new EElBuiltInCryptoProviderError("Invalid context");
		}
		
		/// <summary>
		/// Buffer is only tested for null and never read: non-null runs the engine's check and sets
		/// Size to 0, while null returns SB_SIGERROR_REQUIRE_RIGHT_SIGLEN with Size 1 and does not
		/// finish verification, so the call must be repeated with a buffer.
		/// </summary>
		public override int VerifyFinal(TElCustomCryptoContext Context, ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			int result;
			if ((Context as TElBuiltInCryptoContext).FContextType == TSBBuiltInCryptoContextType.cctPKICrypto)
			{
				if (Buffer != null)
				{
					result = (Context as TElBuiltInCryptoContext).FPKICrypto.VerifyFinal();
					Size = 0;
				}
				else
				{
					result = SB_SIGERROR_REQUIRE_RIGHT_SIGLEN;
					Size = 1;
				}
			}
			else
				throw new EElBuiltInCryptoProviderError("Invalid context");
			return result;
		}
		
		/// <summary>
		/// Hash contexts have no internal init step, so the context is registered right after
		/// construction and there is nothing to free on failure.
		/// </summary>
		public override TElCustomCryptoContext HashInit(int Algorithm, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			TElCustomCryptoContext Context = new TElBuiltInCryptoContext(Algorithm, 0, Key, this, Params);
			// add the new context into the context list
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		public override TElCustomCryptoContext HashInit(byte[] AlgOID, byte[] AlgParams, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			TElCustomCryptoContext Context = new TElBuiltInCryptoContext(AlgOID, AlgParams, 0, Key, this, Params);
			// add the new context into the context list
			FLock.WaitToWrite();
			try
			{
				FContexts.Add(Context);
				this.DoCreateObject(Context);
			}
			finally
			{
				FLock.Done();
			}
			return Context;
		}
		
		/// <summary>
		/// Only cctHash contexts accept data; the bytes go to the context's hash function as they
		/// arrive.
		/// </summary>
		public override void HashUpdate(TElCustomCryptoContext Context, byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType != TSBBuiltInCryptoContextType.cctHash)
				throw new EElBuiltInCryptoProviderError("Invalid context");
			(Context as TElBuiltInCryptoContext).FHashFunction.Update(Buffer, StartIndex, Size);
		}
		
		/// <summary>
		/// Returns the digest from the hash function's Finish; the context stays registered until
		/// ReleaseCryptoContext.
		/// </summary>
		public override byte[] HashFinal(TElCustomCryptoContext Context, TElRelativeDistinguishedName Params = null, TSBProgressFunc ProgressFunc = null, Object ProgressData = null)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			if ((Context as TElBuiltInCryptoContext).FContextType != TSBBuiltInCryptoContextType.cctHash)
				throw new EElBuiltInCryptoProviderError("Invalid context");
			return (Context as TElBuiltInCryptoContext).FHashFunction.Finish();
		}
		
		/// <summary>
		/// A context of another provider type throws before the lock is taken, and a built-in
		/// context not in FContexts is left untouched. A tracked one is announced through
		/// DoDestroyObject, removed and freed, and Context receives what FreeAndNil left.
		/// </summary>
		public override void ReleaseCryptoContext(ref TElCustomCryptoContext Context)
		{
			if (!(Context is TElBuiltInCryptoContext))
				throw new EElBuiltInCryptoProviderError("Invalid context");
			FLock.WaitToWrite();
			try
			{
				int vIndex = FContexts.IndexOf(Context);
				if (vIndex >= 0)
				{
					this.DoDestroyObject(Context);
					FContexts.RemoveAt(vIndex);
					object ContextObj = Context;
					Global.FreeAndNil(ref ContextObj);
					Context = ContextObj as TElCustomCryptoContext;
				}
			}
			finally
			{
				FLock.Done();
			}
		}
		
		/// <summary>
		/// Key storages are not offered: this returns null, and the release and delete methods
		/// below do nothing.
		/// </summary>
		public override TElCustomCryptoKeyStorage CreateKeyStorage(bool Persistent, TElRelativeDistinguishedName Params = null)
		{
			return null;
		}
		
		public override void ReleaseKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
		{
		}
		
		public override void DeleteKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
		{
		}
		
		/// <summary>
		/// Swaps in a new generator under FRandomAccess, then seeds it first with the caller's
		/// BaseData slice and then with RandomSeedTime, so the time-based seed is added after the
		/// caller's data.
		/// </summary>
		public override void RandomInit(byte[] BaseData, int BaseStartIndex, int BaseDataSize, TElRelativeDistinguishedName Params = null)
		{
			FRandomAccess.WaitToWrite();
			try
			{
				object RandomObj = FRandom;
				Global.FreeAndNil(ref RandomObj);
				FRandom = RandomObj as TElRandom;
				FRandom = new TElRandom();
				this.RandomSeed(BaseData, BaseStartIndex, BaseDataSize);
				this.RandomSeedTime();
			}
			finally
			{
				FRandomAccess.Done();
			}
		}
		
		/// <summary>
		/// Seeds the current generator with DataSize bytes starting at DataStartIndex;
		/// FRandomAccess keeps seeding and generation from interleaving.
		/// </summary>
		public override void RandomSeed(byte[] Data, int DataStartIndex, int DataSize)
		{
			FRandomAccess.WaitToWrite();
			try
			{
				FRandom.Seed(Global.CloneBuffer(Data, DataStartIndex, DataSize));
			}
			finally
			{
				FRandomAccess.Done();
			}
		}
		
		public override void RandomGenerate(ref byte[] Buffer, int StartIndex, int Size)
		{
			FRandomAccess.WaitToWrite();
			try
			{
				// Size bytes are generated into a scratch buffer and copied into Buffer at
				// StartIndex.
				byte[] TempBuffer = new byte[Size];
				FRandom.Generate(ref TempBuffer, Size);
				Global.Move(TempBuffer, 0, Buffer, StartIndex, Size);
			}
			finally
			{
				FRandomAccess.Done();
			}
		}
		
		/// <summary>
		/// Draws four random bytes and reads them with BitConverter, so the byte order follows the
		/// platform. A MaxValue of 0 returns the value as drawn; otherwise it is reduced modulo
		/// MaxValue, so a drawn 1000 with MaxValue 7 gives 6.
		/// </summary>
		public override int RandomGenerate(int MaxValue)
		{
			// The lock is taken before the try, so the finally only releases a lock that is
			// actually held.
			FRandomAccess.WaitToWrite();
			byte[] TempBuffer;
			int result;
			try
			{
				TempBuffer = new byte[4];
				FRandom.Generate(ref TempBuffer, 4);
				result = (int)(BitConverter.ToUInt32(TempBuffer, 0));
				if (MaxValue != 0)
					result %= MaxValue;
			}
			finally
			{
				FRandomAccess.Done();
			}
			return result;
		}
		
		/// <summary>
		/// Returns the shared metaclass singleton rather than a new object.
		/// </summary>
		public override TElCustomCryptoProvider.MetaClass GetMetaClass()
		{
			return TElBuiltInCryptoProvider.MetaClass.instance;
		}
		
		/// <summary>
		/// Static shortcut that makes this provider class the default through its metaclass.
		/// </summary>
		public static new void SetAsDefault()
		{
			TElBuiltInCryptoProvider.MetaClass.instance.SetAsDefault();
		}
		
		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public new class MetaClass : TElBlackboxCryptoProvider.MetaClass
		{
			static internal readonly TElBuiltInCryptoProvider.MetaClass instance;
			
			protected internal MetaClass()
			{
			}
			
			public static new TElBuiltInCryptoProvider.MetaClass Instance
			{ 
				get
				{ 
					return instance;
				}
			}
			
			/// <summary>
			/// The static constructor fills instance before any static member is used, so Instance
			/// is never seen as null.
			/// </summary>
			static MetaClass()
			{
				instance = new TElBuiltInCryptoProvider.MetaClass();
			}
			
			public override Type ActualType
			{ 
				get
				{ 
					return typeof(TElBuiltInCryptoProvider);
				}
			}
			
			/// <summary>
			/// Hands the singleton metaclass, not a provider object, to DoSetAsDefault.
			/// </summary>
			public override void SetAsDefault()
			{
				TElCustomCryptoProvider.DoSetAsDefault(instance);
			}
			
			public override object @new()
			{
				return new TElBuiltInCryptoProvider();
			}
		}
		
	}
}

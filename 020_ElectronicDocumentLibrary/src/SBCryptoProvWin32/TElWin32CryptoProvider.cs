/*
 * Implements the provider interface by sending most work (encryption, verification, hashing,
 * random data, algorithm queries) to DefaultCryptoProvider(), and handles decryption and detached
 * signing itself through TElWin32CryptoContext objects. Keys from CreateKey/CloneKey and contexts
 * from DecryptInit/SignInit are recorded in FKeys and FContexts under FLock, and only recorded
 * objects are freed by ReleaseKey and ReleaseCryptoContext. Decryption and signing run in two
 * steps: Update calls collect input in the context's FSpool or feed a hash context, and Final
 * calls first ask for the output size with a null buffer, then fill the caller's buffer. Init must
 * run first, because every list access goes through FLock. Native CryptoAPI calls receive pinned
 * managed arrays.
 */
namespace SBCryptoProvWin32 {
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using SBUtils;
    using SBSharedResource;
    using SBCryptoProv;
    using SBWinCrypt;
    using SBRandom;
    using SBMessages;
    using SBX509;
    using QUABELIO;
    using SBASN1Tree;
    using SBDSA;
    using SBConstants;
    using SBRDN;
    using SBCryptoProvDefault;
    using SBCryptoProvSpec;
    using SBPKCS12;
    using static SBUtils.__Global;
    using static SBCryptoProv.__Global;
    using static SBCryptoProvDefault.__Global;
    using static SBWinCrypt.__Global;
    using static SBCryptoProvWin32.__Global;

	public partial class TElWin32CryptoProvider : TElExternalCryptoProvider 
	{
		/// <summary>
		/// Algorithm codes. GetKeySpec compares them with the result of GetAlgorithmByOID, and the
		/// sign and decrypt paths compare them with Context.Algorithm.
		/// </summary>
		private const int AlgorithmRC4 = 28673;
		private const int AlgorithmDES = 28674;
		private const int Algorithm3DES = 28675;
		private const int AlgorithmRC2 = 28676;
		private const int AlgorithmAES128 = 28677;
		private const int AlgorithmAES192 = 28678;
		private const int AlgorithmAES256 = 28679;
		private const int AlgorithmRSA = 29697;
		private const int AlgorithmDSA = 29698;

		/// <summary>
		/// Every key handed out by CreateKey or CloneKey. ReleaseKey frees a key only if it is
		/// found here, and every change to the list happens under FLock's write lock.
		/// </summary>
		private ArrayList FKeys;
		/// <summary>
		/// Contexts created by DecryptInit and SignInit. ReleaseCryptoContext frees only contexts
		/// found in this list.
		/// </summary>
		private ArrayList FContexts;
		/// <summary>
		/// Guards FKeys and FContexts. Each writer pairs WaitToWrite with Done in a finally block,
		/// so an exception cannot leave the lock held.
		/// </summary>
		private TElSharedResource FLock;
		/// <summary>
		/// Init sets this to true, and it is read and written through the TryEnhancedCryptoProvider
		/// property.
		/// </summary>
		private bool FTryEnhancedCryptoProvider;
		/// <summary>
		/// Resolves the OID to one of the algorithm codes above, then returns the matching
		/// CryptoAPI algorithm id buffer. For example, an OID that resolves to AlgorithmAES256
		/// yields CALG_AES_256_ID. Any other code throws, and the message names the OID in text
		/// form.
		/// </summary>
		private byte[] GetKeySpec(byte[] OID)
		{
			byte[] Result;
			switch (GetAlgorithmByOID(OID, true)) 
			{
				case AlgorithmRSA:
					Result = CALG_RSA_KEYX_ID;
					break;
				case Algorithm3DES:
					Result = CALG_3DES_ID;
					break;
				case AlgorithmDES:
					Result = CALG_DES_ID;
					break;
				case AlgorithmRC2:
					Result = CALG_RC2_ID;
					break;
				case AlgorithmRC4:
					Result = CALG_RC4_ID;
					break;
				case AlgorithmAES128:
					Result = CALG_AES_128_ID;
					break;
				case AlgorithmAES192:
					Result = CALG_AES_192_ID;
					break;
				case AlgorithmAES256:
					Result = CALG_AES_256_ID;
					break;
				default:
					throw new EElWin32CryptoProviderError(String.Format("Unsupported algorithm ({0})", OIDToStr(OID)));
			}
			return Result;
		}
		/// <summary>
		/// Empties the key list under the write lock. It drops the references without calling
		/// FreeAndNil on each key, unlike ReleaseKey.
		/// </summary>
		private void ClearKeys()
		{
			FLock.WaitToWrite();
			try 
			{
				FKeys.Clear();
			}
			finally
			{
				FLock.Done();
			}
		}
		/// <summary>
		/// Empties the context list under the write lock, in the same way as ClearKeys and without
		/// freeing each context.
		/// </summary>
		private void ClearContexts()
		{
			FLock.WaitToWrite();
			try 
			{
				FContexts.Clear();
			}
			finally
			{
				FLock.Done();
			}
		}
		/// <summary>
		/// Fills the parameter set that DecryptPKIOAEP passes to the default provider. It takes the
		/// hash algorithm OID and hash function OID from the context and selects the OAEP scheme.
		/// </summary>
		private static void FillPars(TElRelativeDistinguishedName Pars, TElWin32CryptoContext WinCtx)
		{
			Pars.Add(SB_CTXPROP_USE_ALGORITHM_PREFIX, SBCryptoProvUtils.__Global.GetBufferFromBool(true));
			Pars.Add(SB_CTXPROP_HASH_ALGORITHM, GetOIDByAlgorithm(WinCtx.FHashAlgorithm));
			Pars.Add(SB_CTXPROP_USE_ALGORITHM_PREFIX, SBCryptoProvUtils.__Global.GetBufferFromBool(WinCtx.FInputIsHash));
			Pars.Add(SB_CTXPROP_HASH_FUNC_OID, WinCtx.FHashFuncOID);
			Pars.Add(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_OAEP);
		}
		/// <summary>
		/// Parameter set for SignPKIPSS. It marks the input as an already computed hash and selects
		/// the PSS scheme, with the hash OIDs taken from the context.
		/// </summary>
		private void FillPars2(TElRelativeDistinguishedName Pars, TElWin32CryptoContext WinCtx)
		{
			Pars.Add(SB_CTXPROP_USE_ALGORITHM_PREFIX, SBCryptoProvUtils.__Global.GetBufferFromBool(true));
			Pars.Add(SB_CTXPROP_HASH_ALGORITHM, GetOIDByAlgorithm(WinCtx.FHashAlgorithm));
			Pars.Add(SB_CTXPROP_INPUT_IS_HASH, SBCryptoProvUtils.__Global.GetBufferFromBool(true));
			Pars.Add(SB_CTXPROP_HASH_FUNC_OID, WinCtx.FHashFuncOID);
			Pars.Add(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_PSS);
		}
		/// <summary>
		/// Signs a CryptoAPI hash handle in two CryptSignHash calls. The first passes a null
		/// pointer to learn the size in DataSize, and the second writes into a pinned array. If
		/// OutBufSize is too small, the needed size is written back and false is returned, so
		/// callers can size a buffer and retry. If the first call fails, OutBufSize becomes 0.
		/// </summary>
		private bool SignPKIInternal(uint Hash, uint KeySpec, ref byte[] OutBuf, int OutBufStartIndex, ref int OutBufSize, TElCustomCryptoContext Context, ref GCHandle BufPin)
		{
			uint DataSize = 0;
			bool Result = (CryptSignHash(Hash, KeySpec, null, 0, IntPtr.Zero, ref DataSize) != 0);
			if (Result)
			{
				if (Context.Algorithm == AlgorithmDSA)
					DataSize += 16;
				if (OutBufSize < (int)DataSize)
				{
					OutBufSize = (int)DataSize;
					Result = false;
				}
				else
				{
					byte[] Sig = null;
					SetLength(ref Sig, (int)DataSize);
					// Pinning keeps Sig at a fixed address while native code writes into it. The
					// handle is freed in finally, even if the call throws.
					BufPin = GCHandle.Alloc(Sig, GCHandleType.Pinned);
					try 
					{
						Result = (CryptSignHash(Hash, KeySpec, null, 0, Marshal.UnsafeAddrOfPinnedArrayElement(Sig, 0), ref DataSize) != 0);
					}
					finally 
					{
						BufPin.Free();
					}
					// CryptoAPI emits RSA signatures with the least significant byte first. The
					// loop reverses them into OutBuf, so byte i comes from Sig[DataSize-1-i].
					if (Context.Algorithm != AlgorithmDSA)
					{
						for (int i = 0; i <= (int)DataSize - 1; i++) 
						{
							OutBuf[i + OutBufStartIndex] = Sig[(int)DataSize - i - 1];
						}
						OutBufSize = (int)DataSize;
					}
					else 
					{
						// A 40-byte DSA result holds two 20-byte halves. After reversing all 40
						// bytes, S sits in bytes 0..19 and R in bytes 20..39, which is why R is
						// cloned from offset 20.
						if (DataSize == 0x28L)
						{
							for (int i = 0; i <= ((int)DataSize / 2) - 1; i++) 
							{
								byte Tmp = Sig[(int)DataSize - i - 1];
								Sig[(int)DataSize - i - 1] = Sig[i];
								Sig[i] = Tmp;
							}
                            int TempOutBufSize = 0;
							byte[] R = CloneBuffer(Sig, 20, 20);
							byte[] S = CloneBuffer(Sig, 0, 20);
							// EncodeSignature is called once to fill TempOutBufSize. Sig is then
							// resized to that length and the encoding is repeated into it.
							SBDSA.__Global.EncodeSignature(R, S, ref Sig, ref TempOutBufSize);
							SetLength(ref Sig, TempOutBufSize);
							SBDSA.__Global.EncodeSignature(R, S, ref Sig, ref TempOutBufSize);
							// If the encoded signature does not fit, the caller gets the needed
							// size in OutBufSize and a false result.
							if (TempOutBufSize <= OutBufSize)
							{
								Move(Sig, 0, OutBuf, OutBufStartIndex, TempOutBufSize);
								OutBufSize = TempOutBufSize;
							}
							else 
							{
								OutBufSize = TempOutBufSize;
								Result = false;
							}
						}
						else 
						{
							// DSA output of any other length is copied as produced, with no
							// reversal or re-encoding.
							if ((int)DataSize <= OutBufSize)
							{
								OutBufSize = (int)DataSize;
								Move(Sig, 0, OutBuf, OutBufStartIndex, OutBufSize);
							}
							else 
							{
								OutBufSize = (int)DataSize;
								Result = false;
							}
						}
					}
				}
			}
			else 
			{
				OutBufSize = 0;
			}
			return Result;
		}
		/// <summary>
		/// Performs OAEP decryption outside CryptoAPI. The private key is exported from the Win32
		/// key into an RSA key of the default provider, which then decrypts using the FillPars
		/// parameters.
		/// </summary>
		private bool DecryptPKIOAEP(TElCustomCryptoContext Context, byte[] Buffer, int StartIndex, int Size, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize)
		{
			bool Result = false;
			// The output must hold at least Bits/8+1 bytes; a 2048-bit key, for example, needs
			// 257. A smaller OutSize is replaced by that figure and false is returned without
			// decrypting.
			if (((TElWin32CryptoContext)Context).FKey.Bits / 8 + 1 > OutSize) 
			{
				OutSize = ((TElWin32CryptoContext)Context).FKey.Bits / 8 + 1;
				return Result;
			}
			TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
			// The whole approach depends on exporting the private key, so a non-exportable key
			// throws.
			if (!WinCtx.FKey.IsExportable)
				throw new EElWin32CryptoProviderError("Failed to export secret key");
			TElCustomCryptoProvider Prov = DefaultCryptoProvider();
			TElCustomCryptoKey Key = Prov.CreateKey(AlgorithmRSA, 0, null);
			try 
			{
				int WantBits;
				byte[] Bits = null;
				WantBits = 0;
				// Two-pass export: the first call with WantBits 0 reports the needed length, Bits
				// is sized to it, and the second call fills it.
				WinCtx.FKey.ExportSecret(ref Bits, 0, ref WantBits, null);
				SetLength(ref Bits, WantBits);
				WinCtx.FKey.ExportSecret(ref Bits, 0, ref WantBits, null);
				Key.ImportSecret(Bits, 0, WantBits, null);
				TElRelativeDistinguishedName Pars = new TElRelativeDistinguishedName();
				try 
				{
						FillPars(Pars, WinCtx);
						Prov.Decrypt(AlgorithmRSA, 0, Key, Buffer, StartIndex, Size, 
							ref OutBuffer, OutStartIndex, ref OutSize, Pars, null, null);
					Result = true;
				}
				finally
				{
					// FreeAndNil takes an object by ref, and a ref argument must match that type
					// exactly, so the value passes through an object temporary and is cast back.
					object __temp = Pars;
					FreeAndNil(ref __temp);
					Pars = (TElRelativeDistinguishedName)__temp;
				}
			}
			finally
			{
				// The temporary RSA key is released in finally, so the exported key material does
				// not outlive the call even when decryption throws.
				Prov.ReleaseKey(ref Key);
			}
			return Result;
		}
		/// <summary>
		/// PSS signing follows the same route as DecryptPKIOAEP: the same size precheck,
		/// exportability check and key export. The default provider then signs with FillPars2
		/// parameters, and the input is treated as a hash.
		/// </summary>
		private bool SignPKIPSS(TElCustomCryptoContext Context, byte[] Buffer, int StartIndex, int Size, ref byte[] OutBuffer, int OutStartIndex, ref int OutSize)
		{
			bool Result = false;
			if (((TElWin32CryptoContext)Context).FKey.Bits / 8 + 1 > OutSize) 
			{
				OutSize = ((TElWin32CryptoContext)Context).FKey.Bits / 8 + 1;
				return Result;
			}
			TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
			if (!WinCtx.FKey.IsExportable)
				throw new EElWin32CryptoProviderError("Failed to export secret key");
			TElCustomCryptoProvider Prov = DefaultCryptoProvider();
			TElCustomCryptoKey Key = Prov.CreateKey(AlgorithmRSA, 0, null);
			try 
			{
				int WantBits;
				byte[] Bits = null;
				WantBits = 0;
				WinCtx.FKey.ExportSecret(ref Bits, 0, ref WantBits, null);
				SetLength(ref Bits, WantBits);
				WinCtx.FKey.ExportSecret(ref Bits, 0, ref WantBits, null);
				Key.ImportSecret(Bits, 0, WantBits, null);
				TElRelativeDistinguishedName Pars = new TElRelativeDistinguishedName();
				try 
				{
						FillPars2(Pars, WinCtx);
						Prov.Sign(AlgorithmRSA, Key, true, Buffer, StartIndex, Size,
							ref OutBuffer, OutStartIndex, ref OutSize, Pars, null, null);
					Result = true;
				}
				finally
				{
					object __temp = Pars;
					FreeAndNil(ref __temp);
					Pars = (TElRelativeDistinguishedName)__temp;
				}
			}
			finally
			{
				Prov.ReleaseKey(ref Key);
			}
			return Result;
		}
		/// <summary>
		/// Creates the lists and the lock that every other member relies on, and turns on
		/// FTryEnhancedCryptoProvider.
		/// </summary>
		public override void Init()
		{
			FKeys = new ArrayList();
			FContexts = new ArrayList();
			FLock = new TElSharedResource();
			FTryEnhancedCryptoProvider = true;
		}
		public override void Deinit()
		{
			// Both lists are cleared while FLock still exists, because ClearKeys and ClearContexts
			// take it. FLock is freed last.
			ClearKeys();
			ClearContexts();
			object __temp = FKeys;
			FreeAndNil(ref __temp);
			FKeys = (ArrayList)__temp;
			__temp = FContexts;
			FreeAndNil(ref __temp);
			FContexts = (ArrayList)__temp;
			__temp = FLock;
			FreeAndNil(ref __temp);
			FLock = (TElSharedResource)__temp;
		}
		public override bool IsAlgorithmSupported(int Algorithm, int Mode)
		{
			return true;
		}
		/// <summary>
		/// Resolves the OID to an algorithm code and answers through the integer overload.
		/// </summary>
		public override bool IsAlgorithmSupported(byte[] AlgOID, byte[] AlgParams, int Mode)
		{
			return IsAlgorithmSupported(GetAlgorithmByOID(AlgOID, true), Mode);
		}
		/// <summary>
		/// After the support check, property lookups are answered entirely by the default provider.
		/// </summary>
		public override byte[] GetAlgorithmProperty(int Algorithm, int Mode, byte[] PropID)
		{
			if (!IsAlgorithmSupported(Algorithm, Mode))
				throw new EElWin32CryptoProviderError(String.Format("Unsupported algorithm ({0})", Algorithm));
			return DefaultCryptoProvider().GetAlgorithmProperty(Algorithm, Mode, PropID);
		}
		public override byte[] GetAlgorithmProperty(byte[] AlgOID, byte[] AlgParams, int Mode, byte[] PropID)
		{
			if (!IsAlgorithmSupported(AlgOID, AlgParams, Mode))
				throw new EElWin32CryptoProviderError(String.Format("Unsupported algorithm ({0})", OIDToStr(AlgOID)));
			return DefaultCryptoProvider().GetAlgorithmProperty(AlgOID, AlgParams, Mode, PropID);
		}
		public override int GetAlgorithmClass(int Algorithm)
		{
			return DefaultCryptoProvider().GetAlgorithmClass(Algorithm);
		}
		public override int GetAlgorithmClass(byte[] AlgOID, byte[] AlgParams)
		{
			return DefaultCryptoProvider().GetAlgorithmClass(AlgOID, AlgParams);
		}
		/// <summary>
		/// Makes a Win32 key owned by this provider and stores the algorithm code on it. The key is
		/// then recorded, so ReleaseKey will accept and free it.
		/// </summary>
		public override TElCustomCryptoKey CreateKey(int Algorithm, int Mode, TElRelativeDistinguishedName Params = null)
		{
	
			TElCustomCryptoKey Key = new TElWin32CryptoKey(this);
			((TElWin32CryptoKey)Key).FAlgorithm = Algorithm;
			
			FLock.WaitToWrite();
			try 
			{
				FKeys.Add(Key);
			}
			finally
			{
				FLock.Done();
			}
			
			return Key;
		}
		/// <summary>
		/// Same as the integer overload, except the algorithm code comes from GetAlgorithmByOID
		/// with false as its second argument.
		/// </summary>
		public override TElCustomCryptoKey CreateKey(byte[] AlgOID, byte[] AlgParams, TElRelativeDistinguishedName Params = null)
		{
			TElCustomCryptoKey Key = new TElWin32CryptoKey(this);
			((TElWin32CryptoKey)Key).FAlgorithm = GetAlgorithmByOID(AlgOID, false);
			
			FLock.WaitToWrite();
			try 
			{
				FKeys.Add(Key);
			}
			finally
			{
				FLock.Done();
			}
			
			return Key;
		}
		/// <summary>
		/// The clone is recorded in FKeys like any created key, so it must also be returned through
		/// ReleaseKey.
		/// </summary>
		public override TElCustomCryptoKey CloneKey(TElCustomCryptoKey Key)
		{
			TElCustomCryptoKey Result = Key.Clone(null);
			
			FLock.WaitToWrite();
			try 
			{
				FKeys.Add(Result);
			}
			finally
			{
				FLock.Done();
			}
			
			return Result;
		}
		/// <summary>
		/// Looks the key up under the write lock. A key that is not in FKeys is neither freed nor
		/// set to null, and a recorded one is removed, freed and set to null.
		/// </summary>
		public override void ReleaseKey(ref TElCustomCryptoKey Key)
		{
			
			FLock.WaitToWrite();
			try 
			{
				int I = FKeys.IndexOf(Key);
				if (I >= 0)
				{
					FKeys.RemoveAt(I);
					object __temp = Key;
					FreeAndNil(ref __temp);
					Key = (TElCustomCryptoKey)__temp;
				}
			}
			finally
			{
				FLock.Done();
			}
		}
		/// <summary>
		/// Deleting keys is not offered; every call throws.
		/// </summary>
		public override void DeleteKey(ref TElCustomCryptoKey Key)
		{
			throw new EElWin32CryptoProviderError("Feature not available");
		}
		/// <summary>
		/// Encryption is done entirely by the default provider. The context it returns is not
		/// recorded in FContexts.
		/// </summary>
		public override TElCustomCryptoContext EncryptInit(
			int Algorithm, 
			int Mode,
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result;
			Result = DefaultCryptoProvider().EncryptInit(Algorithm, Mode, Key, Params, ProgressFunc, ProgressData);
			return Result;
		}

		public override TElCustomCryptoContext EncryptInit(
			byte[] AlgOID, 
			byte[] AlgParams,
			int Mode, 
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result;
			Result = DefaultCryptoProvider().EncryptInit(AlgOID, AlgParams, Mode, Key, Params, ProgressFunc, ProgressData);
			return Result;
		}
		/// <summary>
		/// Builds a Win32 decrypt context and records it, so DecryptUpdate/DecryptFinal accept it
		/// and ReleaseCryptoContext can free it.
		/// </summary>
		public override TElCustomCryptoContext DecryptInit(
			int Algorithm,
			int Mode,
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result = new TElWin32CryptoContext(Algorithm, Mode, Key, TSBWin32CryptoContextOperation.ccoDecrypt, this, Params);

			FLock.WaitToWrite();
			try 
			{
				FContexts.Add(Result);
			}
			finally
			{
				FLock.Done();
			}

			return Result;
		}
		public override TElCustomCryptoContext DecryptInit(
			byte[] AlgOID,
			byte[] AlgParams,
			int Mode,
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result = new TElWin32CryptoContext(AlgOID, AlgParams, Mode, Key, TSBWin32CryptoContextOperation.ccoDecrypt, this, Params);

			FLock.WaitToWrite();
			try 
			{
				FContexts.Add(Result);
			}
			finally
			{
				FLock.Done();
			}

			return Result;
		}
		/// <summary>
		/// Only detached signatures are accepted; any other request throws. The context is created
		/// with mode 0 and recorded like decrypt contexts.
		/// </summary>
		public override TElCustomCryptoContext SignInit(
			int Algorithm,
			TElCustomCryptoKey Key,
			bool Detached,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (!Detached)
				throw new EElWin32CryptoProviderError("Feature not available");
			TElCustomCryptoContext Result = new TElWin32CryptoContext(Algorithm, 0, Key, TSBWin32CryptoContextOperation.ccoSignDetached, this, Params);

			FLock.WaitToWrite();
			try 
			{
				FContexts.Add(Result);
			}
			finally
			{
				FLock.Done();
			}

			return Result;
		}
		public override TElCustomCryptoContext SignInit(
			byte[] AlgOID,
			byte[] AlgParams,
			TElCustomCryptoKey Key,
			bool Detached,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (!Detached)
				throw new EElWin32CryptoProviderError("Feature not available");
			TElCustomCryptoContext Result = new TElWin32CryptoContext(AlgOID, AlgParams, 0, Key, TSBWin32CryptoContextOperation.ccoSignDetached, this, Params);

			FLock.WaitToWrite();
			try 
			{
				FContexts.Add(Result);
			}
			finally
			{
				FLock.Done();
			}

			return Result;
		}
		/// <summary>
		/// Verification is fully delegated, including creation of the context.
		/// </summary>
		public override TElCustomCryptoContext VerifyInit(
			int Algorithm,
			TElCustomCryptoKey Key,
			byte[] SigBuffer,
			int SigStartIndex,
			int SigSize,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result;
			Result = DefaultCryptoProvider().VerifyInit(Algorithm, Key, SigBuffer, SigStartIndex, SigSize, Params, ProgressFunc, ProgressData);
			return Result;
		}
		public override TElCustomCryptoContext VerifyInit(
			byte[] AlgOID,
			byte[] AlgParams,
			TElCustomCryptoKey Key,
			byte[] SigBuffer,
			int SigStartIndex,
			int SigSize,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result;
			Result = DefaultCryptoProvider().VerifyInit(AlgOID, AlgParams, Key, SigBuffer, SigStartIndex, SigSize, Params, ProgressFunc, ProgressData);
			return Result;
		}
		public override void EncryptUpdate(
			TElCustomCryptoContext Context,
			byte[] InBuffer,
			int InStartIndex,
			int InSize,
			ref byte[] OutBuffer,
			int OutStartIndex,
			ref int OutSize, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			DefaultCryptoProvider().EncryptUpdate(Context, InBuffer, InStartIndex, InSize, 
				ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
		}
		/// <summary>
		/// Public-key contexts only collect input here, and all output comes from DecryptFinal.
		/// Symmetric contexts with a native key handle decrypt through CryptDecrypt. Any other key
		/// falls back to the default provider.
		/// </summary>
		public override void DecryptUpdate(
			TElCustomCryptoContext Context,
			byte[] InBuffer,
			int InStartIndex,
			int InSize,
			ref byte[] OutBuffer,
			int OutStartIndex,
			ref int OutSize, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (!(Context is TElWin32CryptoContext))
				throw new EElWin32CryptoProviderError("Invalid context");
			TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
			if (WinCtx.FContextType == TSBWin32CryptoContextType.cctPKICrypto)
			{
				// A null OutBuffer is a size query. The answer 1 is only a nonzero placeholder,
				// because nothing is produced before DecryptFinal.
				if (OutBuffer != null)
				{
					int TempOutSize;
					if (WinCtx.FSpool == null)
						TempOutSize = 0;
					else
						TempOutSize = WinCtx.FSpool.Length;
					// Grows FSpool and appends the input, so repeated calls concatenate the whole
					// ciphertext for DecryptFinal.
					SetLength(ref WinCtx.FSpool, TempOutSize + InSize);
					Move(InBuffer, InStartIndex, WinCtx.FSpool, TempOutSize, InSize);
					OutSize = 0;
				}
				else
					OutSize = 1;
			}
			else 
			{
				if ((WinCtx.FKey is TElWin32CryptoKey) && (((TElWin32CryptoKey)WinCtx.FKey).FHandle != 0))
				{
					// With no output space, the caller is told that up to InSize bytes may come
					// out.
					if (OutSize == 0 || OutBuffer == null)
					{
						OutSize = InSize;
						return;
					}
					UInt32 nOutSize = (UInt32)InSize;
					GCHandle BufPin = GCHandle.Alloc(InBuffer, GCHandleType.Pinned);
					UInt32 Result;
					try 
					{
						// CryptDecrypt works in place, so the caller's InBuffer is overwritten
						// with plaintext. Final is passed as false, so padding is left in the data
						// and nOutSize returns the decrypted length.
						Result = CryptDecrypt(((TElWin32CryptoKey)WinCtx.FKey).FHandle, 0, 0, 0, Marshal.UnsafeAddrOfPinnedArrayElement(InBuffer, InStartIndex), ref nOutSize);
					}
					finally 
					{
						BufPin.Free();
					}
					if (Result != 0)
					{
						int TempInSize;
						int TempSpoolSize;
						int TempOutSize;
						if (WinCtx.FSpool == null)
							TempSpoolSize = 0;
						else
							TempSpoolSize = WinCtx.FSpool.Length;
						// The last BlockSize bytes of spool plus new plaintext are held back, so
						// that DecryptFinal can check and strip padding. Example: BlockSize 16,
						// empty spool, 32 bytes in gives TempInSize 16, so 16 bytes go out and 16
						// stay in the spool.
						TempInSize = TempSpoolSize + (int)nOutSize - WinCtx.BlockSize;
						TempOutSize = 0;
						if (WinCtx.FSpool == null)
							TempSpoolSize = 0;
						else
							TempSpoolSize = WinCtx.FSpool.Length;
						// Held-back bytes from earlier calls go out first. On a second 32-byte
						// call with 16 spooled bytes, TempInSize is 32 and HaveSpool is 16, so the
						// old 16 bytes are written and then 16 new ones follow.
						int HaveSpool = (int)Min(TempInSize, TempSpoolSize);
						Move(WinCtx.FSpool, 0, OutBuffer, OutStartIndex, HaveSpool);
						Move(WinCtx.FSpool, HaveSpool, WinCtx.FSpool, 0, TempSpoolSize - HaveSpool);
						SetLength(ref WinCtx.FSpool, TempSpoolSize - HaveSpool);
						TempOutSize = TempOutSize + HaveSpool;
						TempInSize = TempInSize - HaveSpool;
						Move(InBuffer, InStartIndex, OutBuffer, OutStartIndex + TempOutSize, TempInSize);
						TempOutSize = TempOutSize + TempInSize;
						if (WinCtx.FSpool == null)
							TempSpoolSize = 0;
						else
							TempSpoolSize = WinCtx.FSpool.Length;
						// Whatever part of the new plaintext was not emitted becomes the spool,
						// again holding back the last BlockSize bytes.
						SetLength(ref WinCtx.FSpool, TempSpoolSize + (int)nOutSize - TempInSize);
						Move(InBuffer, InStartIndex + TempInSize, WinCtx.FSpool, TempSpoolSize, (int)nOutSize - TempInSize);
						OutSize = TempOutSize;
					}
					else 
						throw new EElWin32CryptoProviderError(String.Format("CryptoAPI error {0}", Marshal.GetLastWin32Error()));
				}
				else 
					DefaultCryptoProvider().DecryptUpdate(Context, InBuffer, InStartIndex, InSize, 
						ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
			}
		}
		/// <summary>
		/// On public-key contexts, input that is already a hash is collected in FSpool; other input
		/// feeds FHashContext. Contexts of any other type produce no output here.
		/// </summary>
		public override void SignUpdate(
			TElCustomCryptoContext Context,
			byte[] InBuffer,
			int InStartIndex,
			int InSize,
			ref byte[] OutBuffer,
			int OutStartIndex,
			ref int OutSize, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (!(Context is TElWin32CryptoContext))
				throw new EElWin32CryptoProviderError("Invalid context");
			if (((TElWin32CryptoContext)Context).FContextType == TSBWin32CryptoContextType.cctPKICrypto)
			{
				if (OutBuffer != null)
				{
					TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
					if (WinCtx.FInputIsHash)
					{
						int TempOutSize;
						if (WinCtx.FSpool == null)
							TempOutSize = 0;
						else
							TempOutSize = WinCtx.FSpool.Length;
						SetLength(ref WinCtx.FSpool, TempOutSize + InSize);
						Move(InBuffer, InStartIndex, WinCtx.FSpool, TempOutSize, InSize);
						OutSize = 0;
					}
					else 
					{
						HashUpdate(WinCtx.FHashContext, InBuffer, InStartIndex, InSize, Params, null, null);
						OutSize = 0;
					}
				}
				else
					OutSize = 1;
			}
		}
		public override void VerifyUpdate(
			TElCustomCryptoContext Context,
			byte[] InBuffer,
			int InStartIndex,
			int InSize,
			ref byte[] OutBuffer,
			int OutStartIndex,
			ref int OutSize, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			DefaultCryptoProvider().VerifyUpdate(Context, InBuffer, InStartIndex, InSize, 
				ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
		}
		public override void EncryptFinal(
			TElCustomCryptoContext Context,
			ref byte[] Buffer,
			int StartIndex,
			ref int Size, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			DefaultCryptoProvider().EncryptFinal(Context, ref Buffer, StartIndex, ref Size, Params, ProgressFunc, ProgressData);
		}
		/// <summary>
		/// For public-key contexts, DecryptPKI runs on the whole spool, first to learn the size and
		/// then into Buffer; a null Buffer only reports the size, which is at least 1. For
		/// symmetric native-key contexts, the held-back final block is checked and stripped of
		/// padding.
		/// </summary>
		public override void DecryptFinal(
			TElCustomCryptoContext Context,
			ref byte[] Buffer,
			int StartIndex,
			ref int Size, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (!(Context is TElWin32CryptoContext))
				throw new EElWin32CryptoProviderError("Invalid context");
			TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
			if (WinCtx.FContextType == TSBWin32CryptoContextType.cctPKICrypto)
			{
				int OutSize;
				byte[] OutBuffer = null;
				OutSize = 0;
				DecryptPKI(WinCtx, WinCtx.FSpool, 0, (WinCtx.FSpool == null) ? 0 : WinCtx.FSpool.Length, 
					ref OutBuffer, 0, ref OutSize);
				if (Buffer == null)
				{
					Size = OutSize;
					if (Size == 0)
						Size = 1;
				}
				else 
				{
					if (Size < OutSize)
						throw new EElWin32CryptoProviderError("Buffer too small");
					bool res = DecryptPKI(WinCtx, WinCtx.FSpool, 0, (WinCtx.FSpool == null) ? 0 : WinCtx.FSpool.Length, 
						ref Buffer, StartIndex, ref Size);
					if (!res)
						throw new EElWin32CryptoProviderError("Decryption failed");
				}
			}
			else 
			{	
				if ((WinCtx.FKey is TElWin32CryptoKey) && (((TElWin32CryptoKey)WinCtx.FKey).FHandle != 0))
				{
					// A Size of 0 asks for an upper bound, so the spool length is reported.
					if (Size == 0)
					{
						if (WinCtx.FSpool == null)
							Size = 0;
						else
							Size = WinCtx.FSpool.Length;
					}
					else 
					{
						if (WinCtx.FSpool != null && WinCtx.FSpool.Length > 0)
						{
							// The last byte gives the padding length n, and each of the last n
							// bytes must equal n. Example: a 16-byte spool ending in four 04 bytes
							// yields Size 12, and those 12 bytes are copied out.
							int PaddingByte = WinCtx.FSpool[WinCtx.FSpool.Length - 1];
							int TempSpoolSize;
							if (WinCtx.FSpool == null)
								TempSpoolSize = 0;
							else
								TempSpoolSize = WinCtx.FSpool.Length;
							int SpoolSize = TempSpoolSize;
							if (PaddingByte > SpoolSize)
								throw new EElWin32CryptoProviderError("Invalid symmetric cipher padding");
							else 
							{
								for (int i = 0; i <= PaddingByte - 1;  i++)
								{
									if (WinCtx.FSpool[SpoolSize - i - 1] != PaddingByte)
										throw new EElWin32CryptoProviderError("Invalid symmetric cipher padding");
								}
								Size = SpoolSize - PaddingByte;
								Move(WinCtx.FSpool, 0, Buffer, StartIndex, Size);
							}
						}
						else 
							Size = 0;
					}
				}
				else 
					Size = 0;
			}
		}
		/// <summary>
		/// Builds the data to sign once and keeps it in FSignSource. It is the spool when the input
		/// is a hash, the finished digest when a hash context exists, and EmptyBuffer otherwise.
		/// Then SignPKI runs twice, first to learn the size and then into Buffer.
		/// </summary>
		public override void SignFinal(
			TElCustomCryptoContext Context,
			ref byte[] Buffer,
			int StartIndex,
			ref int Size, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			if (((TElWin32CryptoContext)Context).FContextType == TSBWin32CryptoContextType.cctPKICrypto)
			{
				TElWin32CryptoContext WinCtx = (TElWin32CryptoContext)Context;
				// Because FSignSource persists, the second SignFinal call after a size query
				// reuses it and does not finish the hash context again, which the first call has
				// already released.
				if ((WinCtx.FSignSource == null) || (WinCtx.FSignSource.Length == 0))
				{
					if (WinCtx.FInputIsHash)
						WinCtx.FSignSource = WinCtx.FSpool;
					else 
					{
						if (WinCtx.FHashContext != null)
						{
							byte[] Tmp = HashFinal(WinCtx.FHashContext, null, null, null);
							// The hash context is released through its own provider and set to
							// null by reference.
							if (WinCtx.FHashContext.CryptoProvider != null)
								WinCtx.FHashContext.CryptoProvider.ReleaseCryptoContext(ref WinCtx.FHashContext);
							WinCtx.FSignSource = Tmp;
						}
						else 
							WinCtx.FSignSource = EmptyBuffer;
					}
				}
				int OutSize = 0;
				byte[] OutBuffer = null;
				SignPKI(WinCtx, WinCtx.FSignSource, 0, (WinCtx.FSignSource == null) ? 0 : WinCtx.FSignSource.Length, 
					ref OutBuffer, 0, ref OutSize);
				// A null Buffer is a size query; the reported size is at least 1 so the caller
				// allocates something.
				if (Buffer == null)
				{
					Size = OutSize;
					if (Size == 0)
						Size = 1;
				}
				else 
				{
					if (Size < OutSize)
						throw new EElWin32CryptoProviderError("Buffer too small");
					bool bres = SignPKI(WinCtx, WinCtx.FSignSource, 0, (WinCtx.FSignSource == null) ? 0 : WinCtx.FSignSource.Length, 
						ref Buffer, StartIndex, ref Size);
					if (!bres)
						throw new EElWin32CryptoProviderError("Signing failed");
				}
			}
		}
		/// <summary>
		/// Verification results come entirely from the default provider.
		/// </summary>
		public override int VerifyFinal(
			TElCustomCryptoContext Context,
			ref byte[] Buffer,
			int StartIndex,
			ref int Size, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			int Result = DefaultCryptoProvider().VerifyFinal(Context, ref Buffer, StartIndex, 
				ref Size, Params, ProgressFunc, ProgressData);
			return Result;
		}
		/// <summary>
		/// Hashing is delegated. SignUpdate and SignFinal also reach the default provider through
		/// these methods when working on FHashContext.
		/// </summary>
		public override TElCustomCryptoContext HashInit(
			int Algorithm,
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result = DefaultCryptoProvider().HashInit(Algorithm, Key,  Params, ProgressFunc, 
				ProgressData);
			return Result;
		}
		public override TElCustomCryptoContext HashInit(
			byte[] AlgOID,
			byte[] AlgParams,
			TElCustomCryptoKey Key,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			TElCustomCryptoContext Result = DefaultCryptoProvider().HashInit(AlgOID, AlgParams, Key, Params, ProgressFunc, 
				ProgressData);
			return Result;
		}
		public override void HashUpdate(
			TElCustomCryptoContext Context,
			byte[] Buffer,
			int StartIndex,
			int Size, 
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			DefaultCryptoProvider().HashUpdate(Context, Buffer, StartIndex, Size, Params, ProgressFunc, 
				ProgressData);
		}
		public override byte[] HashFinal(
			TElCustomCryptoContext Context,
			TElRelativeDistinguishedName Params = null,
			TSBProgressFunc ProgressFunc = null,
			object ProgressData = null)
		{
			byte[] Result = DefaultCryptoProvider().HashFinal(Context, Params, ProgressFunc, ProgressData);
			return Result;
		}
		/// <summary>
		/// Only Win32 contexts are accepted; any other type throws. Contexts that are not recorded
		/// in FContexts are left untouched, and recorded ones are removed, freed and set to null.
		/// </summary>
		public override void ReleaseCryptoContext(ref TElCustomCryptoContext Context)
		{
			if (!(Context is TElWin32CryptoContext))
				throw new EElWin32CryptoProviderError("Invalid context");
				
			FLock.WaitToWrite();
			try 
			{
				int I = FContexts.IndexOf(Context);
				if (I >= 0)
				{
					FContexts.RemoveAt(I);
					object __temp = Context;
					FreeAndNil(ref __temp);
					Context = (TElCustomCryptoContext)__temp;
				}
			}
			finally
			{
				FLock.Done();
			}
		}
		/// <summary>
		/// Key storages are not offered by this provider; creating, releasing and deleting them all
		/// throw.
		/// </summary>
		public override TElCustomCryptoKeyStorage CreateKeyStorage(bool Persistent, TElRelativeDistinguishedName Params = null)
		{
			throw new EElWin32CryptoProviderError("Feature not available");
		}
		public override void ReleaseKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
		{
			throw new EElWin32CryptoProviderError("Feature not available");
		}
		public override void DeleteKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
		{
			throw new EElWin32CryptoProviderError("Feature not available");
		}
		/// <summary>
		/// Random number generation, seeding and initialisation are delegated to the default
		/// provider.
		/// </summary>
		public override void RandomInit(
			byte[] BaseData,
			int BaseStartIndex,
			int BaseDataSize, 
			TElRelativeDistinguishedName Params = null)
		{
			DefaultCryptoProvider().RandomInit(BaseData, BaseStartIndex, BaseDataSize, Params);
		}
		public override void RandomSeed(byte[] Data, int DataStartIndex, int DataSize)
		{
			DefaultCryptoProvider().RandomSeed(Data, DataStartIndex, DataSize);
		}
		public override void RandomGenerate(ref byte[] Buffer, int StartIndex, int Size)
		{
			DefaultCryptoProvider().RandomGenerate(ref Buffer, StartIndex, Size);
		}
		public override int RandomGenerate(int MaxValue)
		{
			int Result = DefaultCryptoProvider().RandomGenerate(MaxValue);
			return Result;
		}

		/// <summary>
		/// Exposes FTryEnhancedCryptoProvider, which Init sets to true.
		/// </summary>
		public bool TryEnhancedCryptoProvider
		{
			get
			{
				return FTryEnhancedCryptoProvider;
			}
			set
			{
				FTryEnhancedCryptoProvider = value;
			}
		}
		/// <summary>
		/// Returns the single MetaClass instance shared by all providers of this type.
		/// </summary>
		public override TElCustomCryptoProvider.MetaClass GetMetaClass()
		{
			return MetaClass.instance;
		}
		/// <summary>
		/// Registers the shared MetaClass instance as the default provider through DoSetAsDefault.
		/// </summary>
		public static void SetAsDefault()
		{
			MetaClass.instance.SetAsDefault();
		}
		public class MetaClass : TElExternalCryptoProvider.MetaClass
		{
			public static MetaClass Instance
			{
				get {
					return instance;
				}
			}
			public override System.Type ActualType
			{
				get {
					return typeof(TElWin32CryptoProvider);
				}
			}
			public override void SetAsDefault()
			{
				TElCustomCryptoProvider.DoSetAsDefault(instance);
			}
			/// <summary>
			/// Created once in a static initializer; the Instance property, GetMetaClass and
			/// SetAsDefault all hand out this object.
			/// </summary>
			internal static readonly MetaClass instance = new MetaClass();
			/// <summary>
			/// Not public, so the static instance is the normal way to obtain this metaclass.
			/// </summary>
			protected internal MetaClass()
			{
			}
			/// <summary>
			/// Creates a fresh provider.
			/// </summary>
			public override object @new()
			{					
				return new TElWin32CryptoProvider();
			}
		}
	}
}

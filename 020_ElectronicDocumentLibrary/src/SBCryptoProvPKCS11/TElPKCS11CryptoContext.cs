/*
 * A PKCS#11 crypto context that holds an algorithm, key, operation and a set of options: hash
 * algorithm, input-is-hash flag, hash OID, algorithm prefix and the PKCS#1/OAEP/PSS scheme. Both
 * constructors store their arguments and call Init. Init classifies the algorithm as public-key,
 * symmetric or undefined, applies each Params entry through SetContextProp, then calls
 * PrepareOperation. For detached sign or verify on raw input, PrepareOperation opens a hash
 * context from the provider, and Dispose gives it back. Options are read and written as byte
 * buffers through GetContextProp and SetContextProp, while most size, mode and padding accessors
 * throw.
 */
using System;
using System.Runtime.InteropServices;
using SBCryptoProv;
using SBCryptoProvPKCS11;
using SBUtils;
using SBPKCS11T;
using SBPKCS11;
using SBX509;
using QUABELIO;
using SBConstants;
using SBRDN;
using SBCryptoProvUtils;



namespace SBCryptoProvPKCS11
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	internal class TElPKCS11CryptoContext : TElCustomCryptoContext
	{
		protected internal int FAlgorithm;
		protected internal TElCustomCryptoKey FKey;
		protected internal byte[] FSpool;
		protected internal byte[] FSignSource;
		protected internal TSBPKCS11CryptoContextType FContextType;
		protected internal int FHashAlgorithm;
		protected internal bool FInputIsHash;
		protected internal byte[] FHashFuncOID;
		protected internal TElCustomCryptoContext FHashContext;
		protected internal TSBPKCS11CryptoContextOperation FOperation;
		protected internal bool FUseAlgorithmPrefix;
		/// <summary>
		/// SetContextProp leaves at most one of FUseOAEP and FUsePSS true; both false means PKCS#1.
		/// </summary>
		protected internal bool FUseOAEP;
		protected internal bool FUsePSS;

		protected internal override int GetAlgorithm()
		{
			return FAlgorithm;
		}

		protected internal override int GetAlgorithmClass()
		{
			return FProvider.GetAlgorithmClass(FAlgorithm);
		}

		/// <summary>
		/// Key size in bits comes from the key, or is 0 when there is none.
		/// </summary>
		protected internal override int GetKeySize()
		{
			int Result;
			if (FKey != null)
			{
				Result = FKey.Bits;
			}
			else
			{
				Result = 0;
			}
			return Result;
		}

		protected internal override void SetKeySize(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Cannot modify read-only property");
		}

		protected internal override int GetBlockSize()
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		protected internal override void SetBlockSize(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		protected internal override int GetDigestSize()
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		protected internal override void SetDigestSize(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		/// <summary>
		/// Mode always reads as 0 and cannot be set.
		/// </summary>
		protected internal override int GetMode()
		{
			return 0;
		}

		protected internal override void SetMode(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Cannot modify read-only property");
		}

		protected internal override int GetPadding()
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		protected internal override void SetPadding(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		protected internal void Init(TElRelativeDistinguishedName Params)
		{
			if (SBUtils.__Global.IsPublicKeyAlgorithm(FAlgorithm))
			{
				FContextType = TSBPKCS11CryptoContextType.cctPKICrypto;
			}
			else if (SBUtils.__Global.IsSymmetricKeyAlgorithm(FAlgorithm))
			{
				FContextType = TSBPKCS11CryptoContextType.cctSymCrypto;
			}
			else
			{
				FContextType = TSBPKCS11CryptoContextType.cctUndefined;
			}
			if (Params != null)
			{
				int Cnt = Params.Count - 1;
				for (int i = 0; i <= Cnt; i++)
				{
					SetContextProp(Params.get_OIDs(i), Params[i]);
				}
			}
			// Params are applied before PrepareOperation, so a hash algorithm or input-is-hash
			// flag passed in Params decides whether a hash context is created.
			FHashContext = null;
			PrepareOperation();
		}

		protected internal void PrepareOperation()
		{
			TSBPKCS11CryptoContextOperation Op = FOperation;
			// Sign or verify with input that is already a hash, and every other operation, get no
			// hash context, so FHashContext stays null.
			if ((Op == TSBPKCS11CryptoContextOperation.ccoSignDetached || Op == TSBPKCS11CryptoContextOperation.ccoVerifyDetached) && (!FInputIsHash))
			{
				FHashContext = FProvider.HashInit(FHashAlgorithm, null, null, null, null);
			}
		}

		protected internal int GetUsedHashFunction()
		{
			return FHashAlgorithm;
		}

		protected internal byte[] GetUsedHashFunctionOID()
		{
			byte[] OID = FHashFuncOID;
			int OIDLen;
			if (OID != null)
			{
				OIDLen = OID.Length;
			}
			else
			{
				OIDLen = 0;
			}
			byte[] Result;
			// A null or empty FHashFuncOID falls back to the OID of FHashAlgorithm.
			if (OIDLen > 0)
			{
				Result = FHashFuncOID;
			}
			else
			{
				Result = SBUtils.__Global.GetOIDByHashAlgorithm(GetUsedHashFunction());
			}
			return Result;
		}

		protected override void Dispose(bool Disposing)
		{
			if (Disposing)
			{
				try
				{
					// The hash context goes back only when disposing outside destruction and with
					// a provider set; base.Dispose(true) still runs in the finally block.
					if (!FDestroying)
					{
						if ((FHashContext != null) && (FProvider != null))
						{
							FProvider.ReleaseCryptoContext(ref FHashContext);
						}
					}
				}
				finally
				{
					base.Dispose(true);
				}
			}
		}

		public TElPKCS11CryptoContext(int Algorithm, int Mode, TElCustomCryptoKey Key, TSBPKCS11CryptoContextOperation Operation, TElCustomCryptoProvider Prov, TElRelativeDistinguishedName Params) : base()
		{
			FKey = Key;
			FAlgorithm = Algorithm;
			FOperation = Operation;
			FProvider = Prov;
			// The prefix option defaults to true before Init, so a Params entry can still turn it
			// off.
			FUseAlgorithmPrefix = true;
			Init(Params);
		}

		public TElPKCS11CryptoContext(byte[] AlgOID, byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TSBPKCS11CryptoContextOperation Operation, TElCustomCryptoProvider Prov, TElRelativeDistinguishedName Params) : base()
		{
			int Alg = SBUtils.__Global.GetAlgorithmByOID(AlgOID, true);
			FKey = Key;
			FAlgorithm = Alg;
			FOperation = Operation;
			FProvider = Prov;
			FUseAlgorithmPrefix = true;
			Init(Params);
		}

		public override long EstimateOutputSize(long InSize)
		{
			// Ignores InSize and returns the key length in bytes plus one; for example, a 2048-bit
			// key gives 2048 >> 3 = 256, so 257.
			return (GetKeySize() >> 3) + 1;
		}

		public override TElCustomCryptoContext Clone([System.Runtime.InteropServices.DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			throw new EElPKCS11CryptoProviderError("Cannot clone a context");
		}

		public override byte[] GetContextProp(byte[] PropID, [System.Runtime.InteropServices.DefaultParameterValue(null)] byte[] Default)
		{
			byte[] Result;
			// Each property ID is compared byte by byte, and an unknown ID returns Default.
			if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_USE_ALGORITHM_PREFIX))
			{
				Result = SBCryptoProvUtils.__Global.GetBufferFromBool(FUseAlgorithmPrefix);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM))
			{
				// Stored as an algorithm number and returned as an OID, the inverse of the mapping
				// SetContextProp uses.
				Result = SBUtils.__Global.GetOIDByAlgorithm(FHashAlgorithm);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_INPUT_IS_HASH))
			{
				Result = SBCryptoProvUtils.__Global.GetBufferFromBool(FInputIsHash);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_FUNC_OID))
			{
				Result = FHashFuncOID;
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_ALGORITHM_SCHEME))
			{
				// OAEP is checked before PSS, and PKCS#1 is reported when neither flag is set.
				if (FUseOAEP)
				{
					Result = (byte[]) __Global.SB_ALGSCHEME_OAEP;
				}
				else if (FUsePSS)
				{
					Result = (byte[]) __Global.SB_ALGSCHEME_PSS;
				}
				else
				{
					Result = (byte[]) __Global.SB_ALGSCHEME_PKCS1;
				}
			}
			else
			{
				Result = Default;
			}
			return Result;
		}

		public override void SetContextProp(byte[] PropID, byte[] Value)
		{
			// An unknown property ID is ignored without error.
			if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM))
			{
				FHashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(Value, false);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_INPUT_IS_HASH))
			{
				FInputIsHash = SBCryptoProvUtils.__Global.GetBoolFromBuffer(Value, false);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_FUNC_OID))
			{
				FHashFuncOID = Value;
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_USE_ALGORITHM_PREFIX))
			{
				FUseAlgorithmPrefix = SBCryptoProvUtils.__Global.GetBoolFromBuffer(Value, false);
			}
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_ALGORITHM_SCHEME))
			{
				// Only the PKCS#1, OAEP and PSS scheme values are accepted; any other value
				// throws.
				if (SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_PKCS1))
				{
					FUseOAEP = false;
					FUsePSS = false;
				}
				else if (SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_OAEP))
				{
					FUseOAEP = true;
					FUsePSS = false;
				}
				else if (SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_PSS))
				{
					FUseOAEP = false;
					FUsePSS = true;
				}
				else
				{
					throw new EElPKCS11CryptoProviderError(String.Format("Unsupported property value ({0})", Value));
				}
			}
		}
	}
}

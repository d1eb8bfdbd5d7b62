/*
 * Carries the state of one Win32 provider operation: the algorithm, the key, the requested
 * operation, and the hash and padding-scheme settings. Both constructors store their arguments and
 * call Init. Init classifies the algorithm as public-key, symmetric or neither and passes each
 * entry of the optional parameter list through SetContextProp. Only then does it call
 * PrepareOperation, so the hash settings are in place when a hash context is opened for detached
 * signing or verification. GetContextProp and SetContextProp translate property identifiers to and
 * from the fields. Dispose hands any hash context back to the provider.
 */
using System.Runtime.InteropServices;

using SBUtils;
using SBWinCertStorage;
using SBWinCrypt;
using SBX509;
using SBPointerUtils;

namespace SBCryptoProvWin32
{
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)] 
    internal class TElWin32CryptoContext : SBCryptoProv.TElCustomCryptoContext
    {
        protected internal int FAlgorithm;
        protected internal SBCryptoProv.TElCustomCryptoKey FKey;
        protected internal byte[] FSpool;
        protected internal byte[] FSignSource;
        protected internal TSBWin32CryptoContextType FContextType;
        protected internal int FHashAlgorithm;
        protected internal bool FInputIsHash;
        protected internal byte[] FHashFuncOID;
        /// <summary>
        /// Created by PrepareOperation and owned by this context; it is released through FProvider
        /// in Dispose.
        /// </summary>
        protected internal SBCryptoProv.TElCustomCryptoContext FHashContext;
        protected internal TSBWin32CryptoContextOperation FOperation;
        /// <summary>
        /// The constructors clear both scheme flags and SetContextProp never sets both; both false
        /// means PKCS#1.
        /// </summary>
        protected internal bool FUseOAEP;
        protected internal bool FUsePSS;
        protected internal override int GetAlgorithm()
        {
            int Result;
            Result = FAlgorithm;
            return Result;
        }

        protected internal override int GetAlgorithmClass()
        {
            int Result;
            Result = FProvider.GetAlgorithmClass(FAlgorithm);
            return Result;
        }

        /// <summary>
        /// Reports 0 when no key is attached instead of failing.
        /// </summary>
        protected internal override int GetKeySize()
        {
            int Result;
            if(FKey != null)
                Result = FKey.Bits;
            else
                Result = 0;
            return Result;
        }

        protected internal override void SetKeySize(int Value)
        {
            throw new EElWin32CryptoProviderError("Cannot modify read-only property");
        }

        protected internal override int GetBlockSize()
        {
            int Result;
            uint dataLen;
            uint lenn;
            GCHandle HNDLlenn;
            // Only a TElWin32CryptoKey with a nonzero handle is queried; any other key, or no key,
            // gives 0.
            if(((FKey is TElWin32CryptoKey) && (((TElWin32CryptoKey)(FKey)).FHandle != 0)))
            {
                dataLen = (uint)(4);
                lenn = 0;
                // The uint is boxed and pinned so the native call can write into the box through
                // its address. The value is then read back from Target, not from lenn, which the
                // call never touches.
                HNDLlenn = GCHandle.Alloc(lenn, GCHandleType.Pinned);
                // A failing call yields 0. On success the value is shifted right by 3, so 128
                // becomes 16.
                if(SBWinCrypt.__Global.CryptGetKeyParam(((TElWin32CryptoKey)(FKey)).FHandle, (uint)(8), HNDLlenn.AddrOfPinnedObject(), ref dataLen, (uint)(0)) != 0)
                    Result = (int)(((uint)HNDLlenn.Target) >> 3);
                else
                    Result = 0;
                HNDLlenn.Free();
            }
            else
                Result = 0;
            return Result;
        }

        protected internal override void SetBlockSize(int Value)
        {
            throw new EElWin32CryptoProviderError("Cannot modify read-only property");
        }

        protected internal override int GetDigestSize()
        {
            throw new EElWin32CryptoProviderError("Feature not available");
        }

        protected internal override void SetDigestSize(int Value)
        {
            throw new EElWin32CryptoProviderError("Feature not available");
        }

        /// <summary>
        /// Mode is reported as the fixed value 0 and padding as 1. SetMode throws, while SetPadding
        /// accepts any value and changes nothing.
        /// </summary>
        protected internal override int GetMode()
        {
            int Result;
            Result = 0;
            return Result;
        }

        protected internal override void SetMode(int Value)
        {
            throw new EElWin32CryptoProviderError("Cannot modify read-only property");
        }

        protected internal override int GetPadding()
        {
            int Result;
            Result = 1;
            return Result;
        }

        protected internal override void SetPadding(int Value)
        {
        }

        protected internal void Init(SBRDN.TElRelativeDistinguishedName Params)
        {
            int i;
            if(SBUtils.__Global.IsPublicKeyAlgorithm(FAlgorithm))
                FContextType = TSBWin32CryptoContextType.cctPKICrypto;
            else
                if(SBUtils.__Global.IsSymmetricKeyAlgorithm(FAlgorithm))
                    FContextType = TSBWin32CryptoContextType.cctSymCrypto;
                else
                    FContextType = TSBWin32CryptoContextType.cctUndefined;
            if(Params != null)
            {
                {
                    // Inclusive loop over 0..Count-1: stop1 is raised by one so the do/while exits
                    // after the last index. With Count 0, stop1 is -1 and the body never runs.
                    int stop1 = Params.Count - 1;
                    i = 0;
                    if (i <= stop1) {
                        stop1++;
                        do
                        {
                            SetContextProp(Params.get_OIDs(i), Params[i]);
                            i++;
                        } while (i != stop1);
                    }
                }
            }
            // Cleared before PrepareOperation, which fills it only for detached sign or verify.
            // For other operations it stays null, and Dispose skips the release.
            FHashContext = null;
            PrepareOperation();
        }

        protected internal void PrepareOperation()
        {
            // Only detached signing and verification get a hash context, and only when
            // FInputIsHash is false. When the caller marks the input as a precomputed hash, no
            // context is created.
            switch((TSBWin32CryptoContextOperation)(FOperation))
            {
                case TSBWin32CryptoContextOperation.ccoSignDetached :
                case TSBWin32CryptoContextOperation.ccoVerifyDetached :
                    if(!FInputIsHash)
                        FHashContext = FProvider.HashInit(FHashAlgorithm, null, null, null, null);
                    break;
            }
        }

        protected override void Dispose(bool Disposing)
        {
            if(Disposing)
                try
                {
                    if(!fj)
                    {
                        // Both the hash context and the provider must be present, since the
                        // release goes through the provider.
                        if((FHashContext != null) && (FProvider != null))
                            FProvider.ReleaseCryptoContext(ref FHashContext);
                    }
                }
                finally
                {
                    base.Dispose(Disposing);
                }
        }

        public TElWin32CryptoContext(int Algorithm, int Mode, SBCryptoProv.TElCustomCryptoKey Key, TSBWin32CryptoContextOperation Operation, SBCryptoProv.TElCustomCryptoProvider Prov, SBRDN.TElRelativeDistinguishedName Params) : base()
        {
            FKey = Key;
            FAlgorithm = Algorithm;
            FOperation = Operation;
            FProvider = Prov;
            FUseOAEP = false;
            FUsePSS = false;
            Init(Params);
        }

        public TElWin32CryptoContext(byte[] AlgOID, byte[] AlgParams, int Mode, SBCryptoProv.TElCustomCryptoKey Key, TSBWin32CryptoContextOperation Operation, SBCryptoProv.TElCustomCryptoProvider Prov, SBRDN.TElRelativeDistinguishedName Params) : base()
        {
            int algId;
            // The algorithm id is resolved from AlgOID first; the rest matches the other
            // constructor.
            algId = SBUtils.__Global.GetAlgorithmByOID(AlgOID, true);
            FKey = Key;
            FAlgorithm = algId;
            FOperation = Operation;
            FProvider = Prov;
            FUseOAEP = false;
            FUsePSS = false;
            Init(Params);
        }

        /// <summary>
        /// Estimates the output buffer size sufficient to hold the processed data.
        /// </summary>
        /// <param name="InSize">The size of the data to be encrypted/decrypted/signed/verified.</param>
        /// <returns>The expected buffer size.</returns>
        public override long EstimateOutputSize(long InSize)
        {
            long Result;
            // Adds a fixed 256-byte margin to the input size, so 1000 gives 1256.
            Result = InSize + 256;
            return Result;
        }

        /// <summary>
        /// Creates and returns a copy of the context object.
        /// </summary>
        /// <param name="Params">Optional parameters to be set before actual cloning.</param>
        /// <returns>The clone of the context.</returns>
        public override SBCryptoProv.TElCustomCryptoContext Clone(SBRDN.TElRelativeDistinguishedName Params = default(SBRDN.TElRelativeDistinguishedName))
        {
            throw new EElWin32CryptoProviderError("Cannot clone a context");
        }

        /// <summary>
        /// Reads a property of the context.
        /// </summary>
        /// <param name="PropID">The property type.</param>
        /// <param name="Default">The default value.</param>
        /// <returns>The value of the specified property, or Default if the context does not support the required property.</returns>
        public override byte[] GetContextProp(byte[] PropID, byte[] Default = default(byte[]))
        {
            // Property identifiers that match none of the branches return Default unchanged.
            byte[] Result;
            // The algorithm-prefix property always reads as true; SetContextProp accepts it and
            // ignores the value.
            if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_USE_ALGORITHM_PREFIX))
                Result = SBCryptoProvUtils.__Global.GetBufferFromBool(true);
            else
                if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM))
                    Result = SBUtils.__Global.GetOIDByAlgorithm(FHashAlgorithm);
                else
                    if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_INPUT_IS_HASH))
                        Result = SBCryptoProvUtils.__Global.GetBufferFromBool(FInputIsHash);
                    else
                        if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_FUNC_OID))
                            Result = FHashFuncOID;
                        else
                            if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_ALGORITHM_SCHEME))
                            {
                                // OAEP is tested before PSS. Because SetContextProp never sets
                                // both, the order matters only if the fields are changed directly.
                                if(FUseOAEP)
                                    Result = __Global.SB_ALGSCHEME_OAEP;
                                else
                                    if(FUsePSS)
                                        Result = __Global.SB_ALGSCHEME_PSS;
                                    else
                                        Result = __Global.SB_ALGSCHEME_PKCS1;
                            }
                            else
                                Result = Default;
            return Result;
        }

        /// <summary>
        /// Sets a property of the context.
        /// </summary>
        /// <param name="PropID">The property identifier.</param>
        /// <param name="Value">The value to be set.</param>
        public override void SetContextProp(byte[] PropID, byte[] Value)
        {
            // The hash algorithm is stored as an id resolved from the OID in Value. Identifiers
            // matching no branch are ignored without error. Changes made after construction do not
            // re-run PrepareOperation, so a hash context that is already open keeps its algorithm.
            if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM))
                FHashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(Value, false);
            else
                if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_INPUT_IS_HASH))
                    FInputIsHash = SBCryptoProvUtils.__Global.GetBoolFromBuffer(Value, false);
                else
                    if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_HASH_FUNC_OID))
                        FHashFuncOID = Value;
                    else
                        if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_USE_ALGORITHM_PREFIX))
                        {

                        }
                        else
                            if(SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_CTXPROP_ALGORITHM_SCHEME))
                            {
                                // Each scheme value sets FUsePSS and FUseOAEP together, so they
                                // are never both true. An unrecognized scheme throws and leaves
                                // both flags unchanged.
                                if(SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_PKCS1))
                                {
                                    FUsePSS = false;
                                    FUseOAEP = false;
                                }
                                else
                                     if(SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_OAEP))
                                {
                                    FUsePSS = false;
                                    FUseOAEP = true;
                                }
                                else
                                    if(SBUtils.__Global.CompareContent(Value, __Global.SB_ALGSCHEME_PSS))
                                    {
                                        FUsePSS = true;
                                        FUseOAEP = false;
                                    }
                                    else
                                        throw new EElWin32CryptoProviderError(string.Format("Unsupported property value ({0})", Value));
                            }
        }
    }
}

/*
 * Performs RSA and DSA private-key decryption and signing through a PKCS #11 module loaded by a
 * TElPKCS11CertStorage, and hands hashing, encryption, verification and random generation to the
 * default software provider. A caller opens a context with DecryptInit or SignInit and feeds data
 * through DecryptUpdate or SignUpdate, where the context spools it or hashes it. DecryptFinal or
 * SignFinal then calls DecryptPKI or SignPKI twice: first with no output buffer to learn the size,
 * then again to run C_DecryptInit/C_Decrypt or C_SignInit/C_Sign on the token. OAEP and PSS
 * contexts instead export the key and run the operation in the default provider. Keys and contexts
 * are tracked in lists guarded by one shared lock. Init must run before any other member, and the
 * storage is reopened whenever the module path property changes.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using SBUtils;
using SBRDN;
using SBDSA;
using SBCryptoProv;
using SBCryptoProvDefault;
using SBCryptoProvUtils;
using SBPKCS11Base;
using SBPKCS11Common;
using SBSharedResource;
using SBPKCS11CertStorage;
using static SBUtils.__Global;
using static SBCryptoProv.__Global;
using static SBCryptoProvDefault.__Global;
using static SBCryptoProvUtils.__Global;
using static SBDSA.__Global;
using static SBPKCS11Base.__Global;


namespace SBCryptoProvPKCS11
{
    /// <summary>
    /// Provider made available through its MetaClass. It holds one PKCS #11 storage, and that
    /// storage's Module.HLib is the library handle passed to every token call made here.
    /// </summary>
    public class TElPKCS11CryptoProvider : TElExternalCryptoProvider
    {
        /// <summary>
        /// Algorithm identifiers compared against the context's Algorithm to choose between the RSA
        /// and DSA token paths.
        /// </summary>
        private const int SB_CERT_ALGORITHM_RSA = 29697;
        
        private const int SB_CERT_ALGORITHM_DSA = 29698;
        
        /// <summary>
        /// PKCS #11 mechanism codes: CKM_RSA_PKCS selects PKCS #1 v1.5 RSA, and CKM_DSA selects raw
        /// DSA over caller-supplied input.
        /// </summary>
        private const uint CKM_RSA_PKCS = 1;
        
        private const uint CKM_DSA = 17;
        
        /// <summary>
        /// Keys created or cloned by this provider; ReleaseKey frees only keys found in this list.
        /// It is read and written only under FLock.
        /// </summary>
        private ArrayList FKeys = null;
        
        /// <summary>
        /// Contexts that ReleaseCryptoContext may free; like FKeys, this list is touched only under
        /// FLock.
        /// </summary>
        private ArrayList FContexts = null;
        
        private TElSharedResource FLock = null;
        
        /// <summary>
        /// Path of the PKCS #11 library, read and written through the SB_PROVPROP_DLL_PATH provider
        /// property.
        /// </summary>
        private string FDLLPath = null;
        
        /// <summary>
        /// Owns the loaded PKCS #11 module; a null Module is what CheckDriverAvailability treats as
        /// no driver.
        /// </summary>
        private TElPKCS11CertStorage FStorage = null;
        
        /// <summary>
        /// Removes list entries only and does not free the keys themselves. It takes the write lock
        /// because CreateKey, CloneKey and ReleaseKey change the same list.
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
        /// Decrypts one RSA block on the token. If OutSize is below the modulus length or the input
        /// size, or OutBuffer is null, it sets OutSize to the needed value and returns false
        /// without calling the token. Otherwise it decrypts and returns true, with OutSize set to
        /// the plaintext length.
        /// </summary>
        private Boolean DecryptPKI(TElCustomCryptoContext Context, Byte[] Buffer, int StartIndex, int Size, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize)
        {
            CheckDriverAvailability();
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");

            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
            // OAEP padding is not requested from the token; the OAEP path runs in the default
            // provider instead.
            if (TokenCtx.FUseOAEP)
                return DecryptPKIOAEP(Context, Buffer, StartIndex, Size, ref OutBuffer, OutStartIndex, ref OutSize);

            Boolean result = false;
            // Modulus length in bytes, rounded up: a 2048-bit key gives (2047 >> 3) + 1 = 256.
            // DecryptFinal's sizing call passes OutSize 0, so it normally stops here.
            if (OutSize < ((TokenCtx.FKey.Bits - 1) >> 3) + 1)
            {
                OutSize = ((TokenCtx.FKey.Bits - 1) >> 3) + 1;
                return result;
            }

            CK_MECHANISM mech;
            int MaxSize;
            // Only RSA can decrypt; DSA and any other algorithm throw.
            if (TokenCtx.Algorithm == SB_CERT_ALGORITHM_RSA)
            {
                mech.mechanism = CKM_RSA_PKCS;
                mech.pParameter = IntPtr.Zero;
                mech.ulParameterLen = 0;
                // Plaintext is never longer than the ciphertext, so the input size serves as the
                // output bound.
                MaxSize = Size;
            }
            else
                throw new EElPKCS11CryptoProviderError(String.Format("Certificate algorithm ({0}) does not support encryption", TokenCtx.Algorithm));
            
            // Second size check: a buffer that fits the modulus but not the input size, or a null
            // buffer, also gets a size-only answer.
            if ((MaxSize > OutSize) || (OutBuffer == null))
            {
                OutSize = MaxSize;
                return result;
            }
            
            // The mechanism struct is pinned so its address can be handed to the native
            // C_DecryptInit, and it stays pinned only for that call.
            GCHandle pinnedParams = GCHandle.Alloc(mech, GCHandleType.Pinned);
            try
            {
                // Uses the key's own session handle and object handle, and the return code is
                // checked before C_Decrypt runs.
                PKCS11CheckError(C_DecryptInit(FStorage.Module.HLib, ((TElPKCS11CryptoKey)TokenCtx.FKey).FSessionHandle, pinnedParams.AddrOfPinnedObject(), ((TElPKCS11CryptoKey)TokenCtx.FKey).FHandle));
            }
            finally
            {
                pinnedParams.Free();
            }

            // C_Decrypt takes the output capacity in this variable and writes the produced length
            // back into it.
            uint OutUIntSize = (uint)OutSize;
            GCHandle inputPinned = GCHandle.Alloc(Buffer, GCHandleType.Pinned);
            GCHandle outputPinned = GCHandle.Alloc(OutBuffer, GCHandleType.Pinned);
            uint err = C_Decrypt(FStorage.Module.HLib, ((TElPKCS11CryptoKey)TokenCtx.FKey).FSessionHandle, Marshal.UnsafeAddrOfPinnedArrayElement(Buffer, StartIndex), (uint)Size, Marshal.UnsafeAddrOfPinnedArrayElement(OutBuffer, OutStartIndex), ref OutUIntSize);
            // Both pins are released before the error check, so the arrays are unpinned even when
            // the token returns an error code.
            inputPinned.Free();
            outputPinned.Free();
            PKCS11CheckError(err);

            OutSize = (int)OutUIntSize;
            result = true;
            return result;
        }

        /// <summary>
        /// OAEP decryption: copies the token key's private material into a default-provider RSA key
        /// and has that provider decrypt with OAEP parameters taken from the context. The key must
        /// be exportable.
        /// </summary>
        private Boolean DecryptPKIOAEP(TElCustomCryptoContext Context, Byte[] Buffer, int StartIndex, int Size, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize)
        {
            Boolean result = false;
            // The size bound is (Bits >> 3) + 1, so a 2048-bit key needs 257 bytes. That is one
            // byte more than DecryptPKI's bound.
            int MaxSize = (((TElPKCS11CryptoContext)Context).FKey.Bits >> 3) + 1;
            if (OutSize < MaxSize)
            {
                OutSize = MaxSize;
                return result;
            }

            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;

            if (!TokenCtx.FKey.IsExportable)
                throw new EElPKCS11CryptoProviderError("Failed to export secret key");

            // The default provider does the padding and the RSA math; the token key only supplies
            // its exported material.
            TElCustomCryptoProvider cp = DefaultCryptoProvider();
            TElCustomCryptoKey k = cp.CreateKey(SB_CERT_ALGORITHM_RSA, 0, null);

            try
            {
                int i = 0;
                Byte[] buf = null;
                // Two-pass export: the first call, with a null buffer, reports the needed length
                // in i; the buffer is then sized, and the second call fills it.
                TokenCtx.FKey.ExportSecret(ref buf, 0, ref i, null);
                SetLength(ref buf, i);
                TokenCtx.FKey.ExportSecret(ref buf, 0, ref i, null);
                k.ImportSecret(buf, 0, i, null);

                TElRelativeDistinguishedName prms = new TElRelativeDistinguishedName();
                try
                {
                    PrepareOAEPParams(prms, TokenCtx);
                        
                    // Writes straight into the caller's buffer; OutSize comes back as the default
                    // provider sets it.
                    cp.Decrypt(SB_CERT_ALGORITHM_RSA, 0, k, Buffer, StartIndex, Size, ref OutBuffer, OutStartIndex, ref OutSize, prms, null, null);
                    result = true;
                }
                finally
                {
                    // FreeAndNil takes an object by reference, hence the temporary; assigning it
                    // back leaves prms null.
                    object TempObj = prms;
                    FreeAndNil(ref TempObj);
                    prms = (TElRelativeDistinguishedName)TempObj;
                }
            }
            finally
            {
                // The temporary software key is released even when decryption throws.
                cp.ReleaseKey(ref k);
            }
            return result;
        }

        /// <summary>
        /// Signs the prepared input on the token, using the same size rule as DecryptPKI: a
        /// too-small OutSize gets the needed size and false. The token writes to a temporary buffer
        /// first, because a DSA result must be re-encoded before it reaches the caller.
        /// </summary>
        private Boolean SignPKI(TElCustomCryptoContext Context, Byte[] Buffer, int StartIndex, int Size, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize)
        {
            CheckDriverAvailability();
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");

            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
            if (TokenCtx.FUsePSS)
                return SignPKIPSS(Context, Buffer, StartIndex, Size, ref OutBuffer, OutStartIndex, ref OutSize);

            CK_MECHANISM mech;
            int MaxSize;

            if (TokenCtx.Algorithm == SB_CERT_ALGORITHM_RSA)
            {
                mech.mechanism = CKM_RSA_PKCS;
                // RSA bound from KeySize: 2048 bits gives (2048 >> 3) + 1 = 257 bytes.
                MaxSize = (TokenCtx.KeySize >> 3) + 1;
            }
            else if (TokenCtx.Algorithm == SB_CERT_ALGORITHM_DSA)
            {
                mech.mechanism = CKM_DSA;
                // Encodes a pair of 20-byte values with no output buffer, only to learn the size
                // of an encoded DSA signature, which becomes MaxSize.
                Byte[] t1 = null;
                MaxSize = 0;
                SetLength(ref t1, 20);
                Byte[] t2 = null;
                EncodeSignature(t1, t1, ref t2, ref MaxSize);
            }
            else
                throw new EElPKCS11CryptoProviderError(String.Format("Certificate algorithm ({0}) does not support signing", TokenCtx.Algorithm));

            // Only the size is checked here, not whether OutBuffer is null. SignFinal's sizing
            // call passes OutSize 0 and so stops at this point.
            if (MaxSize > OutSize)
            {
                OutSize = MaxSize;
                return false;
            }

            // Neither the RSA PKCS #1 mechanism nor DSA takes mechanism parameters.
            mech.pParameter = IntPtr.Zero;
            mech.ulParameterLen = 0;
            GCHandle pinnedParams = GCHandle.Alloc(mech, GCHandleType.Pinned);
            try
            {
                PKCS11CheckError(C_SignInit(FStorage.Module.HLib, ((TElPKCS11CryptoKey)TokenCtx.FKey).FSessionHandle, pinnedParams.AddrOfPinnedObject(), ((TElPKCS11CryptoKey)TokenCtx.FKey).FHandle));
            }
            finally
            {
                pinnedParams.Free();
            }

            // sz starts as the capacity of temp, and C_Sign replaces it with the signature length
            // actually produced.
            uint sz = (uint)MaxSize;
            Byte[] temp = null;
            SetLength(ref temp, (int)sz);
            GCHandle inputPinned = GCHandle.Alloc(Buffer, GCHandleType.Pinned);
            GCHandle outputPinned = GCHandle.Alloc(temp, GCHandleType.Pinned);
            try
            {
                PKCS11CheckError(C_Sign(FStorage.Module.HLib, ((TElPKCS11CryptoKey)TokenCtx.FKey).FSessionHandle, Marshal.UnsafeAddrOfPinnedArrayElement(Buffer, StartIndex), (uint)Size, Marshal.UnsafeAddrOfPinnedArrayElement(temp, 0), ref sz));
            }
            finally
            {
                inputPinned.Free();
                outputPinned.Free();
            }

            if (TokenCtx.Algorithm == SB_CERT_ALGORITHM_RSA)
            {
                // An RSA signature is copied as it is; sz may be shorter than MaxSize, and OutSize
                // reports the real length.
                Move(temp, 0, OutBuffer, OutStartIndex, (int)sz);
                OutSize = (int)sz;
            }
            else if (TokenCtx.Algorithm == SB_CERT_ALGORITHM_DSA)
            {
                // A 40-byte token result is read as two 20-byte halves, r then s, and
                // EncodeSignature encodes them into the caller's buffer. Any other length is
                // copied unchanged.
                if (sz == 40)
                {
                    Byte[] t1 = null;
                    SetLength(ref t1, 20);
                    // t1 takes the second half and temp is truncated to the first half, so the
                    // pair passed on is (first half, second half).
                    Move(temp, 20, t1, 0, 20);
                    SetLength(ref temp, 20);
                    if (!EncodeSignature(temp, t1, ref OutBuffer, ref OutSize))
                        throw new ECertStorageError("Internal error");
                }
                else
                {
                    OutSize = (int)sz;
                    Move(temp, 0, OutBuffer, OutStartIndex, OutSize);
                }
            }
            else
                throw new ECertStorageError("Internal error");

            return true;
        }
        
        /// <summary>
        /// PSS signing: like DecryptPKIOAEP, it exports the token key into a default-provider RSA
        /// key and signs there with PSS parameters, writing directly to the caller's buffer.
        /// </summary>
        private Boolean SignPKIPSS(TElCustomCryptoContext Context, Byte[] Buffer, int StartIndex, int Size, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize)
        {
            Boolean result = false;
            int MaxSize = (((TElPKCS11CryptoContext)Context).FKey.Bits >> 3) + 1;
            if (OutSize < MaxSize)
            {
                OutSize = MaxSize;
                return result;
            }

            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;

            if (!TokenCtx.FKey.IsExportable)
                throw new EElPKCS11CryptoProviderError("Failed to export secret key");

            TElCustomCryptoProvider cp = DefaultCryptoProvider();
            TElCustomCryptoKey k = cp.CreateKey(SB_CERT_ALGORITHM_RSA, 0, null);

            try
            {
                int i = 0;
                Byte[] buf = null;
                TokenCtx.FKey.ExportSecret(ref buf, 0, ref i, null);
                SetLength(ref buf, i);
                TokenCtx.FKey.ExportSecret(ref buf, 0, ref i, null);
                k.ImportSecret(buf, 0, i, null);

                TElRelativeDistinguishedName prms = new TElRelativeDistinguishedName();
                try
                {
                    PreparePSSParams(prms, TokenCtx);
                        
                    // Buffer here is the sign source that SignFinal prepared, and PreparePSSParams
                    // marks it as a hash.
                    cp.Sign(SB_CERT_ALGORITHM_RSA, k, true, Buffer, StartIndex, Size, ref OutBuffer, OutStartIndex, ref OutSize, prms, null, null);
                    result = true;
                }
                finally
                {
                    object TempObj = prms;
                    FreeAndNil(ref TempObj);
                    prms = (TElRelativeDistinguishedName)TempObj;
                }
            }
            finally
            {
                cp.ReleaseKey(ref k);
            }
            return result;
        }
        
        /// <summary>
        /// Builds a DER DigestInfo: SEQUENCE { SEQUENCE { OID, NULL }, OCTET STRING hash }, with
        /// tag 0x30 written as the character '0'. Each length is a single byte, so the form only
        /// covers contents below 128 bytes. Example: a 9-byte OID gives 06 09 plus the OID (11
        /// bytes); adding 05 00 makes 13, wrapped as 30 0D for 15. A 32-byte hash adds 34 bytes,
        /// totalling 49, wrapped as 30 31 for 51 bytes.
        /// </summary>
        private Byte[] AddAlgorithmPrefix(Byte[] OID, Byte[] Hash)
        {
            int OIDLength = ((OID == null) ? (0) : OID.Length);
            Byte[] res = (Byte[])(BytesOfString("\x06" + new string((char)(short)OIDLength, 1)) + (TBufferTypeConst)OID);
            res = (Byte[])((TBufferTypeConst)res + BytesOfString("\x05\x00"));
            res = (Byte[])(BytesOfString("0" + new string((char)(short)((res == null) ? (0) : res.Length), 1)) + (TBufferTypeConst)res);
            
            int HashLength = ((Hash == null) ? (0) : Hash.Length);
            res = (Byte[])((TBufferTypeConst)res + BytesOfString("\x04" + new string((char)(short)HashLength, 1)) + Hash);
            return (Byte[])(BytesOfString("0" + new string((char)(short)((res == null) ? (0) : res.Length), 1)) + (TBufferTypeConst)res);
        }
        
        /// <summary>
        /// Close comes before DLLName changes, so the old module is closed before the new path is
        /// opened.
        /// </summary>
        private void ResetStorage()
        {            
            FStorage.Close();
            FStorage.DLLName = FDLLPath;
            FStorage.Open();        
        }

        /// <summary>
        /// Called at the start of DecryptPKI and SignPKI, so a missing driver raises an error
        /// before Module.HLib is read.
        /// </summary>
        private void CheckDriverAvailability()
        {            
            if (FStorage.Module == null)            
                    throw new EElPKCS11CryptoProviderError("Driver not found");            
        }

        /// <summary>
        /// Creates the storage, lock and lists; every other member that touches them assumes Init
        /// has already run.
        /// </summary>
        public override void  Init()
        {
            FStorage = new TElPKCS11CertStorage(null);
            FLock = new TElSharedResource();
            FKeys = new ArrayList();
            FContexts = new ArrayList();
        }
        
        /// <summary>
        /// Empties both lists under the lock, then frees the lists, the storage and the lock. Each
        /// goes through a temporary because FreeAndNil takes a ref object, and the lock goes last
        /// because ClearKeys and ClearContexts need it.
        /// </summary>
        public override void  Deinit()
        {
            ClearKeys();
            ClearContexts();
            object TempObj = FKeys;
            FreeAndNil(ref TempObj);
        FKeys = (ArrayList)TempObj;
            TempObj = FContexts;
            FreeAndNil(ref TempObj);
        FContexts = (ArrayList)TempObj;
            TempObj = FStorage;
            FreeAndNil(ref TempObj);
        FStorage = (TElPKCS11CertStorage)TempObj;
            TempObj = FLock;
            FreeAndNil(ref TempObj);
        FLock = (SBSharedResource.TElSharedResource)TempObj;
        }
        
        /// <summary>
        /// Reports every algorithm as supported, so the check in GetAlgorithmProperty always passes
        /// and the query goes to the default provider.
        /// </summary>
        public override Boolean IsAlgorithmSupported(int Algorithm, int Mode)
        {
            return true;
        }
        
        public override Boolean IsAlgorithmSupported(Byte[] AlgOID, Byte[] AlgParams, int Mode)
        {
            return true;
        }
        
        public override Byte[] GetAlgorithmProperty(int Algorithm, int Mode, Byte[] PropID)
        {
            if (!IsAlgorithmSupported(Algorithm, Mode))
                throw new EElPKCS11CryptoProviderError(String.Format("Unsupported algorithm ({0})", Algorithm));
            return DefaultCryptoProvider().GetAlgorithmProperty(Algorithm, Mode, PropID);
        }
        
        public override Byte[] GetAlgorithmProperty(Byte[] AlgOID, Byte[] AlgParams, int Mode, Byte[] PropID)
        {
            if (!IsAlgorithmSupported(AlgOID, AlgParams, Mode))
                throw new EElPKCS11CryptoProviderError(String.Format("Unsupported algorithm ({0})", OIDToStr(AlgOID)));
            return DefaultCryptoProvider().GetAlgorithmProperty(AlgOID, AlgParams, Mode, PropID);
        }
        
        /// <summary>
        /// Algorithm classes come from the default provider.
        /// </summary>
        public override int GetAlgorithmClass(int Algorithm)
        {
            return DefaultCryptoProvider().GetAlgorithmClass(Algorithm);
        }
        
        public override int GetAlgorithmClass(Byte[] AlgOID, Byte[] AlgParams)
        {
            return DefaultCryptoProvider().GetAlgorithmClass(AlgOID, AlgParams);
        }
        
        /// <summary>
        /// Only the module path property is recognised; any other id throws.
        /// </summary>
        public override Byte[] GetProviderProp(Byte[] PropID, Byte[] Default)
        {
            if (CompareContent(PropID, SB_PROVPROP_DLL_PATH))
                return BytesOfString(FDLLPath);
            else
                throw new EElPKCS11CryptoProviderError(String.Format("Unsupported property ({0})", PropID));
        }
        
        /// <summary>
        /// The comparison ignores case, so a path that differs only in case does not reopen the
        /// storage. A changed path closes and reopens the module at once.
        /// </summary>
        public override void  SetProviderProp(Byte[] PropID, Byte[] Value)
        {
            if (CompareContent(PropID, SB_PROVPROP_DLL_PATH))
            {
                String str = StringOfBytes(Value);
                if (String.Compare(FDLLPath, str, true) != 0)
                {
                    FDLLPath = str;
                    ResetStorage();
                }
            }
            else
                throw new EElPKCS11CryptoProviderError(String.Format("Unsupported property ({0})", PropID));
        }
        
        /// <summary>
        /// A new key holds only its algorithm id. It is registered in FKeys so that ReleaseKey will
        /// free it later.
        /// </summary>
        public override TElCustomCryptoKey CreateKey(int Algorithm, int Mode, TElRelativeDistinguishedName Params)
        {
            TElCustomCryptoKey result = new TElPKCS11CryptoKey(this);
            ((TElPKCS11CryptoKey)result).FAlgorithm = Algorithm;
            FLock.WaitToWrite();
            try
            {
                FKeys.Add(result);
            }
            finally
            {
                FLock.Done();
            }
            return result;
        }
        
        public override TElCustomCryptoKey CreateKey(Byte[] AlgOID, Byte[] AlgParams, TElRelativeDistinguishedName Params)
        {
            TElCustomCryptoKey result = new TElPKCS11CryptoKey(this);
            ((TElPKCS11CryptoKey)result).FAlgorithm = GetAlgorithmByOID(AlgOID, false);
            FLock.WaitToWrite();
            try
            {
                FKeys.Add(result);
            }
            finally
            {
                FLock.Done();
            }
            return result;
        }
        
        /// <summary>
        /// The clone comes from the key itself and is registered like a new key.
        /// </summary>
        public override TElCustomCryptoKey CloneKey(TElCustomCryptoKey Key)
        {
            TElCustomCryptoKey result = Key.Clone(null);
            FLock.WaitToWrite();
            try
            {
                FKeys.Add(result);
            }
            finally
            {
                FLock.Done();
            }
            return result;
        }
        
        /// <summary>
        /// Frees and nulls Key only if this provider tracks it; an unknown key is left alone and
        /// Key keeps its value.
        /// </summary>
        public override void  ReleaseKey(ref TElCustomCryptoKey Key)
        {
            FLock.WaitToWrite();
            try
            {
                int i = FKeys.IndexOf(Key);
                if (i >= 0)
                {
                    FKeys.RemoveAt(i);
                    object TempObj = Key;
                    FreeAndNil(ref TempObj);
                   Key = (TElCustomCryptoKey)TempObj;
                }
            }
            finally
            {
                FLock.Done();
            }
        }
        
        public override void  DeleteKey(ref TElCustomCryptoKey Key)
        {
            throw new EElPKCS11CryptoProviderError("Feature not available");
        }
        
        /// <summary>
        /// Unwraps a key with a token key. Decrypt is called once with no buffer and size 0 to
        /// obtain the length, then again into a buffer of that size, and the result is trimmed to
        /// the final KeySize. The plaintext becomes the Value of a default-provider key built for
        /// EncKeyAlgOID.
        /// </summary>
        public override TElCustomCryptoKey DecryptKey(Byte[] EncKey, int EncKeyStartIndex, int EncKeySize, Byte[] EncKeyAlgOID, Byte[] EncKeyAlgParams, TElCustomCryptoKey Key, Byte[] KeyAlgOID, Byte[] KeyAlgParams, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!(Key is TElPKCS11CryptoKey))
                throw new EElPKCS11CryptoProviderError("Unsupported key material");
            int KeySize = 0;
            Byte[] Key2 = null;
            Decrypt(KeyAlgOID, KeyAlgParams, 0, Key, EncKey, EncKeyStartIndex, EncKeySize, ref Key2, 0, ref KeySize, null, null, null);
            SetLength(ref Key2, KeySize);
            Decrypt(KeyAlgOID, KeyAlgParams, 0, Key, EncKey, EncKeyStartIndex, EncKeySize, ref Key2, 0, ref KeySize, Params, ProgressFunc, ProgressData);
            SetLength(ref Key2, KeySize);
            TElCustomCryptoKey result = DefaultCryptoProvider().CreateKey(EncKeyAlgOID, EncKeyAlgParams, Params);
            result.Value = Key2;
            return result;
        }
        
        /// <summary>
        /// Encryption needs no token key, so it runs in the default provider; verification and
        /// hashing below are delegated the same way.
        /// </summary>
        public override TElCustomCryptoContext EncryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().EncryptInit(Algorithm, Mode, Key, Params, ProgressFunc, ProgressData);
        }
        
        public override TElCustomCryptoContext EncryptInit(Byte[] AlgOID, Byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().EncryptInit(AlgOID, AlgParams, Mode, Key, Params, ProgressFunc, ProgressData);
        }
        
        /// <summary>
        /// Decryption builds a PKCS #11 context, which is the type DecryptUpdate and DecryptFinal
        /// expect.
        /// </summary>
        public override TElCustomCryptoContext DecryptInit(int Algorithm, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return new TElPKCS11CryptoContext(Algorithm, Mode, Key, TSBPKCS11CryptoContextOperation.ccoDecrypt, this, Params);
        }
        
        public override TElCustomCryptoContext DecryptInit(Byte[] AlgOID, Byte[] AlgParams, int Mode, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return new TElPKCS11CryptoContext(AlgOID, AlgParams, Mode, Key, TSBPKCS11CryptoContextOperation.ccoDecrypt, this, Params);
        }
        
        /// <summary>
        /// Only detached signing is handled: the context collects the data or hash, and SignFinal
        /// produces the signature alone.
        /// </summary>
        public override TElCustomCryptoContext SignInit(int Algorithm, TElCustomCryptoKey Key, Boolean Detached, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!Detached)
                throw new EElPKCS11CryptoProviderError("Feature not available");
            return new TElPKCS11CryptoContext(Algorithm, 0, Key, TSBPKCS11CryptoContextOperation.ccoSignDetached, this, Params);
        }
        
        public override TElCustomCryptoContext SignInit(Byte[] AlgOID, Byte[] AlgParams, TElCustomCryptoKey Key, Boolean Detached, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!Detached)
                throw new EElPKCS11CryptoProviderError("Feature not available");
            return new TElPKCS11CryptoContext(AlgOID, AlgParams, 0, Key, TSBPKCS11CryptoContextOperation.ccoSignDetached, this, Params);
        }
        
        public override TElCustomCryptoContext VerifyInit(int Algorithm, TElCustomCryptoKey Key, Byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().VerifyInit(Algorithm, Key, SigBuffer, SigStartIndex, SigSize, Params, ProgressFunc, ProgressData);
        }
        
        public override TElCustomCryptoContext VerifyInit(Byte[] AlgOID, Byte[] AlgParams, TElCustomCryptoKey Key, Byte[] SigBuffer, int SigStartIndex, int SigSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().VerifyInit(AlgOID, AlgParams, Key, SigBuffer, SigStartIndex, SigSize, Params, ProgressFunc, ProgressData);
        }
        
        public override void  EncryptUpdate(TElCustomCryptoContext Context, Byte[] InBuffer, int InStartIndex, int InSize, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            DefaultCryptoProvider().EncryptUpdate(Context, InBuffer, InStartIndex, InSize, ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
        }
        
        /// <summary>
        /// For public-key contexts nothing is decrypted yet: input is appended to the context's
        /// spool and OutSize is 0, because RSA needs the whole block at once. A null OutBuffer is a
        /// size query and gets 1. Other context types go to the default provider.
        /// </summary>
        public override void  DecryptUpdate(TElCustomCryptoContext Context, Byte[] InBuffer, int InStartIndex, int InSize, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");
            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
            if (((TElPKCS11CryptoContext)Context).FContextType == TSBPKCS11CryptoContextType.cctPKICrypto)
            {
                if (OutBuffer != null)
                {
                    // The spool grows by InSize on each call; for example, 100 bytes already
                    // spooled plus 156 new bytes give a 256-byte spool.
                    int offset = ((TokenCtx.FSpool == null)? (0) : TokenCtx.FSpool.Length);
                    SetLength(ref TokenCtx.FSpool, offset + InSize);
                    Move(InBuffer, InStartIndex, TokenCtx.FSpool, offset, InSize);
                    OutSize = 0;
                }
                else
                    OutSize = 1;
            }
            else
                DefaultCryptoProvider().DecryptUpdate(Context, InBuffer, InStartIndex, InSize, ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
        }
        
        /// <summary>
        /// Collects signing input for public-key contexts: a ready-made hash is spooled, while raw
        /// data is fed into FHashContext. A null OutBuffer is a size query answered with 1, and no
        /// output is produced until SignFinal.
        /// </summary>
        public override void  SignUpdate(TElCustomCryptoContext Context, Byte[] InBuffer, int InStartIndex, int InSize, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");
            if (((TElPKCS11CryptoContext)Context).FContextType == TSBPKCS11CryptoContextType.cctPKICrypto)
            {
                if (OutBuffer != null)
                {
                    TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
                    if (TokenCtx.FInputIsHash)
                    {
                       int offset = ((TokenCtx.FSpool == null)? (0) : TokenCtx.FSpool.Length);
                        SetLength(ref TokenCtx.FSpool, offset + InSize);
                        Move(InBuffer, InStartIndex, TokenCtx.FSpool, offset, InSize);
                        OutSize = 0;
                    }
                    else
                    {
                        HashUpdate(TokenCtx.FHashContext, InBuffer, InStartIndex, InSize, Params, null, null);
                        OutSize = 0;
                    }
                }
                else
                    OutSize = 1;
            }
        }
        
        public override void  VerifyUpdate(TElCustomCryptoContext Context, Byte[] InBuffer, int InStartIndex, int InSize, ref Byte[] OutBuffer, int OutStartIndex, ref int OutSize, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            DefaultCryptoProvider().VerifyUpdate(Context, InBuffer, InStartIndex, InSize, ref OutBuffer, OutStartIndex, ref OutSize, Params, ProgressFunc, ProgressData);
        }
        
        public override void  EncryptFinal(TElCustomCryptoContext Context, ref Byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            DefaultCryptoProvider().EncryptFinal(Context, ref Buffer, StartIndex, ref Size, Params, ProgressFunc, ProgressData);
        }
        
        /// <summary>
        /// Runs DecryptPKI with no buffer and size 0 to learn the needed size. When the caller
        /// supplied a large enough buffer, it runs DecryptPKI again for the real decryption into
        /// it. A null Buffer only gets the size, with 0 raised to 1.
        /// </summary>
        public override void  DecryptFinal(TElCustomCryptoContext Context, ref Byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");
            TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
            if (TokenCtx.FContextType == TSBPKCS11CryptoContextType.cctPKICrypto)
            {
                int MaxSize = 0;
                Byte[] Empty = null;
                DecryptPKI(TokenCtx, TokenCtx.FSpool, 0, ((TokenCtx.FSpool == null)? (0) : TokenCtx.FSpool.Length), ref Empty, 0, ref MaxSize);
                if (Buffer == null)
                {
                    Size = MaxSize;
                    if (Size == 0)
                        Size = 1;
                }
                else
                {
                    // A short buffer throws here instead of getting a size back as in DecryptPKI.
                    if (Size < MaxSize)
                        throw new EElPKCS11CryptoProviderError("Buffer too small");
                    DecryptPKI(TokenCtx, TokenCtx.FSpool, 0, ((TokenCtx.FSpool == null)? (0) : TokenCtx.FSpool.Length), ref Buffer, StartIndex, ref Size);
                }
            }
            else
                Size = 0;
        }
        
        /// <summary>
        /// Builds the data to sign once, then signs it with the same two-step size query as
        /// DecryptFinal.
        /// </summary>
        public override void  SignFinal(TElCustomCryptoContext Context, ref Byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            if (((TElPKCS11CryptoContext)Context).FContextType == TSBPKCS11CryptoContextType.cctPKICrypto)
            {
                TElPKCS11CryptoContext TokenCtx = (TElPKCS11CryptoContext)Context;
                
                Byte[] temp;
                // FSignSource is built only while it is empty, so the sizing call and the signing
                // call reuse the same bytes. This matters because the first pass finishes the hash
                // and releases its context.
                if (((TokenCtx.FSignSource == null)? (0) : TokenCtx.FSignSource.Length) == 0)
                {
                    // A caller-supplied hash is taken from the spool. Otherwise the running hash
                    // is finished, or an empty buffer is used when no hash context exists.
                    if (TokenCtx.FInputIsHash)
                        TokenCtx.FSignSource = TokenCtx.FSpool;
                    else
                    {
                        if (TokenCtx.FHashContext != null)
                        {
                            temp = HashFinal(TokenCtx.FHashContext, null, null, null);
                            if (TokenCtx.FHashContext.CryptoProvider != null)
                                TokenCtx.FHashContext.CryptoProvider.ReleaseCryptoContext(ref TokenCtx.FHashContext);
                        }
                        else
                            temp = EmptyBuffer;
                        TokenCtx.FSignSource = temp;
                    }
                    // With prefixing on, non-DSA input is wrapped in a DigestInfo for the
                    // context's hash function; DSA always signs the bare value.
                    if (TokenCtx.FUseAlgorithmPrefix && (TokenCtx.Algorithm != SB_CERT_ALGORITHM_DSA))
                        TokenCtx.FSignSource = AddAlgorithmPrefix(TokenCtx.GetUsedHashFunctionOID(), TokenCtx.FSignSource);
                }

                int MaxSize = 0;
                Byte[] Empty = null;
                // Sizing pass: OutSize 0 makes SignPKI report the needed size in MaxSize.
                SignPKI(TokenCtx, TokenCtx.FSignSource, 0, ((TokenCtx.FSignSource == null)? (0) : TokenCtx.FSignSource.Length), ref Empty, 0, ref MaxSize);

                if (Buffer == null)
                {
                    Size = MaxSize;
                    if (Size == 0)
                        Size = 1;
                }
                else
                {
                    if (Size < MaxSize)
                        throw new EElPKCS11CryptoProviderError("Buffer too small");
                    // false means SignPKI or SignPKIPSS rejected the size, which becomes an error
                    // here.
                    Boolean sign = SignPKI(TokenCtx, TokenCtx.FSignSource, 0, ((TokenCtx.FSignSource == null)? (0) : TokenCtx.FSignSource.Length), ref Buffer, StartIndex, ref Size);
                    if (!sign)
                        throw new EElPKCS11CryptoProviderError("Signing failed");
                }
            }            
        }
        
        public override int VerifyFinal(TElCustomCryptoContext Context, ref Byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().VerifyFinal(Context, ref Buffer, StartIndex, ref Size, Params, ProgressFunc, ProgressData);
        }
        
        public override TElCustomCryptoContext HashInit(int Algorithm, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().HashInit(Algorithm, Key, Params, ProgressFunc, ProgressData);
        }
        
        public override TElCustomCryptoContext HashInit(Byte[] AlgOID, Byte[] AlgParams, TElCustomCryptoKey Key, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().HashInit(AlgOID, AlgParams, Key, Params, ProgressFunc, ProgressData);
        }
        
        public override void  HashUpdate(TElCustomCryptoContext Context, Byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            DefaultCryptoProvider().HashUpdate(Context, Buffer, StartIndex, Size, Params, ProgressFunc, ProgressData);
        }
        
        public override Byte[] HashFinal(TElCustomCryptoContext Context, TElRelativeDistinguishedName Params, TSBProgressFunc ProgressFunc, Object ProgressData)
        {
            return DefaultCryptoProvider().HashFinal(Context, Params, ProgressFunc, ProgressData);
        }
        
        /// <summary>
        /// Only PKCS #11 contexts are accepted, and one is freed and nulled only if it is in
        /// FContexts.
        /// </summary>
        public override void  ReleaseCryptoContext(ref TElCustomCryptoContext Context)
        {
            if (!(Context is TElPKCS11CryptoContext))
                throw new EElPKCS11CryptoProviderError("Invalid context");
            FLock.WaitToWrite();
            try
            {
                int i = FContexts.IndexOf(Context);
                if (i >= 0)
                {
                    FContexts.RemoveAt(i);
                    object TempObj = Context;
                    FreeAndNil(ref TempObj);
                   Context = (TElCustomCryptoContext)TempObj;
                }
            }
            finally
            {
                FLock.Done();
            }
        }
        
        /// <summary>
        /// This provider offers no key storages, so the storage members and DeleteKey all throw.
        /// </summary>
        public override TElCustomCryptoKeyStorage CreateKeyStorage(Boolean Persistent, TElRelativeDistinguishedName Params)
        {
            throw new EElPKCS11CryptoProviderError("Feature not available");
        }
        
        public override void  ReleaseKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
        {
            throw new EElPKCS11CryptoProviderError("Feature not available");
        }
        
        public override void  DeleteKeyStorage(ref TElCustomCryptoKeyStorage KeyStorage)
        {
            throw new EElPKCS11CryptoProviderError("Feature not available");
        }
        
        /// <summary>
        /// Random data comes entirely from the default provider.
        /// </summary>
        public override void  RandomInit(Byte[] BaseData, int BaseStartIndex, int BaseDataSize, TElRelativeDistinguishedName Params)
        {
            DefaultCryptoProvider().RandomInit(BaseData, BaseStartIndex, BaseDataSize, Params);
        }
        
        public override void  RandomSeed(Byte[] Data, int DataStartIndex, int DataSize)
        {
            DefaultCryptoProvider().RandomSeed(Data, DataStartIndex, DataSize);
        }
        
        public override void  RandomGenerate(ref Byte[] Buffer, int StartIndex, int Size)
        {
            DefaultCryptoProvider().RandomGenerate(ref Buffer, StartIndex, (int)Size);
        }
        
        public override int RandomGenerate(int MaxValue)
        {
            return DefaultCryptoProvider().RandomGenerate(MaxValue);
        }
        
        /// <summary>
        /// Returns the shared MetaClass instance.
        /// </summary>
        public override TElCustomCryptoProvider.MetaClass GetMetaClass()
        {
            return MetaClass.instance;
        }
        
        public new class MetaClass : TElExternalCryptoProvider.MetaClass
        {
            internal readonly static MetaClass instance = new MetaClass();
            
            protected internal MetaClass()
            {
            }
            
            public static MetaClass Instance
            {
                get
                {
                    return instance;
                }
            }
            
            public override Type ActualType
            {
                get
                {
                    return typeof(TElPKCS11CryptoProvider);
                }
            }
            
            public override void  SetAsDefault()
            {
                DoSetAsDefault(MetaClass.instance);
            }
            
            public override Object @new()
            {
                return new TElPKCS11CryptoProvider();
            }
        }
        
        /// <summary>
        /// Static shortcut that registers this provider as the default.
        /// </summary>
        public static void  SetAsDefault()
        {
            TElPKCS11CryptoProvider.MetaClass.instance.SetAsDefault();
        }
        
        /// <summary>
        /// Fills the parameter list for the default provider's OAEP decryption from the context's
        /// hash algorithm, hash function OID and input-is-hash flag, and selects the OAEP scheme.
        /// </summary>
        private void PrepareOAEPParams(TElRelativeDistinguishedName Pars, TElPKCS11CryptoContext TokenCtx)
        {
            Pars.Add((Byte[])SB_CTXPROP_USE_ALGORITHM_PREFIX, GetBufferFromBool(true), 0);
            Pars.Add((Byte[])SB_CTXPROP_HASH_ALGORITHM, GetOIDByAlgorithm(TokenCtx.FHashAlgorithm), 0);
            Pars.Add((Byte[])SB_CTXPROP_USE_ALGORITHM_PREFIX, GetBufferFromBool(TokenCtx.FInputIsHash), 0);
            Pars.Add((Byte[])SB_CTXPROP_HASH_FUNC_OID, TokenCtx.FHashFuncOID, 0);
            Pars.Add((Byte[])SB_CTXPROP_ALGORITHM_SCHEME, (Byte[])__Global.SB_ALGSCHEME_OAEP, 0);
        }
        
        /// <summary>
        /// Same as the OAEP case but for PSS; the input is always marked as a hash, because
        /// SignFinal hands over the prepared sign source.
        /// </summary>
        private void PreparePSSParams(TElRelativeDistinguishedName Pars, TElPKCS11CryptoContext TokenCtx)
        {
            Pars.Add((Byte[])SB_CTXPROP_USE_ALGORITHM_PREFIX, GetBufferFromBool(true), 0);
            Pars.Add((Byte[])SB_CTXPROP_HASH_ALGORITHM, GetOIDByAlgorithm(TokenCtx.FHashAlgorithm), 0);
            Pars.Add((Byte[])SB_CTXPROP_INPUT_IS_HASH, GetBufferFromBool(true), 0);
            Pars.Add((Byte[])SB_CTXPROP_HASH_FUNC_OID, TokenCtx.FHashFuncOID, 0);
            Pars.Add((Byte[])SB_CTXPROP_ALGORITHM_SCHEME, (Byte[])__Global.SB_ALGSCHEME_PSS, 0);
        }
    }
}

/*
 * Computes plain message digests (MD2, MD5, SHA-1, SHA-224/256/384/512, RIPEMD-160) and HMACs over
 * all of these except MD2, incrementally and with built-in hash code. The constructor checks the
 * algorithm identifier and calls InitializeDigest, which for MAC algorithms also prepares the key
 * and absorbs the inner pad. Update feeds byte ranges or stream chunks through UpdateDigest.
 * Finish calls FinalizeDigest, which for MACs runs the outer hash, and returns the result. All
 * running state lives in per-algorithm context fields; after Finish, Reset must run before a new
 * message, and Clone copies the running contexts into a new instance.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace SBCryptoProvBuiltInHash
{
    /// <summary>
    /// Each instance carries one running computation for one algorithm, which is set only by the
    /// constructor; only KeyMaterial can be replaced afterwards.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElBuiltInHashFunction
    {
        /// <summary>
        /// Numeric algorithm identifiers: the DGST_ values select a plain digest and the MAC_
        /// values select HMAC over the matching hash; every switch in this class branches on them.
        /// </summary>
        private const int SB_ALGORITHM_DGST_SHA = 28929;
        private const int SB_ALGORITHM_DGST_MD5 = 28930;
        private const int SB_ALGORITHM_DGST_MD2 = 28931;
        private const int SB_ALGORITHM_DGST_SHA256 = 28932;
        private const int SB_ALGORITHM_DGST_SHA384 = 28933;
        private const int SB_ALGORITHM_DGST_SHA512 = 28934;
        private const int SB_ALGORITHM_DGST_SHA224 = 28935;
        private const int SB_ALGORITHM_DGST_RIPEMD160 = 28937;
        private const int SB_ALGORITHM_MAC_SHA = 29441;
        private const int SB_ALGORITHM_MAC_SHA224 = 29442;
        private const int SB_ALGORITHM_MAC_SHA256 = 29443;
        private const int SB_ALGORITHM_MAC_SHA384 = 29444;
        private const int SB_ALGORITHM_MAC_SHA512 = 29445;
        private const int SB_ALGORITHM_MAC_MD5 = 29446;
        private const int SB_ALGORITHM_MAC_RIPEMD160 = 29447;
        /// <summary>
        /// Compared with the result of the OID lookup in GetDigestSizeBits(byte[]) to detect an OID
        /// that maps to no algorithm.
        /// </summary>
        private const int SB_ALGORITHM_UNKNOWN = 32767;

        /// <summary>
        /// Chosen in the constructor and copied by Clone; it selects the context and branch used by
        /// every later call.
        /// </summary>
        private int FAlgorithm;

        /// <summary>
        /// Each context field keeps the running state of one hash family; only the one matching
        /// FAlgorithm is fed data.
        /// </summary>
        private SBMD.TMD2Context FCtxMD2;

        private SBMD.TMD5Context FCtxMD5;

        private SBSHA.TSHA1Context FCtxSHA1;

        /// <summary>
        /// Shared by SHA-224 and SHA-256, which use the same compression state and differ in
        /// initial values and output length, so only one of them is live per instance.
        /// </summary>
        private SBSHA2.TSHA256Context FCtxSHA256;

        /// <summary>
        /// Shared by SHA-384 and SHA-512 in the same way as the SHA-256 context.
        /// </summary>
        private SBSHA2.TSHA512Context FCtxSHA512;

        private SBRIPEMD.TRMD160Context FCtxRMD160;

        /// <summary>
        /// Holds the result of the last FinalizeDigest; for MACs it briefly holds the inner hash
        /// before the final tag replaces it. Finish returns this array itself, not a copy.
        /// </summary>
        private byte[] FDigest;

        /// <summary>
        /// For MAC algorithms this must be a TElBuiltInMACKey. A key value longer than one HMAC
        /// block is replaced in place by its hash during InitializeDigest, so the caller's key
        /// object ends up holding the shortened key.
        /// </summary>
        private SBCryptoProv.TElCustomCryptoKey FKeyMaterial;

        /// <summary>
        /// True for MAC identifiers; it decides whether InitializeDigest and FinalizeDigest build
        /// the inner and outer pads.
        /// </summary>
        private bool FUseHMAC;

        /// <summary>
        /// HMAC block size in bytes, set only when FUseHMAC is true: 128 for SHA-384 and SHA-512,
        /// 64 for the others.
        /// </summary>
        private int FHMACBlockSize;

        /// <summary>
        /// IsAlgorithmSupported returns false only for a zero digest size, and GetDigestSizeBits
        /// already throws for a negative one, so any unknown identifier ends in
        /// EElHashFunctionUnsupportedError. Key is only checked, inside InitializeDigest, for MAC
        /// algorithms.
        /// </summary>
        public TElBuiltInHashFunction(int Algorithm, SBCryptoProv.TElCustomCryptoKey Key = null)
        {
            if (IsAlgorithmSupported(Algorithm))
            {
                this.FAlgorithm = Algorithm;
                this.FUseHMAC = SBUtils.__Global.IsMACAlgorithm(this.FAlgorithm);
                this.FKeyMaterial = Key;
                this.InitializeDigest();
            }
            else
            {
                throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", Algorithm));
            }
        }

        /// <summary>
        /// The same, with the algorithm named by its OID.
        /// </summary>
        public TElBuiltInHashFunction(byte[] OID, SBCryptoProv.TElCustomCryptoKey Key = null)
            : this((int)SBUtils.__Global.GetAlgorithmByOID(OID, false), Key)
        {
        }

        /// <summary>
        /// A null array counts as length 0, so a null key value behaves like an empty key in the
        /// padding loops.
        /// </summary>
        private static int LengthOf(byte[] Value)
        {
            return Value != null ? Value.Length : 0;
        }

        /// <summary>
        /// Starts a new computation. For MACs it performs the first half of HMAC, H((K xor ipad) ||
        /// message), by hashing the padded key block now, so that Update only ever sees message
        /// bytes.
        /// </summary>
        private void InitializeDigest()
        {
            byte[] ipad = null;
            byte[] KeyMaterial;
            SBUtils.TMessageDigest128 digest128;
            SBUtils.TMessageDigest160 digest160;
            SBUtils.TMessageDigest224 digest224;
            SBUtils.TMessageDigest256 digest256;
            SBUtils.TMessageDigest384 digest384;
            SBUtils.TMessageDigest512 digest512;
            if (this.FUseHMAC)
            {
                // HMAC pads the key to the hash's internal block: 128 bytes for the SHA-512
                // family, 64 for MD5, SHA-1, SHA-224, SHA-256 and RIPEMD-160.
                if ((this.FAlgorithm == SB_ALGORITHM_MAC_SHA384) || (this.FAlgorithm == SB_ALGORITHM_MAC_SHA512))
                {
                    this.FHMACBlockSize = 128;
                }
                else
                {
                    this.FHMACBlockSize = 64;
                }
                // The type check runs on every initialization, so a null key or a key of another
                // type makes the constructor and Reset throw for MAC algorithms.
                if (!(this.FKeyMaterial is SBCryptoProvBuiltInHash.TElBuiltInMACKey))
                {
                    throw new EElHashFunctionError("Invalid key material");
                }
                // Keys longer than one block are hashed first. For example, a 100-byte key with
                // HMAC-SHA-256 becomes a 32-byte key; a key of exactly 64 bytes is used as it is.
                if (LengthOf(this.FKeyMaterial.Value) > this.FHMACBlockSize)
                {
                    KeyMaterial = SBUtils.__Global.CloneArray(this.FKeyMaterial.Value);
                    switch (this.FAlgorithm)
                    {
                        case SB_ALGORITHM_MAC_MD5:
                            digest128 = SBMD.__Global.HashMD5(KeyMaterial, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest128);
                            break;

                        case SB_ALGORITHM_MAC_SHA:
                            digest160 = SBSHA.__Global.HashSHA1(KeyMaterial, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest160);
                            break;

                        case SB_ALGORITHM_MAC_SHA224:
                            digest224 = SBSHA2.__Global.HashSHA224(KeyMaterial, 0, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest224);
                            break;

                        case SB_ALGORITHM_MAC_SHA256:
                            digest256 = SBSHA2.__Global.HashSHA256(KeyMaterial, 0, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest256);
                            break;

                        case SB_ALGORITHM_MAC_SHA384:
                            digest384 = SBSHA2.__Global.HashSHA384(KeyMaterial, 0, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest384);
                            break;

                        case SB_ALGORITHM_MAC_SHA512:
                            digest512 = SBSHA2.__Global.HashSHA512(KeyMaterial, 0, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest512);
                            break;

                        case SB_ALGORITHM_MAC_RIPEMD160:
                            digest160 = SBRIPEMD.__Global.HashRMD160(KeyMaterial, (uint)(LengthOf(KeyMaterial)));
                            KeyMaterial = SBUtils.__Global.StructureToByteArray(digest160);
                            break;

                        default:
                            throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", this.FAlgorithm));
                    }

                    // The hashed key is stored back because FinalizeDigest builds the outer pad
                    // from FKeyMaterial.Value and must use the same key as the inner pad; a later
                    // Reset then finds the key already within one block.
                    this.FKeyMaterial.Value = SBUtils.__Global.CloneArray(KeyMaterial);
                }
                else
                {
                    KeyMaterial = SBUtils.__Global.CloneArray(this.FKeyMaterial.Value);
                }
                // The block starts as all 0x36 and only the first key-length bytes are XORed, so
                // bytes past the key stay 0x36. For example, a 20-byte key with SHA-256 gives 20
                // bytes of key XOR 0x36 followed by 44 bytes of 0x36, which equals XOR with a
                // zero-padded key.
                SBUtils.__Global.SetLength(ref ipad, this.FHMACBlockSize);
                SBUtils.__Global.FillChar(ipad, this.FHMACBlockSize, 0x36, 0);
                // i is set to length minus one and then incremented to the length, so the loop
                // runs exactly over the key bytes. An empty or null key skips it and leaves the
                // pad all 0x36.
                int i = LengthOf(KeyMaterial) - 1;
                int Index = 0;
                if (Index <= i)
                {
                    i++;
                    do
                    {
                        ipad[Index] = (byte)(ipad[Index] ^ KeyMaterial[Index]);
                        Index++;
                    }
                    while (!(Index == i));
                }
            }
            // Plain digests only reset their context. MAC cases also absorb the full ipad block,
            // which is why ipad is only built when FUseHMAC is set.
            switch (this.FAlgorithm)
            {
                case SB_ALGORITHM_DGST_MD2:
                    SBMD.__Global.InitializeMD2(ref this.FCtxMD2);
                    break;

                case SB_ALGORITHM_DGST_MD5:
                    SBMD.__Global.InitializeMD5(ref this.FCtxMD5);
                    break;

                case SB_ALGORITHM_DGST_SHA:
                    SBSHA.__Global.InitializeSHA1(ref this.FCtxSHA1);
                    break;

                case SB_ALGORITHM_DGST_SHA224:
                    SBSHA2.__Global.InitializeSHA224(ref this.FCtxSHA256);
                    break;

                case SB_ALGORITHM_DGST_SHA256:
                    SBSHA2.__Global.InitializeSHA256(ref this.FCtxSHA256);
                    break;

                case SB_ALGORITHM_DGST_SHA512:
                    SBSHA2.__Global.InitializeSHA512(ref this.FCtxSHA512);
                    break;

                case SB_ALGORITHM_DGST_SHA384:
                    SBSHA2.__Global.InitializeSHA384(ref this.FCtxSHA512);
                    break;

                case SB_ALGORITHM_DGST_RIPEMD160:
                    SBRIPEMD.__Global.InitializeRMD160(ref this.FCtxRMD160);
                    break;

                case SB_ALGORITHM_MAC_MD5:
                    SBMD.__Global.InitializeMD5(ref this.FCtxMD5);
                    SBMD.__Global.HashMD5(ref this.FCtxMD5, ipad, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_SHA:
                    SBSHA.__Global.InitializeSHA1(ref this.FCtxSHA1);
                    SBSHA.__Global.HashSHA1(ref this.FCtxSHA1, ipad, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_SHA224:
                    SBSHA2.__Global.InitializeSHA224(ref this.FCtxSHA256);
                    SBSHA2.__Global.HashSHA224(ref this.FCtxSHA256, ipad, 0, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_SHA256:
                    SBSHA2.__Global.InitializeSHA256(ref this.FCtxSHA256);
                    SBSHA2.__Global.HashSHA256(ref this.FCtxSHA256, ipad, 0, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_SHA384:
                    SBSHA2.__Global.InitializeSHA384(ref this.FCtxSHA512);
                    SBSHA2.__Global.HashSHA384(ref this.FCtxSHA512, ipad, 0, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_SHA512:
                    SBSHA2.__Global.InitializeSHA512(ref this.FCtxSHA512);
                    SBSHA2.__Global.HashSHA512(ref this.FCtxSHA512, ipad, 0, (uint)(this.FHMACBlockSize));
                    break;

                case SB_ALGORITHM_MAC_RIPEMD160:
                    SBRIPEMD.__Global.InitializeRMD160(ref this.FCtxRMD160);
                    SBRIPEMD.__Global.HashRMD160(ref this.FCtxRMD160, ipad, (uint)(this.FHMACBlockSize));
                    break;

                default:
                    throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", this.FAlgorithm));
            }
        }

        /// <summary>
        /// The MD5, SHA-1 and RIPEMD-160 routines used here take a buffer and a count with no start
        /// offset, so the requested range is first copied into a new array. The MD2 and SHA-2
        /// routines accept StartIndex directly. Count is cast to uint for most routines.
        /// </summary>
        private void UpdateDigest(byte[] Buffer, int StartIndex, int Count)
        {
            switch (this.FAlgorithm)
            {
                case SB_ALGORITHM_DGST_MD2:
                    SBMD.__Global.HashMD2(ref this.FCtxMD2, Buffer, StartIndex, Count);
                    break;

                case SB_ALGORITHM_DGST_MD5:
                case SB_ALGORITHM_MAC_MD5:
                    byte[] MD5Data = SBUtils.__Global.CloneBuffer(Buffer, StartIndex, Count);
                    SBMD.__Global.HashMD5(ref this.FCtxMD5, MD5Data, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_SHA:
                case SB_ALGORITHM_MAC_SHA:
                    byte[] SHA1Data = SBUtils.__Global.CloneBuffer(Buffer, StartIndex, Count);
                    SBSHA.__Global.HashSHA1(ref this.FCtxSHA1, SHA1Data, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_SHA224:
                case SB_ALGORITHM_MAC_SHA224:
                    SBSHA2.__Global.HashSHA224(ref this.FCtxSHA256, Buffer, StartIndex, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_SHA256:
                case SB_ALGORITHM_MAC_SHA256:
                    SBSHA2.__Global.HashSHA256(ref this.FCtxSHA256, Buffer, StartIndex, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_SHA512:
                case SB_ALGORITHM_MAC_SHA512:
                    SBSHA2.__Global.HashSHA512(ref this.FCtxSHA512, Buffer, StartIndex, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_SHA384:
                case SB_ALGORITHM_MAC_SHA384:
                    SBSHA2.__Global.HashSHA384(ref this.FCtxSHA512, Buffer, StartIndex, (uint)(Count));
                    break;

                case SB_ALGORITHM_DGST_RIPEMD160:
                case SB_ALGORITHM_MAC_RIPEMD160:
                    byte[] RMD160Data = SBUtils.__Global.CloneBuffer(Buffer, StartIndex, Count);
                    SBRIPEMD.__Global.HashRMD160(ref this.FCtxRMD160, RMD160Data, (uint)(Count));
                    break;

                default:
                    throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", this.FAlgorithm));
            }
        }

        /// <summary>
        /// Ends the computation and leaves the result in FDigest. The context is consumed, so a new
        /// message needs Reset first.
        /// </summary>
        private void FinalizeDigest()
        {
            byte[] opad = null;
            if (this.FUseHMAC)
            {
                // The outer pad mirrors the inner one with 0x5C. It reads FKeyMaterial.Value,
                // which InitializeDigest has already shortened if it was longer than a block, and
                // the same loop form leaves it all 0x5C for an empty key.
                SBUtils.__Global.SetLength(ref opad, this.FHMACBlockSize);
                SBUtils.__Global.FillChar(opad, this.FHMACBlockSize, 0x5C, 0);
                int i = LengthOf(this.FKeyMaterial.Value) - 1;
                int Index = 0;
                if (Index <= i)
                {
                    i++;
                    do
                    {
                        opad[Index] = (byte)(opad[Index] ^ this.FKeyMaterial.Value[Index]);
                        Index++;
                    }
                    while (!(Index == i));
                }
            }
            // Plain digest cases finalize once and convert the digest structure to bytes: 16 bytes
            // for MD2 and MD5, 20 for SHA-1 and RIPEMD-160, 28, 32, 48 and 64 for the SHA-2 sizes.
            switch (this.FAlgorithm)
            {
                case SB_ALGORITHM_DGST_MD2:
                    SBUtils.TMessageDigest128 digest128 = SBMD.__Global.FinalizeMD2(ref this.FCtxMD2);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest128);
                    break;

                case SB_ALGORITHM_DGST_MD5:
                    digest128 = SBMD.__Global.FinalizeMD5(ref this.FCtxMD5);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest128);
                    break;

                case SB_ALGORITHM_DGST_SHA:
                    SBUtils.TMessageDigest160 digest160 = SBSHA.__Global.FinalizeSHA1(ref this.FCtxSHA1);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    break;

                case SB_ALGORITHM_DGST_SHA224:
                    SBUtils.TMessageDigest224 digest224 = SBSHA2.__Global.FinalizeSHA224(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest224);
                    break;

                case SB_ALGORITHM_DGST_SHA256:
                    SBUtils.TMessageDigest256 digest256 = SBSHA2.__Global.FinalizeSHA256(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest256);
                    break;

                case SB_ALGORITHM_DGST_SHA512:
                    SBUtils.TMessageDigest512 digest512 = SBSHA2.__Global.FinalizeSHA512(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest512);
                    break;

                case SB_ALGORITHM_DGST_SHA384:
                    SBUtils.TMessageDigest384 digest384 = SBSHA2.__Global.FinalizeSHA384(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest384);
                    break;

                case SB_ALGORITHM_DGST_RIPEMD160:
                    digest160 = SBRIPEMD.__Global.FinalizeRMD160(ref this.FCtxRMD160);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    break;

                // This is the outer HMAC step: finalize the inner hash, restart the same context,
                // and hash the opad block followed by the inner digest. For HMAC-MD5 the outer
                // input is 64 + 16 = 80 bytes, and the final 16-byte tag replaces the inner hash
                // in FDigest.
                case SB_ALGORITHM_MAC_MD5:
                    digest128 = SBMD.__Global.FinalizeMD5(ref this.FCtxMD5);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest128);
                    SBMD.__Global.InitializeMD5(ref this.FCtxMD5);
                    SBMD.__Global.HashMD5(ref this.FCtxMD5, opad, (uint)(this.FHMACBlockSize));
                    SBMD.__Global.HashMD5(ref this.FCtxMD5, this.FDigest, (uint)(LengthOf(this.FDigest)));
                    digest128 = SBMD.__Global.FinalizeMD5(ref this.FCtxMD5);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest128);
                    break;

                case SB_ALGORITHM_MAC_SHA:
                    digest160 = SBSHA.__Global.FinalizeSHA1(ref this.FCtxSHA1);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    SBSHA.__Global.InitializeSHA1(ref this.FCtxSHA1);
                    SBSHA.__Global.HashSHA1(ref this.FCtxSHA1, opad, (uint)(this.FHMACBlockSize));
                    SBSHA.__Global.HashSHA1(ref this.FCtxSHA1, this.FDigest, (uint)(LengthOf(this.FDigest)));
                    digest160 = SBSHA.__Global.FinalizeSHA1(ref this.FCtxSHA1);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    break;

                // Same outer step with the shared SHA-256 context; the inner SHA-224 digest is 28
                // bytes, so the outer input is 64 + 28 = 92 bytes.
                case SB_ALGORITHM_MAC_SHA224:
                    digest224 = SBSHA2.__Global.FinalizeSHA224(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest224);
                    SBSHA2.__Global.InitializeSHA224(ref this.FCtxSHA256);
                    SBSHA2.__Global.HashSHA224(ref this.FCtxSHA256, opad, 0, (uint)(this.FHMACBlockSize));
                    SBSHA2.__Global.HashSHA224(ref this.FCtxSHA256, this.FDigest, 0, (uint)(LengthOf(this.FDigest)));
                    digest224 = SBSHA2.__Global.FinalizeSHA224(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest224);
                    break;

                case SB_ALGORITHM_MAC_SHA256:
                    digest256 = SBSHA2.__Global.FinalizeSHA256(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest256);
                    SBSHA2.__Global.InitializeSHA256(ref this.FCtxSHA256);
                    SBSHA2.__Global.HashSHA256(ref this.FCtxSHA256, opad, 0, (uint)(this.FHMACBlockSize));
                    SBSHA2.__Global.HashSHA256(ref this.FCtxSHA256, this.FDigest, 0, (uint)(LengthOf(this.FDigest)));
                    digest256 = SBSHA2.__Global.FinalizeSHA256(ref this.FCtxSHA256);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest256);
                    break;

                // For SHA-384 the block is 128 bytes and the inner digest 48, so the outer input
                // is 176 bytes.
                case SB_ALGORITHM_MAC_SHA384:
                    digest384 = SBSHA2.__Global.FinalizeSHA384(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest384);
                    SBSHA2.__Global.InitializeSHA384(ref this.FCtxSHA512);
                    SBSHA2.__Global.HashSHA384(ref this.FCtxSHA512, opad, 0, (uint)(this.FHMACBlockSize));
                    SBSHA2.__Global.HashSHA384(ref this.FCtxSHA512, this.FDigest, 0, (uint)(LengthOf(this.FDigest)));
                    digest384 = SBSHA2.__Global.FinalizeSHA384(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest384);
                    break;

                case SB_ALGORITHM_MAC_SHA512:
                    digest512 = SBSHA2.__Global.FinalizeSHA512(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest512);
                    SBSHA2.__Global.InitializeSHA512(ref this.FCtxSHA512);
                    SBSHA2.__Global.HashSHA512(ref this.FCtxSHA512, opad, 0, (uint)(this.FHMACBlockSize));
                    SBSHA2.__Global.HashSHA512(ref this.FCtxSHA512, this.FDigest, 0, (uint)(LengthOf(this.FDigest)));
                    digest512 = SBSHA2.__Global.FinalizeSHA512(ref this.FCtxSHA512);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest512);
                    break;

                case SB_ALGORITHM_MAC_RIPEMD160:
                    digest160 = SBRIPEMD.__Global.FinalizeRMD160(ref this.FCtxRMD160);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    SBRIPEMD.__Global.InitializeRMD160(ref this.FCtxRMD160);
                    SBRIPEMD.__Global.HashRMD160(ref this.FCtxRMD160, opad, (uint)(this.FHMACBlockSize));
                    SBRIPEMD.__Global.HashRMD160(ref this.FCtxRMD160, this.FDigest, (uint)(LengthOf(this.FDigest)));
                    digest160 = SBRIPEMD.__Global.FinalizeRMD160(ref this.FCtxRMD160);
                    this.FDigest = SBUtils.__Global.StructureToByteArray(digest160);
                    break;

                default:
                    throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", this.FAlgorithm));
            }
        }

        /// <summary>
        /// Rebuilds the starting state, including the inner pad for MACs, from the key object that
        /// KeyMaterial currently refers to. It is needed after Finish before a new message is
        /// hashed.
        /// </summary>
        public void Reset()
        {
            this.InitializeDigest();
        }

        /// <summary>
        /// Does no range checks of its own; StartIndex and Count go straight to the hash routines.
        /// </summary>
        public void Update(byte[] Buffer, int StartIndex, int Count)
        {
            this.UpdateDigest(Buffer, StartIndex, Count);
        }

        /// <summary>
        /// Count 0 means read to the end of the stream, and any other Count is clamped to what
        /// remains. This relies on Stream.Length and Position, so the stream must support seeking.
        /// </summary>
        public void Update(Stream Stream, long Count = 0)
        {
            // Data is read in chunks of at most 32 KB. For example, 100000 remaining bytes are
            // read as 32768, 32768, 32768 and 1696.
            byte[] Buffer = new byte[32768];
            if (Count == 0L)
            {
                Count = Stream.Length - Stream.Position;
            }
            else
            {
                Count = Math.Min(Count, Stream.Length - Stream.Position);
            }
            while (Count > 0L)
            {
                // Each read asks for at most the bytes still owed, and the count actually returned
                // is both hashed and subtracted.
                int i = Stream.Read(Buffer, 0, (int)(Math.Min(Count, (long)LengthOf(Buffer))));
                this.UpdateDigest(Buffer, 0, i);
                Count = Count - i;
            }
        }

        /// <summary>
        /// Returns the array stored in FDigest, so a later Finish on this instance replaces the
        /// field but not an array already handed out.
        /// </summary>
        public byte[] Finish()
        {
            byte[] Result;
            this.FinalizeDigest();
            Result = this.FDigest;
            return Result;
        }

        public int Algorithm
        {
            get
            {
                return this.FAlgorithm;
            }
        }

        /// <summary>
        /// The setter only stores the reference. The inner pad uses the key read at the last
        /// construction or Reset, while FinalizeDigest reads the current key again for the outer
        /// pad.
        /// </summary>
        public SBCryptoProv.TElCustomCryptoKey KeyMaterial
        {
            get
            {
                return this.FKeyMaterial;
            }
            set
            {
                this.FKeyMaterial = value;
            }
        }

        /// <summary>
        /// Produces a second instance that continues from the same point as this one, so two
        /// messages sharing a prefix can be finished separately.
        /// </summary>
        public TElBuiltInHashFunction Clone()
        {
            // The constructor runs InitializeDigest for the clone, which checks the key for MAC
            // algorithms, and passes on the same key object, not a copy of it.
            TElBuiltInHashFunction Result = new TElBuiltInHashFunction(this.FAlgorithm, this.FKeyMaterial);
            Result.FAlgorithm = this.FAlgorithm;
            Result.FUseHMAC = this.FUseHMAC;
            Result.FHMACBlockSize = this.FHMACBlockSize;
            // Every context is reset before copying, including those the algorithm does not use.
            // The SHA-224 and SHA-384 initializers overwrite the contexts just set by their
            // SHA-256 and SHA-512 partners, which does not matter because every field is copied
            // afterwards.
            SBMD.__Global.InitializeMD2(ref Result.FCtxMD2);
            SBMD.__Global.InitializeMD5(ref Result.FCtxMD5);
            SBSHA.__Global.InitializeSHA1(ref Result.FCtxSHA1);
            SBSHA2.__Global.InitializeSHA224(ref Result.FCtxSHA256);
            SBSHA2.__Global.InitializeSHA256(ref Result.FCtxSHA256);
            SBSHA2.__Global.InitializeSHA512(ref Result.FCtxSHA512);
            SBSHA2.__Global.InitializeSHA384(ref Result.FCtxSHA512);
            SBRIPEMD.__Global.InitializeRMD160(ref Result.FCtxRMD160);
            // Every field of every context is copied, whether or not it is in use. The byte counts
            // match each context's arrays: 16 for the MD2 arrays, 64 for the MD5, SHA-1,
            // RIPEMD-160 and SHA-256 buffers, and 128 for the SHA-512 buffer.
            Result.FCtxMD2.Size = this.FCtxMD2.Size;
            SBUtils.__Global.Move(this.FCtxMD2.Buffer, 0, Result.FCtxMD2.Buffer, 0, 16);
            Result.FCtxMD2.BufSize = this.FCtxMD2.BufSize;
            SBUtils.__Global.Move(this.FCtxMD2.Checksum, 0, Result.FCtxMD2.Checksum, 0, 16);
            SBUtils.__Global.Move(this.FCtxMD2.State, 0, Result.FCtxMD2.State, 0, 16);
            Result.FCtxMD5.Size = this.FCtxMD5.Size;
            SBUtils.__Global.Move(this.FCtxMD5.Buffer, 0, Result.FCtxMD5.Buffer, 0, 64);
            Result.FCtxMD5.BufSize = this.FCtxMD5.BufSize;
            Result.FCtxMD5.A = this.FCtxMD5.A;
            Result.FCtxMD5.B = this.FCtxMD5.B;
            Result.FCtxMD5.C = this.FCtxMD5.C;
            Result.FCtxMD5.D = this.FCtxMD5.D;
            Result.FCtxSHA1.Size = this.FCtxSHA1.Size;
            SBUtils.__Global.Move(this.FCtxSHA1.Buffer, 0, Result.FCtxSHA1.Buffer, 0, 64);
            Result.FCtxSHA1.BufSize = this.FCtxSHA1.BufSize;
            Result.FCtxSHA1.A = this.FCtxSHA1.A;
            Result.FCtxSHA1.B = this.FCtxSHA1.B;
            Result.FCtxSHA1.C = this.FCtxSHA1.C;
            Result.FCtxSHA1.D = this.FCtxSHA1.D;
            Result.FCtxSHA1.E = this.FCtxSHA1.E;
            SBUtils.__Global.Move(this.FCtxRMD160.Buffer, 0, Result.FCtxRMD160.Buffer, 0, 64);
            Result.FCtxRMD160.BufSize = this.FCtxRMD160.BufSize;
            Result.FCtxRMD160.MessageSizeLo = this.FCtxRMD160.MessageSizeLo;
            Result.FCtxRMD160.MessageSizeHi = this.FCtxRMD160.MessageSizeHi;
            Result.FCtxRMD160.h1 = this.FCtxRMD160.h1;
            Result.FCtxRMD160.h2 = this.FCtxRMD160.h2;
            Result.FCtxRMD160.h3 = this.FCtxRMD160.h3;
            Result.FCtxRMD160.h4 = this.FCtxRMD160.h4;
            Result.FCtxRMD160.h5 = this.FCtxRMD160.h5;
            SBUtils.__Global.Move(this.FCtxSHA256.Buffer, 0, Result.FCtxSHA256.Buffer, 0, 64);
            Result.FCtxSHA256.Size = this.FCtxSHA256.Size;
            Result.FCtxSHA256.BufSize = this.FCtxSHA256.BufSize;
            Result.FCtxSHA256.A = this.FCtxSHA256.A;
            Result.FCtxSHA256.B = this.FCtxSHA256.B;
            Result.FCtxSHA256.C = this.FCtxSHA256.C;
            Result.FCtxSHA256.D = this.FCtxSHA256.D;
            Result.FCtxSHA256.E = this.FCtxSHA256.E;
            Result.FCtxSHA256.F = this.FCtxSHA256.F;
            Result.FCtxSHA256.G = this.FCtxSHA256.G;
            Result.FCtxSHA256.H = this.FCtxSHA256.H;
            SBUtils.__Global.Move(this.FCtxSHA512.Buffer, 0, Result.FCtxSHA512.Buffer, 0, 128);
            Result.FCtxSHA512.Size = this.FCtxSHA512.Size;
            Result.FCtxSHA512.BufSize = this.FCtxSHA512.BufSize;
            Result.FCtxSHA512.A = this.FCtxSHA512.A;
            Result.FCtxSHA512.B = this.FCtxSHA512.B;
            Result.FCtxSHA512.C = this.FCtxSHA512.C;
            Result.FCtxSHA512.D = this.FCtxSHA512.D;
            Result.FCtxSHA512.E = this.FCtxSHA512.E;
            Result.FCtxSHA512.F = this.FCtxSHA512.F;
            Result.FCtxSHA512.G = this.FCtxSHA512.G;
            Result.FCtxSHA512.H = this.FCtxSHA512.H;
            return Result;
        }

        /// <summary>
        /// Checks if the function supports the algorithm.
        /// </summary>
        /// <param name="Algorithm">Algorithm to check.</param>
        /// <returns>True if the hash funciton supports the specified algorithm.</returns>
        public static bool IsAlgorithmSupported(int Algorithm)
        {
            // True only for a positive digest size. An identifier whose size lookup is negative
            // throws from GetDigestSizeBits instead of returning false.
            bool Result;
            Result = GetDigestSizeBits(Algorithm) > 0;
            return Result;
        }

        /// <summary>
        /// Checks if the function supports the algorithm.
        /// </summary>
        /// <param name="OID">Algorithm to check.</param>
        /// <returns>True if the hash funciton supports the specified algorithm.</returns>
        public static bool IsAlgorithmSupported(byte[] OID)
        {
            bool Result;
            // Uses the hash-specific OID lookup, while the OID constructor maps the OID with
            // GetAlgorithmByOID.
            int Algorithm = SBUtils.__Global.GetHashAlgorithmByOID(OID);
            Result = IsAlgorithmSupported(Algorithm);
            return Result;
        }

        /// <summary>
        /// Retrieves the size of the digest for the specified algorithm in bits.
        /// </summary>
        /// <param name="Algorithm">The algorithm to check.</param>
        /// <returns>Digest size in bits.</returns>
        public static int GetDigestSizeBits(int Algorithm)
        {
            int Result;
            // The size comes from the shared library table; a negative result marks an unknown
            // identifier and becomes EElHashFunctionUnsupportedError, while zero is returned as it
            // is.
            Result = SBUtils.__Global.GetDigestSizeBits(Algorithm);
            if (Result < 0)
            {
                throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", Algorithm));
            }
            return Result;
        }

        /// <summary>
        /// Retrieves the size of the digest for the specified algorithm in bits.
        /// </summary>
        /// <param name="OID">The algorithm to check.</param>
        /// <returns>Digest size in bits.</returns>
        public static int GetDigestSizeBits(byte[] OID)
        {
            int Result;
            int Algorithm = SBUtils.__Global.GetHashAlgorithmByOID(OID);
            // An OID the lookup cannot map gives SB_ALGORITHM_UNKNOWN, and the error then reports
            // the OID in text form instead of the numeric identifier.
            if (Algorithm != SB_ALGORITHM_UNKNOWN)
            {
                Result = GetDigestSizeBits(Algorithm);
            }
            else
            {
                throw new EElHashFunctionUnsupportedError(string.Format("Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(OID)));
            }
            return Result;
        }
    }
}

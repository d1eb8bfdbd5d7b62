/*
 * Wraps a single-block cipher transform in ECB, CBC, CTR and CFB8 chaining, with optional PKCS5
 * padding, for buffers and streams; derived engines supply the transform through EncryptBlock and
 * DecryptBlock. Assigning KeyMaterial fixes key and block sizes from the key and IV. The one-shot
 * Encrypt and Decrypt overloads then run the required order themselves: InitializeEncryption or
 * InitializeDecryption, any number of Update calls, then one Finalize call. State carries across
 * those calls in shared fields: FVector holds the chaining value or counter, FTail holds buffered
 * partial input or the current CTR keystream block, FBytesLeft counts unused keystream, and
 * FPadBytes holds back the last decrypted block until padding is stripped. The nested MetaClass is
 * a per-type factory and descriptor; its base answers are zero lengths, no stream cipher and no
 * supported algorithm.
 */
using System;
using System.IO;

using SBCryptoProv;
using SBUtils;

namespace SBCryptoProvBuiltInSym
{
    /// <summary>
    /// The constructors that take an algorithm ID or OID always throw in this class, so a usable
    /// instance comes from the mode-only constructor. In most of the size-taking public methods, an
    /// output size of zero is read as a request for the required size, which is returned without
    /// any processing.
    /// </summary>
    public class TElBuiltInSymmetricCrypto
    {
        public class MetaClass
        {
            /// <summary>
            /// Built eagerly when the type initializes; GetMetaClass and the static helpers near
            /// the end of the outer class read this same instance.
            /// </summary>
            internal static readonly TElBuiltInSymmetricCrypto.MetaClass instance = new TElBuiltInSymmetricCrypto.MetaClass();
            protected internal MetaClass()
            {
            }

            public static TElBuiltInSymmetricCrypto.MetaClass Instance
            {
                get
                {
                    return instance;
                }
            }

            static MetaClass()
            {
            }

            public virtual System.Type ActualType
            {
                get
                {
                    return typeof(TElBuiltInSymmetricCrypto);
                }
            }

            /// <summary>
            /// Forwards to the mode-only constructor, the one path in this class that yields an
            /// instance; a default mode becomes CBC there unless the engine is a stream cipher.
            /// </summary>
            public virtual object @new(
                TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
            {
                return new TElBuiltInSymmetricCrypto(Mode);
            }

            /// <summary>
            /// Forwards to the OID constructor, which in this class always throws an error that
            /// shows the OID as text.
            /// </summary>
            public virtual object @new(
                byte[] AlgOID, TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
            {
                return new TElBuiltInSymmetricCrypto(AlgOID, Mode);
            }

            /// <summary>
            /// Forwards to the numeric-ID constructor, which in this class always throws an error
            /// that names the ID.
            /// </summary>
            public virtual object @new(
                int AlgID, TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
            {
                return new TElBuiltInSymmetricCrypto(AlgID, Mode);
            }

            /// <summary>
            /// Base answer for an OID: both lengths are zero, meaning no default is known.
            /// </summary>
            protected internal virtual void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
            {
                KeyLen = 0;
                BlockLen = 0;
            }

            /// <summary>
            /// Base answer for a numeric algorithm ID: both lengths are zero.
            /// </summary>
            protected internal virtual void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
            {
                KeyLen = 0;
                BlockLen = 0;
            }

            /// <summary>
            /// False here, so the constructor and all the processing methods take the block-cipher
            /// path, with chaining modes and padding.
            /// </summary>
            protected internal virtual bool GetIsStreamCipher()
            {
                return false;
            }

            /// <summary>
            /// No OID is reported as supported by the base descriptor.
            /// </summary>
            protected internal virtual bool IsAlgorithmSupported(byte[] AlgOID)
            {
                return false;
            }

            protected internal virtual bool IsAlgorithmSupported(int AlgID)
            {
                return false;
            }
        }

        /// <summary>
        /// Holds the key and IV set through KeyMaterial; the Initialize methods copy its IV into
        /// FVector, so the IV itself is never changed by processing.
        /// </summary>
        protected internal TElCustomCryptoKey FKeyMaterial;
        protected internal TSBBuiltInSymmetricCryptoMode FMode;
        protected internal int FKeySize;
        protected internal int FBlockSize;
        protected internal TSBBuiltInSymmetricCipherPadding FPadding;
        /// <summary>
        /// Working chain value: in CBC the previous ciphertext block, in CTR the counter that is
        /// incremented big-endian, and in CFB8 the feedback register. It is reset from the IV at
        /// each Initialize call.
        /// </summary>
        protected internal byte[] FVector;
        /// <summary>
        /// Number of unused keystream bytes in the current CTR or CFB8 block; a value equal to
        /// FBlockSize means none are pending.
        /// </summary>
        protected internal int FBytesLeft;
        /// <summary>
        /// In ECB and CBC, holds input bytes that have not yet made up a whole block, so it is
        /// always shorter than FBlockSize. In CTR, holds the most recent keystream block, so a
        /// partly used block can be finished on the next call.
        /// </summary>
        protected internal byte[] FTail;
        /// <summary>
        /// With padding on, holds the last decrypted block back from the output, because only
        /// FinalizeDecryption knows whether that block carries the padding to strip.
        /// </summary>
        protected internal byte[] FPadBytes;
        protected internal byte[] FOID;
        protected internal TSBProgressEvent FOnProgress;
        /// <summary>
        /// Returns true to continue. The handler gets OK set to false and sets it to true to ask
        /// for a stop, which makes this method return false. With no handler attached, the result
        /// is always true.
        /// </summary>
        protected bool DoProgress(long Total, long Current)
        {
            bool OK;
            OK = false;
            if (FOnProgress != null)
            {
                FOnProgress(this, Total, Current, ref OK);
            }
            return !OK;
        }

        /// <summary>
        /// Validates the key material against any sizes already known, then adopts the key and IV
        /// lengths as FKeySize and FBlockSize. An IV check is skipped for stream ciphers.
        /// </summary>
        protected virtual void SetKeyMaterial(TElCustomCryptoKey Material)
        {
            if (FKeySize > 0)
            {
                // An empty key passes the check. Example: with FKeySize 16, keys of 16 or 0 bytes
                // are accepted and a 24-byte key throws; with FKeySize 0 any length is accepted.
                if (!(((byte[])Material.Value).Length == FKeySize || ((byte[])Material.Value).Length == 0))
                {
                    throw new EElSymmetricCryptoError("Invalid key material");
                }
            }
            if (!IsStreamCipher)
            {
                if (FBlockSize > 0)
                {
                    if (!(((byte[])Material.IV).Length == FBlockSize || ((byte[])Material.IV).Length == 0))
                    {
                        throw new EElSymmetricCryptoError("Invalid key material");
                    }
                }
                // Only the default mode and ECB may run without an IV, because CBC, CTR and CFB8
                // all derive their chaining state from it.
                if (((byte[])Material.IV).Length == 0 && !(FMode == TSBBuiltInSymmetricCryptoMode.cmDefault || FMode == TSBBuiltInSymmetricCryptoMode.cmECB))
                {
                    throw new EElSymmetricCryptoError("Invalid key material");
                }
            }
            FKeyMaterial = Material;
            // The IV length becomes the block size, and the key length becomes the key size. This
            // is how a fresh engine with FBlockSize 0 learns its block size, so key material has
            // to be set before any processing.
            if (!IsStreamCipher && ((byte[])Material.IV).Length > 0)
            {
                FBlockSize = ((byte[])Material.IV).Length;
            }
            if (((byte[])Material.Value).Length > 0)
            {
                FKeySize = ((byte[])Material.Value).Length;
            }
        }

        /// <summary>
        /// Returns the final block for encryption from the Size bytes at BlockIndex. With cpNone
        /// those bytes come back unchanged; with cpPKCS5 the block is filled to FBlockSize with
        /// bytes equal to the count of bytes added.
        /// </summary>
        protected byte[] AddPadding(byte[] Block, int BlockIndex, int Size)
        {
            // Size must be shorter than a block. FinalizeEncryption passes FTail, which the update
            // logic always keeps shorter than a block.
            if (Size >= FBlockSize)
            {
                throw new EElSymmetricCryptoError("Internal error");
            }
            byte[] Result;
            int I;
            Result = new byte[]{};
            if (FPadding == TSBBuiltInSymmetricCipherPadding.cpNone)
            {
                SBUtils.__Global.SetLength(ref Result, Size);
                if (Size > 0)
                {
                    SBUtils.__Global.Move(Block, BlockIndex, Result, 0, Size);
                }
            }
            else
            {
                if (FPadding == TSBBuiltInSymmetricCipherPadding.cpPKCS5)
                {
                    SBUtils.__Global.SetLength(ref Result, FBlockSize);
                    SBUtils.__Global.Move(Block, BlockIndex, Result, 0, Size);
                    // Example: with an 8-byte block and Size 5, the last three bytes are each 3.
                    // With Size 0, a whole block of 8s is returned.
                    for (I = Size; I <= FBlockSize - 1; I++)
                    {
                        Result[I] = (byte)(FBlockSize - Size);
                    }
                }
                else
                {
                    throw new EElSymmetricCryptoError("Internal error");
                }
            }
            return Result;
        }

        /// <summary>
        /// Gives the output size that a one-shot call needs. With PKCS5 encryption this rounds up
        /// to the next block and always adds at least one byte. Example: for block 16, input 20
        /// gives 20+16-4 = 32, and input 32 gives 48.
        /// </summary>
        protected int EstimatedOutputSize(int InputSize, bool Encrypt)
        {
            int Result;
            if (IsStreamCipher)
            {
                Result = InputSize;
                return Result;
            }
            // CTR and CFB8 are used as keystream modes here, so output length always equals input
            // length.
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                Result = InputSize;
                return Result;
            }
            if (Encrypt)
            {
                if (FPadding == TSBBuiltInSymmetricCipherPadding.cpPKCS5)
                {
                    Result = InputSize + FBlockSize - InputSize % FBlockSize;
                }
                else if (FPadding == TSBBuiltInSymmetricCipherPadding.cpNone)
                {
                    Result = InputSize;
                }
                else
                {
                    throw new EElSymmetricCryptoError("Internal exception");
                }
            }
            else
            {
                // For decryption the input size is the upper bound, because removing padding only
                // shrinks the result.
                if (FPadding == TSBBuiltInSymmetricCipherPadding.cpPKCS5)
                {
                    Result = InputSize;
                }
                else if (FPadding == TSBBuiltInSymmetricCipherPadding.cpNone)
                {
                    Result = InputSize;
                }
                else
                {
                    throw new EElSymmetricCryptoError("Internal exception");
                }
            }

            return Result;
        }

        /// <summary>
        /// Processes Size bytes according to FMode, advancing separate input and output cursors.
        /// For ECB and CBC it handles only whole blocks and leaves buffering to EncryptUpdate. For
        /// CTR and CFB8 it accepts any length and carries partial keystream in FTail, FVector and
        /// FBytesLeft between calls.
        /// </summary>
        protected virtual void InternalEncrypt(byte[] Buffer, int InIndex, ref byte[] OutBuffer, int OutIndex, int Size)
        {
            uint CurIn;
            uint CurOut;
            uint BlockCount;
            int I;
            int J;
            uint K;
            byte[] Temp = null;
            CurOut = (uint)(OutIndex);
            CurIn = (uint)(InIndex);
            // Whole blocks only; any remainder shorter than a block is ignored by the ECB and CBC
            // branches.
            BlockCount = (uint)(Size / FBlockSize);
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmECB)
            {
                for (I = 0; I < BlockCount; I++)
                {
                    EncryptBlock(Buffer, (int)CurIn, ref OutBuffer, (int)CurOut);
                    CurIn = (uint)(CurIn + FBlockSize);
                    CurOut = (uint)(CurOut + FBlockSize);
                }
                return;
            }
            else
            {
                if (FMode == TSBBuiltInSymmetricCryptoMode.cmCBC)
                {
                    // CBC needs a chain value exactly one block long, which means
                    // InitializeEncryption must have copied a block-sized IV.
                    if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                    {
                        throw new EElSymmetricCryptoError("Invalid key material");
                    }
                    for (I = 0; I < BlockCount; I++)
                    {
                        for (K = 0; K < FBlockSize; K++)
                        {
                            // The plaintext is XORed into FVector in place, so FVector becomes the
                            // cipher input directly and no extra buffer is needed.
                            FVector[K] = (byte)(FVector[K] ^ Buffer[CurIn + K]);
                        }
                        EncryptBlock(FVector, 0, ref OutBuffer, (int)CurOut);
                        // The ciphertext just written becomes the next chain value. Each output
                        // block therefore depends on all the blocks before it.
                        SBUtils.__Global.Move(OutBuffer, (int)CurOut, FVector, 0, FBlockSize);
                        CurIn = (uint)(CurIn + FBlockSize);
                        CurOut = (uint)(CurOut + FBlockSize);
                    }
                    return;
                }
                else
                {
                    if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR)
                    {
                        if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                        {
                            throw new EElSymmetricCryptoError("Invalid key material");
                        }
                        // Leftover keystream from an earlier call is used up first, so data split
                        // across calls gets the same keystream bytes as one long call.
                        if (FBytesLeft < FBlockSize)
                        {
                            BlockCount = (uint)SBUtils.__Global.Min(FBytesLeft, Size);
                            for (J = 0; J < BlockCount; J++)
                            {
                                // The unused bytes sit at the end of FTail. Example: for block 16
                                // with FBytesLeft 6, encryption starts at FTail[10].
                                OutBuffer[CurOut + J] = (byte)(Buffer[CurIn + J] ^ FTail[FBlockSize - FBytesLeft + J]);
                            }
                            FBytesLeft = FBytesLeft - (int)BlockCount;
                            CurOut = CurOut + BlockCount;
                            CurIn = CurIn + BlockCount;
                            Size = Size - (int)BlockCount;
                            if (FBytesLeft == 0)
                            {
                                // Increments the counter as a big-endian number, carrying through
                                // 0xFF bytes: for example a counter ending in 00 FF FF becomes 01
                                // 00 00. The loop exits at the first byte that does not wrap.
                                for (I = FBlockSize - 1; I >= 0; I--)
                                {
                                    if (FVector[I] == 0xFF)
                                    {
                                        FVector[I] = 0;
                                    }
                                    else
                                    {
                                        FVector[I]++;
                                        break;
                                    }
                                }
                                FBytesLeft = FBlockSize;
                            }
                        }
                        // try to encrypt as many blocks as possible
                        BlockCount = (uint)(Size / FBlockSize);
                        // Each full block encrypts the counter into Temp, XORs that keystream with
                        // the input, and then steps the counter on.
                        SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                        for (I = 0; I < BlockCount; I++)
                        {
                            EncryptBlock(FVector, 0, ref Temp, 0);
                            for (K = 0; K < FBlockSize; K++)
                            {
                                OutBuffer[CurOut + K] = (byte)(Temp[K] ^ Buffer[CurIn + K]);
                            }
                            CurOut = (uint)(CurOut + FBlockSize);
                            CurIn = (uint)(CurIn + FBlockSize);
                            for (J = FBlockSize - 1; J >= 0; J--)
                            {
                                if (FVector[J] == 0xFF)
                                {
                                    FVector[J] = 0;
                                }
                                else
                                {
                                    FVector[J]++;
                                    break;
                                }
                            }
                        }
                        Size = Size - (int)BlockCount * FBlockSize;
                        // Any bytes left here mean the leftover stage either did not run or reset
                        // FBytesLeft to FBlockSize, so the fresh keystream block stored in FTail
                        // is used from index 0. Example: 5 bytes use FTail[0..4] and leave
                        // FBytesLeft at 11 for the next call.
                        if (Size > 0)
                        {
                            SBUtils.__Global.SetLength(ref FTail, FBlockSize);
                            EncryptBlock(FVector, 0, ref FTail, 0);
                            BlockCount = (uint)Size;
                            for (I = 0; I < BlockCount; I++)
                            {
                                OutBuffer[CurOut + I] = (byte)(Buffer[CurIn + I] ^ FTail[(int)(FBlockSize - FBytesLeft + I)]);
                            }
                            FBytesLeft = FBytesLeft - (int)BlockCount;
                            // The counter advances only once a keystream block is fully used, so a
                            // partly used block stays valid in FTail.
                            if (FBytesLeft == 0)
                            {
                                for (J = FBlockSize - 1; J >= 0; J--)
                                {
                                    if (FVector[J] == 0xFF)
                                    {
                                        FVector[J] = 0;
                                    }
                                    else
                                    {
                                        FVector[J]++;
                                        break;
                                    }
                                }
                                FBytesLeft = FBlockSize;
                            }
                        }
                        return;
                    }
                    else
                    {
                        // Here FVector works as a feedback register: its leading bytes serve as
                        // keystream, and the ciphertext produced is shifted in at the end.
                        if (FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
                        {
                            if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                            {
                                throw new EElSymmetricCryptoError("Invalid key material");
                            }
                            // Uses the pending keystream bytes at the front of FVector, then
                            // shifts the register left by that count and appends the ciphertext
                            // just written. The next keystream byte is then again at FVector[0].
                            if (FBytesLeft < FBlockSize)
                            {
                                BlockCount = (uint)SBUtils.__Global.Min(FBytesLeft, Size);
                                for (I = 0; I <= (int)BlockCount - 1; I++)
                                {
                                    OutBuffer[CurOut + I] = (byte)(Buffer[CurIn + I] ^ FVector[I]);
                                }
                                for (I = 0; I <= FBlockSize - (int)BlockCount - 1; I++)
                                {
                                    FVector[I] = FVector[I + (int)BlockCount];
                                }
                                for (I = FBlockSize - (int)BlockCount; I <= FBlockSize - 1; I++)
                                {
                                    // The index maps each register slot to output. Example: for
                                    // block 16 with BlockCount 3, slots 13..15 receive
                                    // OutBuffer[CurOut..CurOut+2], the three bytes just written.
                                    FVector[I] = OutBuffer[(int)(CurOut + I - FBlockSize + BlockCount)];
                                }
                                FBytesLeft = FBytesLeft - (int)BlockCount;
                                CurOut = CurOut + BlockCount;
                                CurIn = CurIn + BlockCount;
                                Size = Size - (int)BlockCount;
                                if (FBytesLeft == 0)
                                {
                                    FBytesLeft = FBlockSize;
                                }
                            }
                            // try to encrypt as many blocks as possible
                            BlockCount = (uint)(Size / FBlockSize);
                            SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                            // For each full block the register is encrypted into Temp and XORed
                            // with the input. The whole ciphertext block is then copied back as
                            // the new register.
                            for (I = 0; I < BlockCount; I++)
                            {
                                EncryptBlock(FVector, 0, ref Temp, 0);
                                for (J = 0; J <= FBlockSize - 1; J++)
                                {
                                    OutBuffer[CurOut + J] = (byte)(Temp[J] ^ Buffer[CurIn + J]);
                                }
                                SBUtils.__Global.Move(OutBuffer, (int)CurOut, FVector, 0, FBlockSize);
                                CurOut = (uint)(CurOut + FBlockSize);
                                CurIn = (uint)(CurIn + FBlockSize);
                            }
                            Size = Size - (int)BlockCount * FBlockSize;
                            // For a trailing partial block, the register is replaced by its
                            // encryption so that keystream sits at its front. After use, the
                            // register is shifted and refilled with ciphertext as in the leftover
                            // stage, and FBytesLeft records how much keystream is still unused.
                            if (Size > 0)
                            {
                                EncryptBlock(FVector, 0, ref Temp, 0);
                                SBUtils.__Global.Move(Temp, 0, FVector, 0, FBlockSize);
                                BlockCount = (uint)Size;
                                for (I = 0; I <= (int)BlockCount - 1; I++)
                                {
                                    OutBuffer[CurOut + I] = (byte)(Buffer[CurIn + I] ^ FVector[I]);
                                }
                                for (I = 0; I <= FBlockSize - (int)BlockCount - 1; I++)
                                {
                                    FVector[I] = FVector[I + (int)BlockCount];
                                }
                                for (I = FBlockSize - (int)BlockCount; I <= FBlockSize - 1; I++)
                                {
                                    FVector[I] = OutBuffer[(int)(CurOut + I - FBlockSize + BlockCount)];
                                }
                                FBytesLeft = FBytesLeft - (int)BlockCount;
                                if (FBytesLeft == 0)
                                {
                                    FBytesLeft = FBlockSize;
                                }
                            }
                            return;
                        }
                        else
                        {
                            // Any other mode, such as the default mode on a block engine that was
                            // never changed, is rejected here.
                            throw new EElSymmetricCryptoError("Unsupported operation");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Hook for one whole block of FBlockSize bytes, from Buffer at Index into OutBuffer at
        /// OutIndex. It does nothing here, and every chaining mode in this class relies on it for
        /// the cipher transform.
        /// </summary>
        protected virtual void EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex)
        {
        }

        /// <summary>
        /// Variable-length hook used only on the stream-cipher path of EncryptUpdate, with Size
        /// bytes handled in one call.
        /// </summary>
        protected virtual void EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
        {
        }

        /// <summary>
        /// The decryption counterpart of InternalEncrypt, with the same cursor handling and mode
        /// dispatch. CTR and CFB8 run the forward transform here too, because both only produce
        /// keystream.
        /// </summary>
        protected virtual void InternalDecrypt(byte[] Buffer, int InIndex, ref byte[] OutBuffer, int OutIndex, int Size)
        {
            uint CurIn;
            uint CurOut;
            int BlockCount;
            int I;
            int J;
            uint K;
            byte[] Temp = null;
            CurOut = (uint)(OutIndex);
            CurIn = (uint)(InIndex);
            BlockCount = (int)(Size / FBlockSize);
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmECB)
            {
                for (I = 0; I < BlockCount; I++)
                {
                    DecryptBlock(Buffer, (int)CurIn, ref OutBuffer, (int)CurOut);
                    CurIn = (uint)(CurIn + FBlockSize);
                    CurOut = (uint)(CurOut + FBlockSize);
                }
                return;
            }
            else
            {
                if (FMode == TSBBuiltInSymmetricCryptoMode.cmCBC)
                {
                    if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                    {
                        throw new EElSymmetricCryptoError("Invalid key material");
                    }
                    // CBC decryption needs a scratch block: the chain value has to be XORed in
                    // after the block transform, not before.
                    SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                    for (I = 0; I < BlockCount; I++)
                    {
                        DecryptBlock(Buffer, (int)CurIn, ref Temp, 0);
                        for (K = 0; K < FBlockSize; K++)
                        {
                            OutBuffer[CurOut + K] = (byte)(FVector[K] ^ Temp[K]);
                        }
                        // The input ciphertext becomes the next chain value. This copy comes after
                        // the XOR, which still needs the previous value.
                        SBUtils.__Global.Move(Buffer, (int)CurIn, FVector, 0, FBlockSize);
                        CurOut = (uint)(CurOut + FBlockSize);
                        CurIn = (uint)(CurIn + FBlockSize);
                    }
                    return;
                }
                else
                {
                    if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR)
                    {
                        if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                        {
                            throw new EElSymmetricCryptoError("Invalid key material");
                        }
                        // The same leftover-keystream logic as encryption, so splitting ciphertext
                        // at any byte gives the same plaintext as one call.
                        if (FBytesLeft < FBlockSize)
                        {
                            BlockCount = (int)SBUtils.__Global.Min(FBytesLeft, Size);
                            for (J = 0; J <= BlockCount - 1; J++)
                            {
                                OutBuffer[CurOut + J] = (byte)(Buffer[CurIn + J] ^ FTail[FBlockSize - FBytesLeft + J]);
                            }
                            FBytesLeft = FBytesLeft - BlockCount;
                            CurOut = (uint)(CurOut + BlockCount);
                            CurIn = (uint)(CurIn + BlockCount);
                            Size = Size - BlockCount;
                            if (FBytesLeft == 0)
                            {
                                for (I = FBlockSize - 1; I >= 0; I--)
                                {
                                    if (FVector[I] == 0xFF)
                                    {
                                        FVector[I] = 0;
                                    }
                                    else
                                    {
                                        FVector[I]++;
                                        break;
                                    }
                                }
                                FBytesLeft = FBlockSize;
                            }
                        }
                        SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                        // try to encrypt as many blocks as possible
                        BlockCount = (int)(Size / FBlockSize);
                        for (I = 0; I < BlockCount; I++)
                        {
                            // EncryptBlock, not DecryptBlock: CTR XORs with the encrypted counter
                            // in both directions.
                            EncryptBlock(FVector, 0, ref Temp, 0);
                            for (K = 0; K < FBlockSize; K++)
                            {
                                OutBuffer[CurOut + K] = (byte)(Temp[K] ^ Buffer[CurIn + K]);
                            }
                            CurOut = (uint)(CurOut + FBlockSize);
                            CurIn = (uint)(CurIn + FBlockSize);
                            for (J = FBlockSize - 1; J >= 0; J--)
                            {
                                if (FVector[J] == 0xFF)
                                {
                                    FVector[J] = 0;
                                }
                                else
                                {
                                    FVector[J]++;
                                    break;
                                }
                            }
                        }
                        Size = Size - BlockCount * FBlockSize;
                        if (Size > 0)
                        {
                            SBUtils.__Global.SetLength(ref FTail, FBlockSize);
                            EncryptBlock(FVector, 0, ref FTail, 0);
                            BlockCount = Size;
                            for (J = 0; J < BlockCount; J++)
                            {
                                OutBuffer[CurOut + J] = (byte)(Buffer[CurIn + J] ^ FTail[(int)(FBlockSize - FBytesLeft + J)]);
                            }
                            FBytesLeft = FBytesLeft - BlockCount;
                            if (FBytesLeft == 0)
                            {
                                for (J = FBlockSize - 1; J >= 0; J--)
                                {
                                    if (FVector[J] == 0xFF)
                                    {
                                        FVector[J] = 0;
                                    }
                                    else
                                    {
                                        FVector[J]++;
                                        break;
                                    }
                                }
                                FBytesLeft = FBlockSize;
                            }
                        }
                        return;
                    }
                    else
                    {
                        if (FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
                        {
                            if ((FVector != null ? ((byte[])FVector).Length : 0) != FBlockSize)
                            {
                                throw new EElSymmetricCryptoError("Invalid key material");
                            }
                            // CFB8 decryption shifts in the input ciphertext bytes rather than the
                            // output, which matches what encryption shifted in.
                            if (FBytesLeft < FBlockSize)
                            {
                                BlockCount = (int)SBUtils.__Global.Min(FBytesLeft, Size);
                                for (I = 0; I <= BlockCount - 1; I++)
                                {
                                    OutBuffer[CurOut + I] = (byte)(Buffer[CurIn + I] ^ FVector[I]);
                                }
                                for (I = 0; I <= FBlockSize - BlockCount - 1; I++)
                                {
                                    FVector[I] = FVector[I + BlockCount];
                                }
                                for (I = FBlockSize - BlockCount; I <= FBlockSize - 1; I++)
                                {
                                    // Reads from Buffer (the ciphertext) at the same offsets that
                                    // the encryption side read from OutBuffer.
                                    FVector[I] = Buffer[(int)(CurIn + I - FBlockSize + BlockCount)];
                                }
                                FBytesLeft = FBytesLeft - BlockCount;
                                CurOut = (uint)(CurOut + BlockCount);
                                CurIn = (uint)(CurIn + BlockCount);
                                Size = Size - BlockCount;
                                if (FBytesLeft == 0)
                                {
                                    FBytesLeft = FBlockSize;
                                }
                            }
                            BlockCount = (int)(Size / FBlockSize);
                            SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                            for (I = 0; I < BlockCount; I++)
                            {
                                // Keystream again comes from the forward transform of the
                                // register.
                                EncryptBlock(FVector, 0, ref Temp, 0);
                                for (K = 0; K < FBlockSize; K++)
                                {
                                    OutBuffer[CurOut + K] = (byte)(Temp[K] ^ Buffer[CurIn + K]);
                                }
                                // The register takes the ciphertext block from the input before
                                // the cursors move.
                                SBUtils.__Global.Move(Buffer, (int)CurIn, FVector, 0, FBlockSize);
                                CurOut = (uint)(CurOut + FBlockSize);
                                CurIn = (uint)(CurIn + FBlockSize);
                            }
                            Size = Size - BlockCount * FBlockSize;
                            if (Size > 0)
                            {
                                // Trailing partial ciphertext: the register is turned into
                                // keystream, used for Size bytes, then shifted and refilled with
                                // the consumed ciphertext.
                                EncryptBlock(FVector, 0, ref Temp, 0);
                                SBUtils.__Global.Move(Temp, 0, FVector, 0, FBlockSize);
                                BlockCount = Size;
                                for (I = 0; I <= BlockCount - 1; I++)
                                {
                                    OutBuffer[CurOut + I] = (byte)(Buffer[CurIn + I] ^ FVector[I]);
                                }
                                for (I = 0; I <= FBlockSize - BlockCount - 1; I++)
                                {
                                    FVector[I] = FVector[I + BlockCount];
                                }
                                for (I = FBlockSize - BlockCount; I <= FBlockSize - 1; I++)
                                {
                                    FVector[I] = Buffer[(int)(CurIn + I - FBlockSize + BlockCount)];
                                }
                                FBytesLeft = FBytesLeft - BlockCount;
                                if (FBytesLeft == 0)
                                {
                                    FBytesLeft = FBlockSize;
                                }
                            }
                            return;
                        }
                        else
                        {
                            throw new EElSymmetricCryptoError("Unsupported operation");
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Inverse single-block hook used by ECB and CBC decryption. It does nothing here.
        /// </summary>
        protected virtual void DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex)
        {
        }

        /// <summary>
        /// Variable-length inverse hook, used only on the stream-cipher path of DecryptUpdate.
        /// </summary>
        protected virtual void DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
        {
        }

        /// <summary>
        /// Goes through the virtual GetMetaClass, so a derived engine that returns its own
        /// descriptor gets that descriptor's answer, not the base one.
        /// </summary>
        protected virtual bool GetNetIsStreamCipher()
        {
            return GetMetaClass().GetIsStreamCipher();
        }

        /// <summary>
        /// Always throws in this class, with the algorithm ID in the message.
        /// </summary>
        public TElBuiltInSymmetricCrypto(int AlgID, TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
        {
            throw new EElSymmetricCryptoError(string.Format(@"Unsupported algorithm ({0})", AlgID));
        }

        /// <summary>
        /// Always throws in this class, with the OID formatted as text in the message.
        /// </summary>
        public TElBuiltInSymmetricCrypto(byte[] AlgOID, TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
        {
            throw new EElSymmetricCryptoError(string.Format(@"Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(AlgOID)));
        }

        /// <summary>
        /// IsStreamCipher is a virtual lookup, and C# dispatches it to the most derived override
        /// even while this constructor runs. A derived stream cipher is therefore set up with a
        /// block size of 1 here.
        /// </summary>
        public TElBuiltInSymmetricCrypto(TSBBuiltInSymmetricCryptoMode Mode = (TSBBuiltInSymmetricCryptoMode)(TSBBuiltInSymmetricCryptoMode.cmDefault))
        {
            if (!IsStreamCipher)
            {
                if (Mode == TSBBuiltInSymmetricCryptoMode.cmDefault)
                {
                    Mode = TSBBuiltInSymmetricCryptoMode.cmCBC;
                }
                FMode = Mode;
                // Block engines start with block size 0 until KeyMaterial sets it from the IV
                // length. Processing before that would divide by zero.
                FBlockSize = 0;
            }
            else
            {
                FMode = TSBBuiltInSymmetricCryptoMode.cmDefault;
                // Stream ciphers get a block size of 1, so the size arithmetic in the shared
                // methods still holds.
                FBlockSize = 1;
            }
            FKeyMaterial = null;
            FOID = SBUtils.__Global.EmptyBuffer;
            FKeySize = 0;
        }

        /// <summary>
        /// Resets the chaining state to the IV. Call it before every new message, because the
        /// Update methods keep changing FVector, FTail and FBytesLeft.
        /// </summary>
        public virtual void InitializeEncryption()
        {
            SBUtils.__Global.SetLength(ref FVector, ((byte[])FKeyMaterial.IV).Length);
            if (FVector.Length > 0)
            {
                SBUtils.__Global.Move(FKeyMaterial.IV, 0, FVector, 0, FVector.Length);
            }
            SBUtils.__Global.SetLength(ref FTail, 0);
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                // A full FBytesLeft means no keystream is pending, so the first CTR or CFB8 call
                // starts a fresh block.
                FBytesLeft = FBlockSize;
            }
        }

        /// <summary>
        /// Besides the IV reset, clears FPadBytes, so no block held back from an earlier message
        /// leaks into this one.
        /// </summary>
        public virtual void InitializeDecryption()
        {
            SBUtils.__Global.SetLength(ref FVector, ((byte[])FKeyMaterial.IV).Length);
            if (FVector.Length > 0)
            {
                SBUtils.__Global.Move(FKeyMaterial.IV, 0, FVector, 0, FVector.Length);
            }
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                FBytesLeft = FBlockSize;
            }
            SBUtils.__Global.SetLength(ref FTail, 0);
            SBUtils.__Global.SetLength(ref FPadBytes, 0);
        }

        /// <summary>
        /// One-shot buffer encryption. With OutSize 0 it returns the needed size only. Otherwise
        /// OutSize is the capacity on entry and the bytes written on return.
        /// </summary>
        public void Encrypt(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            // Without padding, ECB and CBC can only encrypt whole blocks, so a ragged input is
            // rejected before any work is done.
            if (!IsStreamCipher && InSize % FBlockSize != 0 && FPadding == TSBBuiltInSymmetricCipherPadding.cpNone && (FMode == TSBBuiltInSymmetricCryptoMode.cmECB || FMode == TSBBuiltInSymmetricCryptoMode.cmCBC))
            {
                throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
            }
            int MinOutSize = EstimatedOutputSize(InSize, true);
            if (OutSize == 0)
            {
                OutSize = MinOutSize;
                return;
            }
            else
            {
                if (OutSize < MinOutSize)
                {
                    throw new EElSymmetricCryptoError("Buffer too small");
                }
            }
            // Initialization comes after the size query returns early, so asking for the size
            // leaves the engine state untouched.
            InitializeEncryption();
            int OutLen;
            int In_ = InIndex;
            int Out = OutIndex;
            int Total = InSize;
            while (InSize > 0)
            {
                // Work is done in chunks of at most 65536 bytes so the progress handler gets a
                // chance to cancel between them.
                int InLen = (int)SBUtils.__Global.Min(65536L, InSize);
                // Each update is given the capacity still left, and OutSize shrinks by what was
                // written, so the final call gets the remaining room.
                OutLen = OutSize;
                EncryptUpdate(InBuffer, In_, InLen, ref OutBuffer, Out, ref OutLen);
                In_ += InLen;
                Out += OutLen;
                InSize -= InLen;
                OutSize -= OutLen;
                // Progress is reported as bytes consumed out of the total; a cancel from the
                // handler aborts with an exception, leaving the output partly written.
                if (!DoProgress(Total, Total - InSize))
                {
                    throw new EElSymmetricCryptoError("Interrupted by user");
                }
            }
            FinalizeEncryption(ref OutBuffer, Out, ref OutSize);
            Out = Out + OutSize;
            // Out has moved past everything written, including the finalized bytes, so the
            // difference from OutIndex is the total output length.
            OutSize = Out - OutIndex;
        }

        /// <summary>
        /// Encrypts everything from the input stream's current position to its end, in chunks of
        /// 16384 bytes. No progress is reported on this path.
        /// </summary>
        public void Encrypt(Stream InStream, Stream OutStream)
        {
            // The remaining length is cast to int, so the count of bytes read assumes the rest of
            // the stream fits that range.
            int InSize = (int)(InStream.Length - InStream.Position);
            if (!IsStreamCipher)
            {
                if (InSize % FBlockSize != 0 && FPadding == TSBBuiltInSymmetricCipherPadding.cpNone && (FMode == TSBBuiltInSymmetricCryptoMode.cmECB || FMode == TSBBuiltInSymmetricCryptoMode.cmCBC))
                {
                    throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
                }
            }
            byte[] InBuffer = null;
            SBUtils.__Global.SetLength(ref InBuffer, 16384);
            byte[] OutBuffer = null;
            SBUtils.__Global.SetLength(ref OutBuffer, 16384);
            int InLen;
            int OutLen;
            InitializeEncryption();
            while (InSize > 0)
            {
                // Read may return fewer bytes than asked for; InSize falls only by what actually
                // arrived, so the loop keeps reading until everything is consumed.
                InLen = InStream.Read(InBuffer, 0, (int)SBUtils.__Global.Min(16384L, InSize));
                InSize -= InLen;
                OutLen = 16384;
                EncryptUpdate(InBuffer, 0, InLen, ref OutBuffer, 0, ref OutLen);
                OutStream.Write(OutBuffer, 0, OutLen);
            }
            OutLen = 16384;
            // Writes padding or leftover bytes to the output; with PKCS5 this adds one more block
            // even when the input was block-aligned.
            FinalizeEncryption(ref OutBuffer, 0, ref OutLen);
            if (OutLen > 0)
            {
                OutStream.Write(OutBuffer, 0, OutLen);
            }
        }

        /// <summary>
        /// Incremental encryption. Stream, CTR and CFB8 output exactly as many bytes as they take
        /// in. ECB and CBC output only whole blocks and keep the remainder in FTail for the next
        /// call or for finalization.
        /// </summary>
        public void EncryptUpdate(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            int MinOutSize;
            if (IsStreamCipher || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8 || FMode == TSBBuiltInSymmetricCryptoMode.cmCTR)
            {
                MinOutSize = InSize;
            }
            else
            {
                int Temp;
                // Example: block 16, 5 bytes buffered and InSize 40 gives Temp 45 and MinOutSize
                // 32.
                Temp = InSize + (FTail != null ? ((byte[])FTail).Length : 0);
                MinOutSize = Temp - Temp % FBlockSize;
            }
            // A null buffer or a zero size is treated as a size query, and no state changes.
            if (OutBuffer == null || OutSize == 0)
            {
                OutSize = MinOutSize;
                return;
            }
            else
            {
                if (OutSize < MinOutSize)
                {
                    throw new EElSymmetricCryptoError("Buffer too small");
                }
            }
            if (IsStreamCipher)
            {
                EncryptBlock(InBuffer, InIndex, ref OutBuffer, OutIndex, InSize);
                OutSize = InSize;
                return;
            }
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8 || FMode == TSBBuiltInSymmetricCryptoMode.cmCTR)
            {
                InternalEncrypt(InBuffer, InIndex, ref OutBuffer, OutIndex, InSize);
                OutSize = InSize;
                return;
            }
            uint BlockCount;
            uint CurIn = (uint)InIndex;
            uint CurOut = (uint)OutIndex;
            int Count = (FTail != null ? ((byte[])FTail).Length : 0);
            // Too little for a block even with the buffered bytes, so everything is appended to
            // FTail and nothing is written.
            if (InSize + Count < FBlockSize)
            {
                SBUtils.__Global.SetLength(ref FTail, Count + InSize);
                SBUtils.__Global.Move(InBuffer, (int)CurIn, FTail, Count, InSize);
                BlockCount = 0;
            }
            else if (Count > 0)
            {
                // Completes the buffered partial block with the first FBlockSize-Count input bytes
                // and encrypts it. The remaining input is then split into whole blocks plus a new
                // tail.
                SBUtils.__Global.SetLength(ref FTail, FBlockSize);
                int Temp = FBlockSize - Count;
                SBUtils.__Global.Move(InBuffer, (int)CurIn, FTail, Count, Temp);
                InternalEncrypt(FTail, 0, ref OutBuffer, (int)CurOut, FBlockSize);
                CurIn = (uint)(CurIn + Temp);
                CurOut = (uint)(CurOut + FBlockSize);
                // Continuing the example: 11 bytes complete the tail, (40-11)/16 = 1 more block is
                // encrypted, and the 13 bytes after it become the new FTail; 16+16 = 32 are
                // written.
                BlockCount = (uint)((InSize - Temp) / FBlockSize);
                SBUtils.__Global.SetLength(ref FTail, (InSize - Temp) % FBlockSize);
                if ((FTail != null ? ((byte[])FTail).Length : 0) > 0)
                {
                    SBUtils.__Global.Move(InBuffer, (int)(CurIn + BlockCount * FBlockSize), FTail, 0, ((byte[])FTail).Length);
                }
            }
            else
            {
                // No bytes buffered: the whole blocks come straight from the input. Example: block
                // 16 with InSize 40 encrypts 2 blocks and keeps the last 8 bytes in FTail.
                BlockCount = (uint)(MinOutSize / FBlockSize);
                SBUtils.__Global.SetLength(ref FTail, InSize % FBlockSize);
                if ((FTail != null ? ((byte[])FTail).Length : 0) > 0)
                {
                    SBUtils.__Global.Move(InBuffer, (int)(CurIn + BlockCount * FBlockSize), FTail, 0, ((byte[])FTail).Length);
                }
            }
            if (BlockCount > 0)
            {
                // The tail is copied out before this call. This keeps the buffered bytes safe even
                // if the output region overlaps the input.
                InternalEncrypt(InBuffer, (int)CurIn, ref OutBuffer, (int)CurOut, (int)(BlockCount * FBlockSize));
            }
            OutSize = MinOutSize;
        }

        /// <summary>
        /// Flushes what EncryptUpdate held back. Stream ciphers, CTR and CFB8 have nothing left.
        /// PKCS5 emits exactly one padded block, and cpNone accepts only an empty tail.
        /// </summary>
        public virtual void FinalizeEncryption(ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            byte[] TempBlock;
            TempBlock = SBUtils.__Global.EmptyArray;
            if (IsStreamCipher)
            {
                OutSize = 0;
                return;
            }
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8 || FMode == TSBBuiltInSymmetricCryptoMode.cmCTR)
            {
                SBUtils.__Global.SetLength(ref FTail, 0);
                OutSize = 0;
                return;
            }
            if (FPadding == TSBBuiltInSymmetricCipherPadding.cpPKCS5)
            {
                // Size query: PKCS5 finalization always yields exactly one block.
                if (OutBuffer == null || OutSize == 0)
                {
                    OutSize = BlockSize;
                    return;
                }
                // The tail is padded into a full block and FTail is cleared before the block is
                // passed through EncryptUpdate, so it is encrypted alone with the current chain
                // value. Example: block 16 with 10 bytes buffered gives 10 data bytes followed by
                // six 0x06 bytes.
                TempBlock = AddPadding(FTail, 0, (FTail != null ? ((byte[])FTail).Length : 0));
                SBUtils.__Global.SetLength(ref FTail, 0);
                EncryptUpdate(TempBlock, 0, (TempBlock != null) ? ((byte[])TempBlock).Length : 0, ref OutBuffer, OutIndex, ref OutSize);
            }
            else
            {
                // Without padding, any leftover partial block cannot be encrypted, so it is
                // reported as a padding error rather than dropped.
                if ((FTail != null ? ((byte[])FTail).Length : 0) == 0)
                {
                    OutSize = 0;
                    return;
                }
                else
                {
                    throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
                }
            }
        }

        /// <summary>
        /// One-shot buffer decryption. OutSize is the capacity on entry, or 0 to ask for the upper
        /// bound; on return it is the real length after padding is removed.
        /// </summary>
        public void Decrypt(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            // ECB and CBC ciphertext must be a whole number of blocks, whether or not padding is
            // used.
            if (!IsStreamCipher && InSize % FBlockSize != 0 && (FMode == TSBBuiltInSymmetricCryptoMode.cmECB || FMode == TSBBuiltInSymmetricCryptoMode.cmCBC))
            {
                throw new EElSymmetricCryptoError("Invalid input block size");
            }
            int MinOutSize = EstimatedOutputSize(InSize, false);
            if (OutSize == 0)
            {
                OutSize = MinOutSize;
                return;
            }
            else
            {
                if (OutSize < MinOutSize)
                {
                    throw new EElSymmetricCryptoError("Buffer too small");
                }
            }
            InitializeDecryption();
            // Out carries the capacity into DecryptUpdate and comes back as the bytes written.
            // OutSize becomes the space left for finalization, and adding Out back gives the
            // total.
            int Out = OutSize;
            DecryptUpdate(InBuffer, InIndex, InSize, ref OutBuffer, OutIndex, ref Out);
            OutSize -= Out;
            FinalizeDecryption(ref OutBuffer, OutIndex + Out, ref OutSize);
            OutSize += Out;
        }

        /// <summary>
        /// Decrypts from the current position, either up to InCount bytes or to the end when
        /// InCount is 0, in chunks of 16384 bytes, reporting progress before, during and after.
        /// </summary>
        public void Decrypt(Stream InStream, Stream OutStream, int InCount = (int)(0L))
        {
            int InSize;
            byte[] OutBuffer = null;
            int TempTotalLen;
            byte[] InBuffer = null;
            int InLen;
            int OutLen;
            if (InCount == 0)
            {
                InSize = (int)(InStream.Length - InStream.Position);
            }
            else
            {
                InSize = (int)SBUtils.__Global.Min(InCount, InStream.Length - InStream.Position);
            }
            // The same whole-block rule as the buffer overload, applied to the number of bytes
            // that will actually be read.
            if (!IsStreamCipher && InSize % FBlockSize != 0 && (FMode == TSBBuiltInSymmetricCryptoMode.cmECB || FMode == TSBBuiltInSymmetricCryptoMode.cmCBC))
            {
                throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
            }
            SBUtils.__Global.SetLength(ref InBuffer, 16384);
            SBUtils.__Global.SetLength(ref OutBuffer, 16384);
            TempTotalLen = 0;
            InitializeDecryption();
            // The total passed is remaining plus consumed, which stays constant through the loop;
            // this first call reports zero progress and allows a cancel before any reading.
            if (!DoProgress(InSize + TempTotalLen, TempTotalLen))
            {
                throw new EElSymmetricCryptoError("Interrupted by user");
            }
            while (InSize > 0)
            {
                InLen = InStream.Read(InBuffer, 0, (int)(SBUtils.__Global.Min(16384L, InSize)));
                InSize -= InLen;
                OutLen = 16384;
                DecryptUpdate(InBuffer, 0, InLen, ref OutBuffer, 0, ref OutLen);
                OutStream.Write(OutBuffer, 0, OutLen);
                TempTotalLen += InLen;
                if (!DoProgress(InSize + TempTotalLen, TempTotalLen))
                {
                    throw new EElSymmetricCryptoError("Interrupted by user");
                }
            }
            OutLen = 16384;
            FinalizeDecryption(ref OutBuffer, 0, ref OutLen);
            if (OutLen > 0)
            {
                OutStream.Write(OutBuffer, 0, OutLen);
            }
            // A last report after the finalized bytes are written, with progress equal to total.
            if (!DoProgress(TempTotalLen, TempTotalLen))
            {
                throw new EElSymmetricCryptoError("Interrupted by user");
            }
        }

        /// <summary>
        /// Incremental decryption. Stream, CTR and CFB8 map input to output byte for byte. ECB and
        /// CBC buffer partial blocks in FTail, and with padding on they also hold the newest
        /// decrypted block in FPadBytes, so output lags input by one block.
        /// </summary>
        public void DecryptUpdate(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            int MinOutSize;
            if (IsStreamCipher)
            {
                MinOutSize = InSize;
            }
            else if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                MinOutSize = InSize;
            }
            else
            {
                // The capacity check assumes the whole-block count; with padding, the held-back
                // block flushed first and the one newly held keep the real output within that
                // bound.
                int Temp;
                Temp = InSize + (FTail != null ? ((byte[])FTail).Length : 0);
                MinOutSize = Temp - Temp % FBlockSize;
            }
            if (OutSize == 0)
            {
                OutSize = MinOutSize;
                return;
            }
            else
            {
                if (OutSize < MinOutSize)
                {
                    throw new EElSymmetricCryptoError("Buffer too small");
                }
            }
            if (IsStreamCipher)
            {
                DecryptBlock(InBuffer, InIndex, ref OutBuffer, OutIndex, InSize);
                OutSize = InSize;
                return;
            }
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                InternalDecrypt(InBuffer, InIndex, ref OutBuffer, OutIndex, InSize);
                OutSize = InSize;
                return;
            }
            int Count = (FTail != null ? ((byte[])FTail).Length : 0);
            int TempOut = 0;
            uint CurIn = (uint)InIndex;
            uint CurOut = (uint)OutIndex;
            // Fewer than a block even with the buffered bytes: they are kept in FTail and nothing
            // is written.
            if (InSize + Count < FBlockSize)
            {
                SBUtils.__Global.SetLength(ref FTail, Count + InSize);
                SBUtils.__Global.Move(InBuffer, (int)CurIn, FTail, Count, InSize);
                MinOutSize = 0;
            }
            else if (Count > 0)
            {
                SBUtils.__Global.SetLength(ref FTail, FBlockSize);
                int Temp = FBlockSize - Count;
                SBUtils.__Global.Move(InBuffer, (int)CurIn, FTail, Count, Temp);
                // With padding, the earlier held block is released to the output first. The block
                // completed from the tail then takes its place in FPadBytes instead of going out.
                if (FPadding != TSBBuiltInSymmetricCipherPadding.cpNone)
                {
                    if ((FPadBytes != null ? ((byte[])FPadBytes).Length : 0) > 0)
                    {
                        SBUtils.__Global.Move(FPadBytes, 0, OutBuffer, (int)CurOut, FBlockSize);
                        TempOut += FBlockSize;
                    }
                    else
                    {
                        SBUtils.__Global.SetLength(ref FPadBytes, FBlockSize);
                    }
                    InternalDecrypt(FTail, 0, ref FPadBytes, 0, FBlockSize);
                }
                else
                {
                    InternalDecrypt(FTail, 0, ref OutBuffer, (int)CurOut, FBlockSize);
                    TempOut += FBlockSize;
                }
                CurIn = (uint)(CurIn + Temp);
                CurOut = (uint)(CurOut + TempOut);
                // From here MinOutSize counts whole input blocks left after the tail was
                // completed, not bytes.
                MinOutSize = (InSize - Temp) / FBlockSize;
                SBUtils.__Global.SetLength(ref FTail, (InSize - Temp) % FBlockSize);
                if ((FTail != null ? ((byte[])FTail).Length : 0) > 0)
                {
                    SBUtils.__Global.Move(InBuffer, (int)(CurIn + MinOutSize * FBlockSize), FTail, 0, ((byte[])FTail).Length);
                }
            }
            else
            {
                CurIn = (uint)InIndex;
                CurOut = (uint)OutIndex;
                // No tail was buffered: the byte count computed above becomes a block count, and
                // the bytes after those blocks become the new FTail.
                MinOutSize = MinOutSize / FBlockSize;
                SBUtils.__Global.SetLength(ref FTail, InSize % FBlockSize);
                if ((FTail != null ? ((byte[])FTail).Length : 0) > 0)
                {
                    SBUtils.__Global.Move(InBuffer, (int)(CurIn + MinOutSize * FBlockSize), FTail, 0, ((byte[])FTail).Length);
                }
            }
            if (MinOutSize > 0)
            {
                if (FPadding != TSBBuiltInSymmetricCipherPadding.cpNone)
                {
                    if ((FPadBytes != null ? ((byte[])FPadBytes).Length : 0) > 0)
                    {
                        SBUtils.__Global.Move(FPadBytes, 0, OutBuffer, (int)CurOut, FBlockSize);
                        CurOut = (uint)(CurOut + FBlockSize);
                        TempOut += FBlockSize;
                    }
                    else
                    {
                        SBUtils.__Global.SetLength(ref FPadBytes, FBlockSize);
                    }
                    // Example with padding, block 16, nothing held and 48 bytes of input: 2 blocks
                    // go to the output and the third goes into FPadBytes, so 32 bytes are
                    // reported. A later call releases that held block before anything else.
                    if (MinOutSize > 1)
                    {
                        InternalDecrypt(InBuffer, (int)CurIn, ref OutBuffer, (int)CurOut, (MinOutSize - 1) * FBlockSize);
                        CurIn = (uint)(CurIn + (MinOutSize - 1) * FBlockSize);
                        TempOut += (MinOutSize - 1) * FBlockSize;
                    }
                    InternalDecrypt(InBuffer, (int)CurIn, ref FPadBytes, 0, FBlockSize);
                }
                else
                {
                    InternalDecrypt(InBuffer, (int)CurIn, ref OutBuffer, (int)CurOut, MinOutSize * FBlockSize);
                    TempOut += MinOutSize * FBlockSize;
                }
            }
            // Only TempOut is reported, which counts what was really written and so leaves out the
            // block held in FPadBytes.
            OutSize = TempOut;
        }

        /// <summary>
        /// Ends decryption. It rejects leftover partial ciphertext where whole blocks are required,
        /// releases the held-back block with its PKCS5 padding removed, and supports a size query
        /// when OutSize is 0.
        /// </summary>
        public virtual void FinalizeDecryption(ref byte[] OutBuffer, int OutIndex, ref int OutSize)
        {
            if (IsStreamCipher)
            {
                OutSize = 0;
                return;
            }
            if (FMode == TSBBuiltInSymmetricCryptoMode.cmCTR || FMode == TSBBuiltInSymmetricCryptoMode.cmCFB8)
            {
                SBUtils.__Global.SetLength(ref FTail, 0);
                OutSize = 0;
                return;
            }

            // A non-empty tail means the ciphertext length was not a whole number of blocks. That
            // is rejected whenever padding is on, and in ECB and CBC even without padding.
            if ((FTail != null ? ((byte[])FTail).Length : 0) > 0 && (FPadding != TSBBuiltInSymmetricCipherPadding.cpNone || FMode == TSBBuiltInSymmetricCryptoMode.cmCBC || FMode == TSBBuiltInSymmetricCryptoMode.cmECB))
            {
                throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
            }
            byte[] Temp;
            Temp = new byte[]{};
            // This path is reached only with no padding, so any bytes still in FTail belong to a
            // mode that does not require whole blocks.
            if (FPadding == TSBBuiltInSymmetricCipherPadding.cpNone)
            {
                if ((FTail != null ? ((byte[])FTail).Length : 0) > 0)
                {
                    if (OutSize == 0)
                    {
                        OutSize = ((byte[])FTail).Length;
                        return;
                    }
                    else if (OutSize < ((byte[])FTail).Length)
                    {
                        throw new EElSymmetricCryptoError("Buffer too small");
                    }
                    OutSize = ((byte[])FTail).Length;
                    // The tail is extended to a full block for the block transform, and only the
                    // original tail length is copied to the output.
                    SBUtils.__Global.SetLength(ref FTail, FBlockSize);
                    SBUtils.__Global.SetLength(ref Temp, FBlockSize);
                    InternalDecrypt(FTail, 0, ref Temp, 0, FBlockSize);
                    SBUtils.__Global.Move(Temp, 0, OutBuffer, OutIndex, OutSize);
                }
            }
            else
            {
                if ((FPadBytes != null ? ((byte[])FPadBytes).Length : 0) > 0)
                {
                    int Count;
                    if (FPadding == TSBBuiltInSymmetricCipherPadding.cpNone)
                    {
                        Count = FBlockSize;
                    }
                    else if (FPadding == TSBBuiltInSymmetricCipherPadding.cpPKCS5)
                    {
                        // The last byte of the held block gives the pad length. Example: block 8
                        // ending in 0x03 leaves Count 5 bytes of data.
                        Count = FBlockSize - FPadBytes[FBlockSize - 1];
                    }
                    else
                    {
                        throw new EElSymmetricCryptoError("Internal exception");
                    }
                    // A pad byte larger than the block would make Count negative and is rejected
                    // here. Only the final byte is examined.
                    if (Count < 0 || Count > FBlockSize)
                    {
                        throw new EElSymmetricCryptoError("Invalid symmetric cipher padding");
                    }
                    if (OutSize == 0)
                    {
                        OutSize = Count;
                        return;
                    }
                    else if (OutSize < Count)
                    {
                        throw new EElSymmetricCryptoError("Buffer too small");
                    }
                    OutSize = Count;
                    SBUtils.__Global.Move(FPadBytes, 0, OutBuffer, OutIndex, Count);
                    // The held block is cleared once released, so a repeated finalize call reports
                    // nothing.
                    SBUtils.__Global.SetLength(ref FPadBytes, 0);
                }
                else
                {
                    OutSize = 0;
                }
            }
        }

        /// <summary>
        /// Derived engines override this to return their own descriptor; GetNetIsStreamCipher and
        /// so IsStreamCipher depend on it.
        /// </summary>
        public virtual TElBuiltInSymmetricCrypto.MetaClass GetMetaClass()
        {
            return TElBuiltInSymmetricCrypto.MetaClass.instance;
        }

        /// <summary>
        /// These static helpers always consult this class's own descriptor instance, so they return
        /// the base answers whatever the calling subclass is.
        /// </summary>
        protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
        {
            TElBuiltInSymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
        }

        protected static void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
        {
            TElBuiltInSymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen);
        }

        protected static bool GetIsStreamCipher()
        {
            return TElBuiltInSymmetricCrypto.MetaClass.instance.GetIsStreamCipher();
        }

        protected static bool IsAlgorithmSupported(byte[] AlgOID)
        {
            return TElBuiltInSymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgOID);
        }

        protected static bool IsAlgorithmSupported(int AlgID)
        {
            return TElBuiltInSymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgID);
        }

        /// <summary>
        /// The setter validates and adopts sizes through SetKeyMaterial. Assign it before
        /// Initialize, because the Initialize methods read its IV.
        /// </summary>
        public TElCustomCryptoKey KeyMaterial
        {
            get
            {
                return FKeyMaterial;
            }
            set
            {
                SetKeyMaterial(value);
            }
        }
        public TSBBuiltInSymmetricCryptoMode Mode
        {
            get
            {
                return FMode;
            }
        }
        /// <summary>
        /// Zero on a block engine until KeyMaterial with a non-empty IV has been set; 1 for stream
        /// ciphers.
        /// </summary>
        public int BlockSize
        {
            get
            {
                return FBlockSize;
            }
        }
        public int KeySize
        {
            get
            {
                return FKeySize;
            }
        }
        /// <summary>
        /// Stored without checks and read on every Update and Finalize call rather than captured at
        /// initialization.
        /// </summary>
        public TSBBuiltInSymmetricCipherPadding Padding
        {
            get
            {
                return FPadding;
            }
            set
            {
                FPadding = value;
            }
        }
        /// <summary>
        /// Computed on each read through the descriptor rather than cached, so every processing
        /// method asks again.
        /// </summary>
        public bool IsStreamCipher
        {
            get
            {
                return GetNetIsStreamCipher();
            }
        }
        /// <summary>
        /// Multicast: each handler is called in turn with the same OK flag, and DoProgress stops
        /// processing if the flag ends up true.
        /// </summary>
        public event TSBProgressEvent OnProgress
        {
            add
            {
                FOnProgress += value;
            }
            remove
            {
                FOnProgress -= value;
            }
        }


    }
}

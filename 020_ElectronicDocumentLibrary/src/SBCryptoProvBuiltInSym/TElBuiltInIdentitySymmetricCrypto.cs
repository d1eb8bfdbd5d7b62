/*
 * Implements a pass-through symmetric cipher that copies bytes unchanged in both directions and
 * needs no key. The constructors fix the key size at 0 and the block size at 1, and every overload
 * ignores its algorithm argument. The nested MetaClass is a single shared instance, built once by
 * its static constructor, that creates instances and answers questions about the algorithm. The
 * protected static helpers on the outer class forward to that instance. It supports a match
 * against the SB_OID_IDENTITY constant or one fixed numeric ID, and reports itself as a stream
 * cipher.
 */
namespace SBCryptoProvBuiltInSym
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public class TElBuiltInIdentitySymmetricCrypto : TElBuiltInSymmetricCrypto
    {
        /// <summary>
        /// The material is stored as given, with no length or type check, since no transform reads
        /// it.
        /// </summary>
        protected override void SetKeyMaterial(SBCryptoProv.TElCustomCryptoKey Material)
        {
            this.FKeyMaterial = Material;
        }

        /// <summary>
        /// Encryption is a plain copy of Size bytes from Buffer at Index to OutBuffer at OutIndex;
        /// OutBuffer must already hold OutIndex + Size bytes.
        /// </summary>
        protected override void EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
        {
            SBUtils.__Global.Move(Buffer as System.Array, Index, OutBuffer as System.Array, OutIndex, Size);
        }

        /// <summary>
        /// Decryption performs the same copy as EncryptBlock, so decrypting an encrypted buffer
        /// gives back the input.
        /// </summary>
        protected override void DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
        {
            SBUtils.__Global.Move(Buffer as System.Array, Index, OutBuffer as System.Array, OutIndex, Size);
        }

        /// <summary>
        /// AlgID is not checked or stored; every constructor sets the same sizes.
        /// </summary>
        public TElBuiltInIdentitySymmetricCrypto(int AlgID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(Mode)
        {
            this.FKeySize = 0;
            // A block size of 1 lets any number of bytes be processed, with no padding to a block
            // boundary.
            this.FBlockSize = 1;
        }

        public TElBuiltInIdentitySymmetricCrypto(byte[] AlgOID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(Mode)
        {
            this.FKeySize = 0;
            this.FBlockSize = 1;
        }

        public TElBuiltInIdentitySymmetricCrypto([System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode) : base(Mode)
        {
            this.FKeySize = 0;
            this.FBlockSize = 1;
        }

        /// <summary>
        /// Nothing is set up, because the copy needs no key schedule or other state.
        /// </summary>
        public override void InitializeEncryption()
        {
        }

        public override void InitializeDecryption()
        {
        }

        public override TElBuiltInSymmetricCrypto.MetaClass GetMetaClass()
        {
            return TElBuiltInIdentitySymmetricCrypto.MetaClass.instance;
        }

        protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
        {
            TElBuiltInIdentitySymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
        }

        protected static void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
        {
            TElBuiltInIdentitySymmetricCrypto.MetaClass.instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen);
        }

        protected static bool IsAlgorithmSupported(byte[] AlgOID)
        {
            return TElBuiltInIdentitySymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgOID);
        }

        protected static bool IsAlgorithmSupported(int AlgID)
        {
            return TElBuiltInIdentitySymmetricCrypto.MetaClass.instance.IsAlgorithmSupported(AlgID);
        }

        protected static bool GetIsStreamCipher()
        {
            return TElBuiltInIdentitySymmetricCrypto.MetaClass.instance.GetIsStreamCipher();
        }

        [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
        public class MetaClass : TElBuiltInSymmetricCrypto.MetaClass
        {
            /// <summary>
            /// Assigned once by the static constructor, so every caller of Instance and every
            /// static helper on the outer class share this object.
            /// </summary>
            internal static readonly TElBuiltInIdentitySymmetricCrypto.MetaClass instance;

            protected internal MetaClass()
            {
            }

            public static TElBuiltInIdentitySymmetricCrypto.MetaClass Instance
            {
                get
                {
                    return TElBuiltInIdentitySymmetricCrypto.MetaClass.instance;
                }
            }

            static MetaClass()
            {
                TElBuiltInIdentitySymmetricCrypto.MetaClass.instance = new TElBuiltInIdentitySymmetricCrypto.MetaClass();
            }

            public override System.Type ActualType
            {
                get
                {
                    return typeof(TElBuiltInIdentitySymmetricCrypto);
                }
            }

            public override object @new([System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
            {
                return new TElBuiltInIdentitySymmetricCrypto(Mode);
            }

            public override object @new(byte[] AlgOID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
            {
                return new TElBuiltInIdentitySymmetricCrypto(AlgOID, Mode);
            }

            public override object @new(int AlgID, [System.Runtime.InteropServices.DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
            {
                return new TElBuiltInIdentitySymmetricCrypto(AlgID, Mode);
            }

            /// <summary>
            /// Both overloads report 0 for key and block length whatever the OID or ID, while
            /// instances use a block size of 1.
            /// </summary>
            protected internal override void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
            {
                KeyLen = 0;
                BlockLen = 0;
            }

            protected internal override void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
            {
                KeyLen = 0;
                BlockLen = 0;
            }

            protected internal override bool IsAlgorithmSupported(byte[] AlgOID)
            {
                // Support is a byte-by-byte content comparison with the constant, so an OID in a
                // different array still matches when its bytes are equal.
                return SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_IDENTITY);
            }

            protected internal override bool IsAlgorithmSupported(int AlgID)
            {
                // Only this one numeric ID is accepted; any other ID returns false.
                return AlgID == 28682;
            }

            /// <summary>
            /// Returning true marks the algorithm as byte-oriented, in line with the block size of
            /// 1.
            /// </summary>
            protected internal override bool GetIsStreamCipher()
            {
                return true;
            }
        }
    }
}

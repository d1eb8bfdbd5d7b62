using System;

namespace SBSymmetricCrypto
{
    /// <summary>
    /// <B>TElRC4SymmetricCrypto</B> 
    /// implements the RC4(TM) symmetric cryptographic transformation.
    /// </summary>
    public class TElRC4SymmetricCrypto : TElSymmetricCrypto
    {
        /// <summary>
        /// The number of keystream bytes to skip before the
        /// main data.
        /// </summary>
        private int FSkipKeystreamBytes;

        /********************** TElRC4SymmetricCrypto property readers & writers **********************/

        //Property: TElRC4SymmetricCrypto.SkipKeystreamBytes Read
        private int GetSkipKeystreamBytes() 
        {
            return FSkipKeystreamBytes;
        }

        //Property: TElRC4SymmetricCrypto.SkipKeystreamBytes Write
        private void SetSkipKeystreamBytes(int Value) 
        {
            // The value is stored without any range check. Zero and negative values are accepted
            // here and are simply ignored when initialization runs.
            FSkipKeystreamBytes = Value;
        }

        protected override void Init() 
        {
            base.Init();

            // This resets the skip count to zero, which means no keystream bytes are skipped
            // unless the caller sets a count after construction. Because this runs inside
            // base.Init(), any value assigned to the field before Init runs is lost.
            FSkipKeystreamBytes = 0;
        }

        /// <summary>
        /// Creates an instance of the <B>TElRC4SymmetricCrypto</B> class.
        /// </summary>
        public TElRC4SymmetricCrypto():
                base(28673, 
                    TSBSymmetricCryptoMode.cmDefault, null) 
        {
        }

        /// <summary>
        /// Creates an instance of the <B>TElRC4SymmetricCrypto</B> class.
        /// </summary>
        /// 
        /// <param name="AlgID">
        /// The algorithm identifier. 
        /// </param>
        /// 
        /// <param name="Mode">
        /// The symmetric crypto mode.
        /// </param>
        /// 
        /// <param name="CryptoProvider">
        /// Custom external crypto provider.
        /// </param>
        /// 
        public TElRC4SymmetricCrypto(int AlgID, 
                    TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault,
                    SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
            base(AlgID, Mode, CryptoProvider) 
        {
        }

        /// <summary>
        /// Creates an instance of the <B>TElRC4SymmetricCrypto</B> class.
        /// </summary>
        /// 
        /// <param name="AlgOID">
        /// The algorithm object identifier. 
        /// </param>
        /// 
        /// <param name="Mode">
        /// The symmetric crypto mode.
        /// </param>
        /// 
        /// <param name="CryptoProvider">
        /// Custom external crypto provider.
        /// </param>
        /// 
        public TElRC4SymmetricCrypto(byte[] AlgOID, 
                    TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault,
                    SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
            base(AlgOID, Mode, CryptoProvider) 
        {
        }

        /// <summary>
        /// Creates an instance of the <B>TElRC4SymmetricCrypto</B> class.
        /// </summary>
        /// 
        /// <param name="Mode">
        /// This parameter is ignored; the default mode is always used.
        /// </param>
        /// 
        /// <param name="CryptoProvider">
        /// Custom external crypto provider.
        /// </param>
        /// 
        public TElRC4SymmetricCrypto(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault,
                    SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
            base(Mode, CryptoProvider) 
        {
            // The Mode argument is overridden here, so whatever the caller passes, this
            // constructor always ends up with algorithm 28673 in the default mode. That makes it
            // match the parameterless constructor, which passes the same values to the base.
            FAlgID = 28673;
            FMode = TSBSymmetricCryptoMode.cmDefault;
        }

        public override void InitializeEncryption() 
        {
            base.InitializeEncryption();

            // Zero or a negative count skips nothing, because the context property is only set
            // when the count is positive. The skip is applied after base.InitializeEncryption(),
            // so FContext must already exist when this runs. It also means the setting is read
            // only at initialization: changing SkipKeystreamBytes afterwards has no effect until
            // encryption is initialized again.
            if (FSkipKeystreamBytes > 0) 
            {
                FContext.SetContextProp(
                    SBCryptoProv.__Global.SB_CTXPROP_SKIP_KEYSTREAM_BYTES, 
                    SBCryptoProvUtils.__Global.GetBufferFromInteger(FSkipKeystreamBytes));
            }
        }

        public override void InitializeDecryption() 
        {
            base.InitializeDecryption();

            // Decryption must skip the same number of keystream bytes as the matching encryption
            // did, or the two sides use keystreams at different offsets and the output is garbage.
            // The same rule holds here: the count must be positive, and it is read only when
            // initialization runs.
            if (FSkipKeystreamBytes > 0) 
            {
                FContext.SetContextProp(
                    SBCryptoProv.__Global.SB_CTXPROP_SKIP_KEYSTREAM_BYTES, 
                    SBCryptoProvUtils.__Global.GetBufferFromInteger(FSkipKeystreamBytes));
            }
        }

        public class MetaClass : TElSymmetricCrypto.MetaClass
        {
            internal static readonly MetaClass instance = new MetaClass();

            protected internal MetaClass() { }

            public static MetaClass Instance
            {
                get { return instance; }
            }

            /// <summary>
            /// Returns the actual runtime type, considering any descendants.
            /// </summary>
            public override Type ActualType
            {
                get { return typeof(TElRC4SymmetricCrypto); }
            }

            /// <summary>
            /// This uses the constructor that forces algorithm 28673 and the default mode, so the
            /// Mode passed to this overload does not take effect.
            /// </summary>
            public override object @new(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault,
                SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
            {
                return new TElRC4SymmetricCrypto(Mode, CryptoProvider);
            }

            public override object @new(byte[] AlgOID,
                TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
            {
                return new TElRC4SymmetricCrypto(AlgOID, Mode, CryptoProvider);
            }

            public override object @new(int AlgID,
                TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
            {
                return new TElRC4SymmetricCrypto(AlgID, Mode, CryptoProvider);
            }

            public override object @new() 
            {
                return new TElRC4SymmetricCrypto();
            }
        }

        /************************** TElRC4SymmetricCrypto property declarations ***************************/
        /// <summary>
        /// <B>SkipKeystreamBytes</B> is the number of keystream bytes to skip before the
        /// main data.
        /// </summary>
        public int SkipKeystreamBytes 
        {
            get {
                  return GetSkipKeystreamBytes();
            }
            set {
                 SetSkipKeystreamBytes(value);
            }
        }


        /// <summary>
        /// This always returns the same shared MetaClass instance, so factory calls through it
        /// build this class and not a descendant.
        /// </summary>
        public override TElSymmetricCrypto.MetaClass GetMetaClass() 
        {
            return TElRC4SymmetricCrypto.MetaClass.instance;
        }
    }
}

/*
 * Three symmetric cipher classes share one pattern: Camellia, Blowfish and Serpent each extend
 * TElSymmetricCrypto and differ only in the fixed algorithm identifier they supply (28690, 28688
 * and 28693). The parameterless and mode-only constructors fill in that identifier, while the
 * identifier and OID constructors pass the caller's value straight to the base class. Each class
 * nests a singleton MetaClass that GetMetaClass returns. Its @new overloads mirror the
 * constructors one for one, so code holding only a metaclass can build an instance without naming
 * the concrete type.
 */
using System;
using System.Runtime.InteropServices;

namespace SBSymmetricCrypto
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElCamelliaSymmetricCrypto : TElSymmetricCrypto
    {
        /// <summary>
        /// The default constructor passes the fixed identifier 28690, cmDefault mode and a null
        /// provider, so the base class receives all three values together.
        /// </summary>
        public TElCamelliaSymmetricCrypto() : 
                base(28690, TSBSymmetricCryptoMode.cmDefault, (SBCryptoProv.TElCustomCryptoProvider) null)
        {
        }

        /// <summary>
        /// The caller's AlgID is forwarded unchanged. Nothing in this class checks that it equals
        /// 28690, so any identifier the base accepts ends up in a Camellia-typed object.
        /// </summary>
        public TElCamelliaSymmetricCrypto(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgID, Mode, CryptoProvider)
        {
        }

        /// <summary>
        /// Turning the OID into an algorithm is left entirely to the base constructor. This class
        /// adds nothing to that step.
        /// </summary>
        public TElCamelliaSymmetricCrypto(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgOID, Mode, CryptoProvider)
        {
        }

        /// <summary>
        /// This base constructor receives no algorithm, so the identifier is assigned in the body
        /// below.
        /// </summary>
        public TElCamelliaSymmetricCrypto([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(Mode, CryptoProvider)
        {
            // The assignment runs only after the base constructor has returned. Code inside that
            // base constructor therefore cannot see 28690.
            FAlgID = 28690;
        }

        /// <summary>
        /// Every instance returns the same shared metaclass object rather than creating a new one.
        /// </summary>
        public override TElSymmetricCrypto.MetaClass GetMetaClass()
        {
            return TElCamelliaSymmetricCrypto.MetaClass.instance;
        }

        /// <summary>
        /// `new` hides the base class's nested MetaClass, so TElCamelliaSymmetricCrypto.MetaClass
        /// refers to this type. Callers reaching it through TElSymmetricCrypto.MetaClass still get
        /// the overridden members.
        /// </summary>
        [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
        new public class MetaClass : TElSymmetricCrypto.MetaClass
        {
            /// <summary>
            /// This field holds the only instance. The static constructor assigns it, and the
            /// constructor's protected internal access limits who else can create one.
            /// </summary>
            internal static readonly MetaClass instance;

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

            /// <summary>
            /// The runtime runs this once, before the first use of the type, so Instance and
            /// GetMetaClass never see a null field.
            /// </summary>
            static MetaClass()
            {
                instance = new MetaClass();
            }

            public override Type ActualType
            {
                get
                {
                    return typeof(TElCamelliaSymmetricCrypto);
                }
            }

            public override object @new([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElCamelliaSymmetricCrypto(Mode, CryptoProvider);
            }

            public override object @new(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElCamelliaSymmetricCrypto(AlgOID, Mode, CryptoProvider);
            }

            public override object @new(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElCamelliaSymmetricCrypto(AlgID, Mode, CryptoProvider);
            }

            /// <summary>
            /// This forwards to the parameterless constructor, which picks the identifier, mode and
            /// provider.
            /// </summary>
            public override object @new()
            {
                return new TElCamelliaSymmetricCrypto();
            }
        }
    }

    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElBlowfishSymmetricCrypto : TElSymmetricCrypto
    {
        /// <summary>
        /// Same construction path as the Camellia class, using the fixed identifier 28688.
        /// </summary>
        public TElBlowfishSymmetricCrypto() : 
                base(28688, TSBSymmetricCryptoMode.cmDefault, (SBCryptoProv.TElCustomCryptoProvider) null)
        {
        }

        /// <summary>
        /// The caller's AlgID is forwarded without checking it against 28688.
        /// </summary>
        public TElBlowfishSymmetricCrypto(int AlgID, 
                [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
                [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgID, Mode, CryptoProvider)
        {
        }

        public TElBlowfishSymmetricCrypto(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
                [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgOID, Mode, CryptoProvider)
        {
        }

        /// <summary>
        /// The mode-only form leaves the identifier to the body below.
        /// </summary>
        public TElBlowfishSymmetricCrypto(
                [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
                [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(Mode, CryptoProvider)
        {
            // The identifier is set after base(Mode, CryptoProvider) returns, as in the other two
            // classes.
            FAlgID = 28688;
        }

        public override TElSymmetricCrypto.MetaClass GetMetaClass()
        {
            // The Blowfish singleton is returned, so metaclass-based creation builds Blowfish
            // objects.
            return TElBlowfishSymmetricCrypto.MetaClass.instance;
        }

        [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
        new public class MetaClass : TElSymmetricCrypto.MetaClass
        {
            internal static readonly MetaClass instance;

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

            /// <summary>
            /// The static constructor creates the single Blowfish metaclass before first access.
            /// </summary>
            static MetaClass()
            {
                instance = new MetaClass();
            }

            public override Type ActualType
            {
                get
                {
                    return typeof(TElBlowfishSymmetricCrypto);
                }
            }

            public override object @new([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElBlowfishSymmetricCrypto(Mode, CryptoProvider);
            }

            public override object @new(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElBlowfishSymmetricCrypto(AlgOID, Mode, CryptoProvider);
            }

            /// <summary>
            /// This overload passes the given AlgID through, so the resulting object may carry an
            /// identifier other than 28688.
            /// </summary>
            public override object @new(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElBlowfishSymmetricCrypto(AlgID, Mode, CryptoProvider);
            }

            public override object @new()
            {
                // This yields the same object as new TElBlowfishSymmetricCrypto().
                return new TElBlowfishSymmetricCrypto();
            }
        }
    }

    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElSerpentSymmetricCrypto : TElSymmetricCrypto
    {
        /// <summary>
        /// Same construction path as the Camellia class, using the fixed identifier 28693.
        /// </summary>
        public TElSerpentSymmetricCrypto() : 
                base(28693, TSBSymmetricCryptoMode.cmDefault, (SBCryptoProv.TElCustomCryptoProvider) null)
        {
        }

        /// <summary>
        /// The caller's AlgID is forwarded without checking it against 28693.
        /// </summary>
        public TElSerpentSymmetricCrypto(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgID, Mode, CryptoProvider)
        {
        }

        public TElSerpentSymmetricCrypto(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(AlgOID, Mode, CryptoProvider)
        {
        }

        public TElSerpentSymmetricCrypto([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
            [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
                base(Mode, CryptoProvider)
        {
            // The identifier is set after the base constructor returns, because base(Mode,
            // CryptoProvider) takes no identifier.
            FAlgID = 28693;
        }

        public override TElSymmetricCrypto.MetaClass GetMetaClass()
        {
            // The Serpent singleton is returned, so factory calls through it build Serpent
            // objects.
            return TElSerpentSymmetricCrypto.MetaClass.instance;
        }

        [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
        new public class MetaClass : TElSymmetricCrypto.MetaClass
        {
            internal static readonly MetaClass instance;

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

            /// <summary>
            /// The static constructor creates the single Serpent metaclass before first access.
            /// </summary>
            static MetaClass()
            {
                instance = new MetaClass();
            }

            public override Type ActualType
            {
                get
                {
                    return typeof(TElSerpentSymmetricCrypto);
                }
            }

            /// <summary>
            /// This mirrors the mode-only constructor, so the instance gets 28693 from that
            /// constructor's body.
            /// </summary>
            public override object @new([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSerpentSymmetricCrypto(Mode, CryptoProvider);
            }

            public override object @new(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSerpentSymmetricCrypto(AlgOID, Mode, CryptoProvider);
            }

            public override object @new(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSerpentSymmetricCrypto(AlgID, Mode, CryptoProvider);
            }

            public override object @new()
            {
                // This yields the same object as new TElSerpentSymmetricCrypto().
                return new TElSerpentSymmetricCrypto();
            }
        }
    }
}

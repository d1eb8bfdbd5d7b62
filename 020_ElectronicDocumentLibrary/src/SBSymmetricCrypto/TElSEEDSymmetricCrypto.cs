/*
 * Defines a symmetric cipher class on top of TElSymmetricCrypto, with constructors that forward to
 * the base and a nested MetaClass factory. The MetaClass singleton is created once in its static
 * constructor and returned by GetMetaClass. Its @new overloads mirror the constructors, so code
 * holding only the metaclass can create instances. When no algorithm is given, the ID 28704 is
 * used.
 */
using System;
using System.Runtime.InteropServices;
using SBSymmetricCrypto;
using SBUtils;
using SBCryptoProv;

namespace SBSymmetricCrypto
{
    /// <exclude/>
    [StructLayout(LayoutKind.Auto, CharSet= CharSet.Auto)]
    public class TElSEEDSymmetricCrypto : TElSymmetricCrypto
    {
        [StructLayout(LayoutKind.Auto, CharSet= CharSet.Auto)]
        public new class MetaClass: TElSymmetricCrypto.MetaClass
        {
            /// <summary>
            /// Single shared instance, set by the static constructor before the class is first
            /// used.
            /// </summary>
            internal static readonly TElSEEDSymmetricCrypto.MetaClass instance;
            protected internal MetaClass() : base()
            {
            }

            public new static TElSEEDSymmetricCrypto.MetaClass Instance
            {
                get
                {
                    return instance;
                }
            }

            static MetaClass()
            {
                instance = new TElSEEDSymmetricCrypto.MetaClass();
            }

            override public Type ActualType
            {
                get
                {
                    return typeof(TElSEEDSymmetricCrypto);
                }
            }
            override public object @new(TSBSymmetricCryptoMode Mode, TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSEEDSymmetricCrypto(Mode, CryptoProvider);
            }

            override public object @new(byte[] AlgOID, TSBSymmetricCryptoMode Mode, TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSEEDSymmetricCrypto(AlgOID, Mode, CryptoProvider);
            }

            override public object @new(int AlgID, TSBSymmetricCryptoMode Mode, TElCustomCryptoProvider CryptoProvider)
            {
                return new TElSEEDSymmetricCrypto(AlgID, Mode, CryptoProvider);
            }

            override public object @new()
            {
                return new TElSEEDSymmetricCrypto();
            }
        }
        /// <summary>
        /// Uses algorithm ID 28704 with the default mode and no provider.
        /// </summary>
        public TElSEEDSymmetricCrypto()
            : base(28704, TSBSymmetricCryptoMode.cmDefault, null)
        {

        }

        /// <summary>
        /// The given algorithm ID or OID is passed to the base unchanged; no check is made here.
        /// </summary>
        public TElSEEDSymmetricCrypto(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
            : base(AlgID, Mode, CryptoProvider)
        {
        }

        public TElSEEDSymmetricCrypto(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
            : base(AlgOID, Mode, CryptoProvider)
        {
        }

        /// <summary>
        /// The base receives no algorithm here, so FAlgID is set to 28704 afterwards, matching the
        /// default constructor.
        /// </summary>
        public TElSEEDSymmetricCrypto(TSBSymmetricCryptoMode Mode, TElCustomCryptoProvider CryptoProvider = null)
            : base(Mode, CryptoProvider)
        {
            FAlgID = 28704;

        }

        /// <summary>
        /// Returns the shared singleton instead of creating a metaclass on each call.
        /// </summary>
        public override TElSymmetricCrypto.MetaClass GetMetaClass()
        {
            return TElSEEDSymmetricCrypto.MetaClass.instance;
        }
    }
}

/*
 * Provides a symmetric cipher class built on TElSymmetricCrypto, plus a singleton MetaClass that
 * creates instances without naming the type. The constructors that take no algorithm ID or OID use
 * the fixed ID 28689. The parameterless constructor passes it to the base, while the Mode/provider
 * constructor assigns FAlgID after the base constructor runs. The other constructors pass the
 * caller's ID or OID through unchanged. Each MetaClass @new overload calls the constructor with
 * the same parameters.
 */
using System;
using SBTypes;

namespace SBSymmetricCrypto
{
	/* TElTwofishSymmetricCrypto */
	public class TElTwofishSymmetricCrypto : TElSymmetricCrypto
	{
		/* TElTwofishSymmetricCrypto.Create */
		public TElTwofishSymmetricCrypto() : 
			base(28689, TSBSymmetricCryptoMode.cmDefault, null)
		{
		}
		public TElTwofishSymmetricCrypto(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, 
			SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
			base(AlgID, Mode, CryptoProvider)
		{
		}
		public TElTwofishSymmetricCrypto(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, 
			SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
			base(AlgOID, Mode, CryptoProvider)
		{
		}

		/* TElTwofishSymmetricCrypto.Create */
		public TElTwofishSymmetricCrypto(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : 
			base(Mode,CryptoProvider)
		{
			// Set after base(Mode, CryptoProvider), because that base constructor takes no
			// algorithm ID.
			FAlgID = 28689;
		}

		public override TElSymmetricCrypto.MetaClass GetMetaClass()
		{
			return TElTwofishSymmetricCrypto.MetaClass.Instance;
		}

		public class MetaClass : TElSymmetricCrypto.MetaClass
		{
			/// <summary>
			/// Created once when the class is initialized. Instance and GetMetaClass both return
			/// this one object.
			/// </summary>
			internal readonly static MetaClass instance = new MetaClass();

			protected internal MetaClass() : base()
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
					return typeof(TElTwofishSymmetricCrypto);
				}
			}

			public override object @new(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
			{
				object result = new TElTwofishSymmetricCrypto(Mode, CryptoProvider);
				return result;
			}
            
			public override object @new(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
			{
				object result = new TElTwofishSymmetricCrypto(AlgOID, Mode, CryptoProvider);
				return result;
			}
			public override object @new(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null)
			{
				object result = new TElTwofishSymmetricCrypto(AlgID, Mode, CryptoProvider);
				return result;
			}
			public override object @new()
			{
				object result = new TElTwofishSymmetricCrypto();
				return result;
			}
		}
	}
}

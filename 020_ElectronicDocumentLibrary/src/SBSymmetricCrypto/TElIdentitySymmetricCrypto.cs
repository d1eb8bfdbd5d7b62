/*
 * Creates symmetric crypto objects that always hand the base class the fixed algorithm number
 * 28682, forwarding only the chosen mode. A nested metaclass singleton acts as a factory, building
 * instances through @new overloads that match each constructor, so code holding only the metaclass
 * can create objects and learn their type through ActualType.
 */
using System;
using System.Runtime.InteropServices;

namespace SBSymmetricCrypto
{
	public class TElIdentitySymmetricCrypto : TElSymmetricCrypto
	{
		public TElIdentitySymmetricCrypto()
			: base(28682, TSBSymmetricCryptoMode.cmDefault, null)
		{
		}

		/// <summary>
		/// The AlgID and CryptoProvider arguments are not passed on: the base always receives 28682
		/// and a null provider, and only Mode is forwarded. The AlgOID and mode-only constructors
		/// below do the same.
		/// </summary>
		public TElIdentitySymmetricCrypto(int AlgID, [Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			: base(28682, Mode, null)
		{
		}

		public TElIdentitySymmetricCrypto(byte[] AlgOID, [Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			: base(28682, Mode, null)
		{
		}

		public TElIdentitySymmetricCrypto([Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			: base(28682, Mode, null)
		{
		}

		/// <summary>
		/// Returns the shared singleton rather than a new object, so repeated calls give the same
		/// metaclass.
		/// </summary>
		public override TElSymmetricCrypto.MetaClass GetMetaClass()
		{
			return TElIdentitySymmetricCrypto.MetaClass.instance;
		}

		public new class MetaClass : TElSymmetricCrypto.MetaClass
		{
			internal static readonly TElIdentitySymmetricCrypto.MetaClass instance;

			protected internal MetaClass()
			{
			}

			/// <summary>
			/// The static constructor runs once before first use, so Instance is never null when
			/// read.
			/// </summary>
			static MetaClass()
			{
				instance = new TElIdentitySymmetricCrypto.MetaClass();
			}

			public static TElIdentitySymmetricCrypto.MetaClass Instance
			{
				get
				{
					return TElIdentitySymmetricCrypto.MetaClass.instance;
				}
			}

			public override Type ActualType
			{
				get
				{
					return typeof(TElIdentitySymmetricCrypto);
				}
			}

			public override object @new([Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElIdentitySymmetricCrypto(Mode, CryptoProvider);
			}

			public override object @new(byte[] AlgOID, [Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElIdentitySymmetricCrypto(AlgOID, Mode, CryptoProvider);
			}

			public override object @new(int AlgID, [Optional][DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional][DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElIdentitySymmetricCrypto(AlgID, Mode, CryptoProvider);
			}

			public override object @new()
			{
				return new TElIdentitySymmetricCrypto();
			}
		}
	}
}

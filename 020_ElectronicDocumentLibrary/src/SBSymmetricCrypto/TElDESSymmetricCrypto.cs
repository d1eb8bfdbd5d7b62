/*
 * Creates DES symmetric-crypto objects and supplies a singleton metaclass that can build them.
 * Constructors that are given no algorithm use id 28674, and the others pass the id, OID, mode and
 * provider straight to TElSymmetricCrypto. The metaclass's @new overloads each call the matching
 * constructor, so code that holds only the metaclass can create instances of this exact type.
 */
using System;
using System.Runtime.InteropServices;
using SBTypes;
using SBCryptoProv;
using SBConstants;
using SBSymmetricCrypto;

namespace SBSymmetricCrypto
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElDESSymmetricCrypto : TElSymmetricCrypto
	{
		public TElDESSymmetricCrypto() : base(28674, TSBSymmetricCryptoMode.cmDefault, null)
		{
		}

		public TElDESSymmetricCrypto(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) : base(AlgID, Mode, CryptoProvider)
		{
		}

		public TElDESSymmetricCrypto(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) : base(AlgOID, Mode, CryptoProvider)
		{
		}

		public TElDESSymmetricCrypto(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) : base(Mode, CryptoProvider)
		{
			// The base constructor used here takes no algorithm, so the id is assigned afterwards.
			// This gives the same id as the parameterless constructor.
			FAlgID = 28674;
		}

		public override TElSymmetricCrypto.MetaClass GetMetaClass()
		{
			// Returns the shared nested instance rather than the base one, so factory calls on the
			// result create DES objects.
			return MetaClass.Instance;
		}


		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		new public class MetaClass : TElSymmetricCrypto.MetaClass
		{
			/// <summary>
			/// The instance is created once, when the type is initialized, and is handed out by
			/// Instance. The protected constructor prevents public construction.
			/// </summary>
			static internal readonly MetaClass instance = new MetaClass();

			protected internal MetaClass()
			{
			}

			public static new MetaClass Instance 
			{
				get { return instance; }
			}

			public override Type ActualType
			{
				get { return typeof(TElDESSymmetricCrypto); }
			}

			public override object @new(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElDESSymmetricCrypto(Mode, CryptoProvider);
			}

			public override object @new(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElDESSymmetricCrypto(AlgOID, Mode, CryptoProvider);
			}

			public override object @new(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElDESSymmetricCrypto(AlgID, Mode, CryptoProvider);
			}

			public override object @new()
			{
				return new TElDESSymmetricCrypto();
			}
		}
	}
}

/*
 * An AES-specific TElSymmetricCrypto whose constructors forward to the base class; the
 * parameterless and mode-only forms fix the algorithm ID at 28677. The nested MetaClass is a
 * singleton factory: GetMetaClass returns it, ActualType reports the concrete type, and each @new
 * overload calls the matching constructor. Code that holds only a TElSymmetricCrypto.MetaClass can
 * therefore create AES instances.
 */
using System;

using SBUtils;
using SBHashFunction;
using SBSymmetricCrypto;
using SBConstants;
using SBCryptoProv;

namespace SBSymmetricCrypto
{
	public class TElAESSymmetricCrypto : TElSymmetricCrypto
	{
		/// <summary>
		/// A plain new TElAESSymmetricCrypto() binds to this constructor rather than to the mode
		/// overload, because C# prefers a candidate that needs no default arguments.
		/// </summary>
		public TElAESSymmetricCrypto() : base(28677, TSBSymmetricCryptoMode.cmDefault, (TElCustomCryptoProvider)null)
		{
		}
		
		public TElAESSymmetricCrypto(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) :
			base(AlgID, Mode, CryptoProvider)
		{
		}
		
		public TElAESSymmetricCrypto(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) :
			base(AlgOID, Mode, CryptoProvider)
		{
		}
		
		/// <summary>
		/// This base constructor takes no algorithm ID, so FAlgID is set afterwards.
		/// </summary>
		public TElAESSymmetricCrypto(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null) :
			base(Mode, CryptoProvider)
		{
			FAlgID = 28677;
		}
		
		public override TElSymmetricCrypto.MetaClass GetMetaClass() { return TElAESSymmetricCrypto.MetaClass.Instance; }

		public class MetaClass : TElSymmetricCrypto.MetaClass
		{
			internal static readonly TElAESSymmetricCrypto.MetaClass instance = new TElAESSymmetricCrypto.MetaClass();
			
			protected internal MetaClass() : base() {}
			
			public static new TElAESSymmetricCrypto.MetaClass Instance { get { return TElAESSymmetricCrypto.MetaClass.instance; }}
			
			public override System.Type ActualType { get { return typeof(TElAESSymmetricCrypto); } }
			
			public override object @new(TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElAESSymmetricCrypto(Mode, CryptoProvider);
			}
			
			public override object @new(byte[] AlgOID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElAESSymmetricCrypto(AlgOID, Mode, CryptoProvider);
			}
			
			public override object @new(int AlgID, TSBSymmetricCryptoMode Mode = TSBSymmetricCryptoMode.cmDefault, TElCustomCryptoProvider CryptoProvider = null)
			{
				return new TElAESSymmetricCrypto(AlgID, Mode, CryptoProvider);
			}
			
			public override object @new()
			{
				return new TElAESSymmetricCrypto();
			}
		}
	}
}

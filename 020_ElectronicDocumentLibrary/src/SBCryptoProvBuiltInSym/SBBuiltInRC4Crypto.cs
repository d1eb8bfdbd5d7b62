using System;
using SBUtils;
using SBSymmetricCrypto;
using SBTypes;
using SBCryptoProv;
using SBRC4;

namespace SBCryptoProvBuiltInSym
{
	public class 
	TElBuiltInRC4SymmetricCrypto : TElBuiltInSymmetricCrypto
	{
	protected int FSkipKeyStreamBytes;
	protected TRC4Context FContext;
		protected override void SetKeyMaterial(TElCustomCryptoKey Material)
		{
			// Key material must be 1 to 32 bytes long; a null key or null value counts as length 0
			// and is rejected before the base class stores it.
			if (((null == Material || null == Material.Value) ? 0 : Material.Value.Length) < 1 || ((null == Material || null == Material.Value) ? 0 : Material.Value.Length) > 32)
			{
				throw new EElSymmetricCryptoError("Invalid key material");
			}
			base.SetKeyMaterial(Material);
		}

		/// <summary>
		/// Input is copied into a scratch buffer of exactly Size bytes so the RC4 routine always
		/// starts at offset 0, and the result is copied back at OutIndex.
		/// </summary>
		protected override void  EncryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
		{
			byte[] TempBuf = null;
			SBUtils.__Global.SetLength(ref TempBuf, Size);
			byte[] TempBufOut = null;
			SBUtils.__Global.SetLength(ref TempBufOut, Size);
			SBUtils.__Global.Move(Buffer, Index, TempBuf, 0, Size);
			// Each call advances the keystream held in FContext, so blocks must be processed in
			// stream order.
			SBRC4.__Global.Encrypt(ref FContext, TempBuf, ref TempBufOut, (uint)Size);
			SBUtils.__Global.Move(TempBufOut, 0, OutBuffer, OutIndex, Size);
		}

		protected override void  DecryptBlock(byte[] Buffer, int Index, ref byte[] OutBuffer, int OutIndex, int Size)
		{
			byte[] TempBuf = null;
			SBUtils.__Global.SetLength(ref TempBuf, Size);
			byte[] TempBufOut = null;
			SBUtils.__Global.SetLength(ref TempBufOut, Size);
			SBUtils.__Global.Move(Buffer, Index, TempBuf, 0, Size);
			SBRC4.__Global.Decrypt(ref FContext, TempBuf, ref TempBufOut, (uint)Size);
			SBUtils.__Global.Move(TempBufOut, 0, OutBuffer, OutIndex, Size);
		}
		
		/// <summary>
		/// Only algorithm ID 28673 is accepted, and only in the default mode; any other ID or mode
		/// throws.
		/// </summary>
		public TElBuiltInRC4SymmetricCrypto(int AlgID, TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault) : 
			base(Mode)
		{

			if (AlgID == 28673)
			{
				if (Mode != TSBBuiltInSymmetricCryptoMode.cmDefault)
				{
					throw new EElSymmetricCryptoError("Invalid cipher mode of operation");
				}

				// A block size of 1 lets callers feed data of any length, since RC4 works byte by
				// byte.
				FBlockSize = 1;
				FSkipKeyStreamBytes = 0;
			}
			else
			{
				throw new EElSymmetricCryptoError(string.Format("Unsupported algorithm ({0})", AlgID));
			}
		}

		/* TElBuiltInRC4SymmetricCrypto.Create */
		public TElBuiltInRC4SymmetricCrypto(byte[] AlgOID, TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault) : 
			base(AlgOID, Mode)
		{
			if (SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_RC4))
			{
				switch (Mode)
				{
					case TSBBuiltInSymmetricCryptoMode.cmDefault:
						{
							FOID = AlgOID;
							break;
						}
					default:
						{
							throw new EElSymmetricCryptoError("Invalid cipher mode of operation");
						}
				}
			}
			else
			{
				throw new EElSymmetricCryptoError(string.Format("Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(AlgOID)));
			}
		}

		/* TElBuiltInRC4SymmetricCrypto.Create */
		public TElBuiltInRC4SymmetricCrypto(TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault) : 
			this(28673, Mode)
		{
		}

		/// <summary>
		/// The context is rebuilt from the key each time, so re-initializing restarts the keystream
		/// from its first byte.
		/// </summary>
		public override void  InitializeEncryption()
		{
			base.InitializeEncryption();
			SBRC4.__Global.Initialize(ref FContext, FKeyMaterial.Value);
			// Discarding keystream means encrypting a zero-filled buffer of FSkipKeyStreamBytes
			// and throwing the output away; with a skip of 256, the first data byte uses keystream
			// byte 257.
			if (FSkipKeyStreamBytes > 0)
			{
				byte[] InBuf = null;
				SBUtils.__Global.SetLength(ref InBuf, FSkipKeyStreamBytes);
				byte[] OutBuf = null;
				SBUtils.__Global.SetLength(ref OutBuf, FSkipKeyStreamBytes);
				SBRC4.__Global.Encrypt(ref FContext, InBuf, ref OutBuf, (uint)FSkipKeyStreamBytes);
			}
		}

		public override void  InitializeDecryption()
		{
			base.InitializeDecryption();
			SBRC4.__Global.Initialize(ref FContext, FKeyMaterial.Value);
			// Decryption must skip exactly as many bytes as encryption did, or every output byte
			// will differ.
			if (FSkipKeyStreamBytes > 0)
			{
				byte[] InBuf = null;
				SBUtils.__Global.SetLength(ref InBuf, FSkipKeyStreamBytes);
				byte[] OutBuf = null;
				SBUtils.__Global.SetLength(ref OutBuf, FSkipKeyStreamBytes);
				SBRC4.__Global.Decrypt(ref FContext, InBuf, ref OutBuf, (uint)FSkipKeyStreamBytes);
			}
		}

		/// <summary>
		/// Takes effect only at the next InitializeEncryption or InitializeDecryption; zero or
		/// negative means no skipping.
		/// </summary>
		public int SkipKeystreamBytes
		{
			get
			{
				return FSkipKeyStreamBytes;
			}
			set
			{
				FSkipKeyStreamBytes = value;
			}
		}

		public override TElBuiltInSymmetricCrypto.MetaClass GetMetaClass()
		{
			return TElBuiltInRC4SymmetricCrypto.MetaClass.Instance;
		}

		protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
		{
			TElBuiltInRC4SymmetricCrypto.MetaClass.Instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
		}

		protected static void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
		{
			TElBuiltInRC4SymmetricCrypto.MetaClass.Instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen);
		}

		protected static bool IsAlgorithmSupported(byte[] AlgOID)
		{
			return TElBuiltInRC4SymmetricCrypto.MetaClass.Instance.IsAlgorithmSupported(AlgOID);
		}

		protected static bool IsAlgorithmSupported(int AlgID)
		{
			return TElBuiltInRC4SymmetricCrypto.MetaClass.Instance.IsAlgorithmSupported(AlgID);
		}

		protected static bool GetIsStreamCipher()
		{
			return TElBuiltInRC4SymmetricCrypto.MetaClass.Instance.GetIsStreamCipher();
		}

		public class MetaClass : TElBuiltInSymmetricCrypto.MetaClass
		{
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
					return typeof(TElBuiltInRC4SymmetricCrypto);
				}
			}

			public override object @new(TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault)
			{
				object result = new TElBuiltInRC4SymmetricCrypto(Mode);
				return result;
			}
			public override object @new(byte[] AlgOID, TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault)
			{
				object result = new TElBuiltInRC4SymmetricCrypto(AlgOID, Mode);
				return result;
			}
			public override object @new(int AlgID, TSBBuiltInSymmetricCryptoMode Mode = TSBBuiltInSymmetricCryptoMode.cmDefault)
			{
				object result = new TElBuiltInRC4SymmetricCrypto(AlgID, Mode);
				return result;
			}

			/// <summary>
			/// The key length defaults to 16 bytes and the block length to 0 for every OID, since
			/// RC4 has no block structure.
			/// </summary>
			protected internal override void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
			{
				KeyLen = 16;
				BlockLen = 0;
			}

			protected internal override void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen)
			{
				KeyLen = 16;
				BlockLen = 0;
			}

			protected internal override bool IsAlgorithmSupported(byte[] AlgOID)
			{
				bool result = SBUtils.__Global.CompareContent(AlgOID, SBConstants.__Global.SB_OID_RC4);
				return result;
			}

			protected internal override bool IsAlgorithmSupported(int AlgID)
			{
				bool result = (AlgID == 28673);
				return result;
			}

			/// <summary>
			/// Always true, so callers may treat this cipher as a byte stream.
			/// </summary>
			protected internal override bool GetIsStreamCipher()
			{
				bool result = true;
				return result;
			}
		}	
	}
}

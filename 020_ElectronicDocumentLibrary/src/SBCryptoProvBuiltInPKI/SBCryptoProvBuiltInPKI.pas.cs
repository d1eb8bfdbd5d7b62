/*
 * Runs Diffie-Hellman modular exponentiation behind the built-in public key encrypt and decrypt
 * interface. Init checks the key material and empties FSpool, each Update appends input to FSpool,
 * and Final computes a power modulo P and sends the result to WriteToOutput. Encryption raises G
 * to X; decryption raises the peer's Y to X. In both, non-empty spooled input replaces the key's X
 * as the exponent. The nested MetaClass is a singleton that creates instances and reports the
 * name, description and accepted algorithm.
 */
using System;
using System.Runtime.InteropServices;
using SBUtils;

namespace SBCryptoProvBuiltInPKI
{
	/// <summary>
	/// DH public key crypto implementation.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElBuiltInDHPublicKeyCrypto : TElBuiltInPublicKeyCrypto
	{
		/// <summary>
		/// Collects Update input between Init and Final; Init and Reset empty it, and Final reads
		/// its whole contents as one big integer.
		/// </summary>
		private byte[] FSpool;

		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public class MetaClass : TElBuiltInPublicKeyCrypto.MetaClass
		{
			
			internal static readonly MetaClass instance;

			protected internal MetaClass() : base()
			{
				
			}

			public static MetaClass Instance { get { return instance; } }

			static MetaClass()
			{
				// The static constructor builds the single shared MetaClass before any member of
				// the class is used.
				instance = new MetaClass();
			}

			public override Type ActualType
			{
				get
				{
					return typeof(TElBuiltInDHPublicKeyCrypto);
				}
			}

			public override Object @new()
			{
				return new TElBuiltInDHPublicKeyCrypto();
			}

			public override Object @new(int Alg)
			{
				return new TElBuiltInDHPublicKeyCrypto(Alg);
			}

			public override Object @new(byte[] OID)
			{
				return new TElBuiltInDHPublicKeyCrypto(OID);
			}

			protected internal override string GetDescription()
			{
				return "Implements Diffie-Hellman key exchange algorithm";
			}

			protected internal override string GetName()
			{
				return "DH";
			}

			protected internal override bool IsAlgorithmSupported(byte[] OID)
			{
				// OID lookups always report unsupported; only the integer identifier 29703 is
				// accepted.
				return false;
			}

			protected internal override bool IsAlgorithmSupported(int Alg)
			{
				return Alg == 29703;
			}


		}

		
		protected override bool GetSupportsEncryption()
		{
			return true;
		}

		protected override bool GetSupportsSigning()
		{
			return false;
		}

		protected override void SetKeyMaterial(SBCryptoProv.TElCustomCryptoKey Material)
		{
			// The check uses the same identifier the MetaClass accepts, so material for any other
			// algorithm is refused before it is stored.
			if (Material.Algorithm != 29703)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			FKeyMaterial = Material;
		}

		protected override void WriteToOutput(byte[] Buffer, int Index, int Size)
		{
			base.WriteToOutput(Buffer, Index, Size);
		}

		protected override void Reset()
		{
			base.Reset();
			SBUtils.__Global.SetLength(ref FSpool, 0);
		}

		public TElBuiltInDHPublicKeyCrypto(byte[] OID) : base()
		{
			
		}

		public TElBuiltInDHPublicKeyCrypto(int Alg) : base()
		{

		}

		public TElBuiltInDHPublicKeyCrypto() : base()
		{
			
		}


		public override void EncryptInit()
		{
			if (FKeyMaterial == null)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			// Encryption needs the public part of the key; decryption further down needs the
			// secret part.
			if (!FKeyMaterial.IsPublic)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			SBUtils.__Global.SetLength(ref FSpool, 0);
		}

		public override void EncryptUpdate(byte[] Buffer, int Index, int Size)
		{
			int Pos;
			Pos = (FSpool != null ? FSpool.Length : 0);
			// The spool grows by Size on each call and the new bytes go after the existing ones;
			// calls with 3 and then 5 bytes leave an 8-byte spool.
			SBUtils.__Global.SetLength(ref FSpool, Pos + Size);
			SBUtils.__Global.Move(Buffer, Index, FSpool, Pos, Size);
		}

		public override void EncryptFinal()
		{
			SBMath.TLInt G = default(SBMath.TLInt);
			SBMath.TLInt X = default(SBMath.TLInt);
			SBMath.TLInt P = default(SBMath.TLInt);
			SBMath.TLInt Z = default(SBMath.TLInt);
			byte[] B1 = null;
			byte[] B2 = null;
			byte[] B3 = null;
			int BS;
			byte[] B = null;
			SBUtils.__Global.SetLength(ref B1, 0);
			SBMath.__Global.LCreate(out G );
			SBMath.__Global.LCreate(out X );
			SBMath.__Global.LCreate(out P );
			SBMath.__Global.LCreate(out Z );
			try
			{
				// Missing properties fall back to an empty buffer instead of causing an error.
				B1 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_G, SBUtils.__Global.EmptyBuffer);
				B2 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_X, SBUtils.__Global.EmptyBuffer);
				B3 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_P, SBUtils.__Global.EmptyBuffer);
				SBUtils.__Global.PointerToLInt(ref G, B1, B1 != null ? B1.Length : 0);
				// When data was spooled, it becomes the exponent and the stored X is read but not
				// used.
				if ((FSpool != null ? FSpool.Length : 0) != 0)
				{
					SBUtils.__Global.PointerToLInt(ref X, FSpool, FSpool != null ? FSpool.Length : 0);
				}
				else
				{
					SBUtils.__Global.PointerToLInt(ref X, B2, B2 != null ? B2.Length : 0);
				}
				SBUtils.__Global.PointerToLInt(ref P, B3, B3 != null ? B3.Length : 0);
				// Z = G^X mod P, the value sent as output by encryption.
				SBMath.__Global.LMModPower(G, X, P, ref Z, null, null, false);
				// BS starts at four bytes per unit of Z.Length; LIntToPointer takes it by
				// reference, and the value it leaves is the byte count passed to WriteToOutput.
				BS = Z.Length * 4;
				SBUtils.__Global.SetLength(ref B, BS);
				SBUtils.__Global.LIntToPointer(Z, ref B, ref BS);
				WriteToOutput(B, 0, BS);
			}
			finally
			{
				// The four big integers are released even when reading the key or the
				// exponentiation throws.
				SBMath.__Global.LDestroy(ref G );
				SBMath.__Global.LDestroy(ref X );
				SBMath.__Global.LDestroy(ref P );
				SBMath.__Global.LDestroy(ref Z );
			}
		}

		public override void DecryptInit()
		{
			if (FKeyMaterial == null)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			if (!FKeyMaterial.IsSecret)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			SBUtils.__Global.SetLength(ref FSpool, 0);

		}

		public override void DecryptUpdate(byte[] Buffer, int Index, int Size)
		{
			int Pos;
			Pos = (FSpool != null ? FSpool.Length : 0);
			SBUtils.__Global.SetLength(ref FSpool, Pos + Size);
			SBUtils.__Global.Move(Buffer, Index, FSpool, Pos, Size);
		}

		public override void DecryptFinal()
		{
			SBMath.TLInt Y = default(SBMath.TLInt);
			SBMath.TLInt X = default(SBMath.TLInt);
			SBMath.TLInt P = default(SBMath.TLInt);
			SBMath.TLInt Z = default(SBMath.TLInt);
			byte[] B1 = null;
			byte[] B2 = null;
			byte[] B3 = null;
			int BS;
			byte[] B = null;
			SBUtils.__Global.SetLength(ref B1, 0);
			SBMath.__Global.LCreate(out Y );
			SBMath.__Global.LCreate(out X );
			SBMath.__Global.LCreate(out P );
			SBMath.__Global.LCreate(out Z );
			try
			{
				B3 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_P, SBUtils.__Global.EmptyBuffer);
				// The peer's public value Y is the base here, in place of G.
				B2 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_PEER_Y, SBUtils.__Global.EmptyBuffer);
				SBUtils.__Global.PointerToLInt(ref Y, B2, B2 != null ? B2.Length : 0);
				if ((FSpool != null ? FSpool.Length : 0) != 0)
				{
					SBUtils.__Global.PointerToLInt(ref X, FSpool, FSpool != null ? FSpool.Length : 0);
				}
				else
				{
					// The stored X is fetched only when nothing was spooled, unlike EncryptFinal,
					// which always reads it.
					B1 = KeyMaterial.GetKeyProp(SBCryptoProv.__Global.SB_KEYPROP_DH_X, SBUtils.__Global.EmptyBuffer);
					SBUtils.__Global.PointerToLInt(ref X, B1, B1 != null ? B1.Length : 0);
				}
				SBUtils.__Global.PointerToLInt(ref P, B3, B3 != null ? B3.Length : 0);
				// Z = Y^X mod P, the shared value sent as output by decryption.
				SBMath.__Global.LMModPower(Y, X, P, ref Z, null, null, false);
				BS = Z.Length * 4;
				SBUtils.__Global.SetLength(ref B, BS);
				SBUtils.__Global.LIntToPointer(Z, ref B, ref BS);
				WriteToOutput(B, 0, BS);
			}
			finally
			{
				SBMath.__Global.LDestroy(ref Y );
				SBMath.__Global.LDestroy(ref X );
				SBMath.__Global.LDestroy(ref P );
				SBMath.__Global.LDestroy(ref Z );
			}
		}
		public override long EstimateOutputSize(byte[] InBuffer, long InIndex, long InSize, TSBBuiltInPublicKeyOperation Operation)
		{
			// The size is the key length in bytes, so a 2048-bit key gives 256; it is returned for
			// every accepted operation whatever the input.
			int BS = KeyMaterial.Bits >> 3;
			// Signing operations are rejected before the key algorithm is checked.
			if (Operation == TSBBuiltInPublicKeyOperation.pkoVerify || Operation == TSBBuiltInPublicKeyOperation.pkoSign)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Not a signing algorithm");
			}
			if (KeyMaterial.Algorithm != 29703)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Bad key material");
			}
			// Input longer than the key length is refused for encrypt and decrypt; with a 256-byte
			// key, 257 bytes fail.
			if ((Operation == TSBBuiltInPublicKeyOperation.pkoEncrypt || Operation == TSBBuiltInPublicKeyOperation.pkoDecrypt) && InSize > BS)
			{
				throw new SBCryptoProvBuiltIn.EElBuiltInCryptoProviderError("Input too long");
			}
			return BS;
		}

		public override TElBuiltInPublicKeyCrypto.MetaClass GetMetaClass()
		{
			return TElBuiltInDHPublicKeyCrypto.MetaClass.instance;
		}

		/// <summary>
		/// The static helpers forward to the singleton MetaClass, so they return the same answers
		/// as the factory.
		/// </summary>
		protected static string GetDescription()
		{
			return TElBuiltInDHPublicKeyCrypto.MetaClass.instance.GetDescription();
		}

		protected static string GetName()
		{
			return TElBuiltInDHPublicKeyCrypto.MetaClass.instance.GetName();
		}

		protected static bool IsAlgorithmSupported(byte[] OID)
		{
			return TElBuiltInDHPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(OID);
		}

		protected static bool IsAlgorithmSupported(int Alg)
		{
			return TElBuiltInDHPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(Alg);
		}
	}
}

/*
 * Wraps a provider key object that holds a symmetric key's value, IV, algorithm and bit size, and
 * forwards those properties to it. The key is either created by the given or default provider, or
 * adopted along with its own provider, and Dispose hands it back through ReleaseKey. Load and Save
 * move the secret through the key's import and export; the stream form first checks the length
 * fields of a serialized record. MetaClass is a shared factory that builds instances and reports
 * the type.
 */
using System;
using System.Net.Mime;
using System.Runtime.InteropServices;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using SBSharedResource;

namespace SBSymmetricCrypto
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElSymmetricKeyMaterial : SBCustomCrypto.TElKeyMaterial
	{
		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public class MetaClass
		{
			/// <summary>
			/// The single shared instance, created once by the static constructor.
			/// </summary>
			internal static readonly TElSymmetricKeyMaterial.MetaClass instance;
			
			protected internal MetaClass()
			{
			}
			
			public static TElSymmetricKeyMaterial.MetaClass Instance 
			{
				get
				{
					return instance;
				}
			}
			
			static MetaClass()
			{
				instance = new TElSymmetricKeyMaterial.MetaClass();
			}
			
			public virtual Type ActualType
			{
				get 
				{
					return typeof(TElSymmetricKeyMaterial);
				}
			}

			/// <summary>
			/// These factory overloads forward to the matching constructors, so code holding a
			/// MetaClass can create key material without naming the class.
			/// </summary>
			public virtual object @new(SBCryptoProv.TElCustomCryptoKey Key, SBCryptoProv.TElCustomCryptoProvider Prov = null)
			{
				return new TElSymmetricKeyMaterial(Key, Prov);
			}

			public virtual object @new(SBCryptoProv.TElCustomCryptoProvider Prov = null)
			{
				return new TElSymmetricKeyMaterial(Prov);
			}

		}
		
		/// <summary>
		/// Windows CryptoAPI key and provider handles. Zero means none is held, and Reset releases
		/// any nonzero one.
		/// </summary>
		internal uint FWin32Handle;

		internal uint FWin32Prov;

		internal SBCryptoProv.TElCustomCryptoKey FKey;

		internal SBCryptoProv.TElCustomCryptoProvider FProvider;
		
		internal void SetKey(byte[] Value)
		{
			FKey.Value = Value;
		}

		internal void SetIV(byte[] Value)
		{
			FKey.IV = Value;
		}

		internal byte[] GetKey()
		{
			return FKey.Value;
		}

		internal byte[] GetIV()
		{
			return FKey.IV;
		}

		protected override int GetBits()
		{
			return FKey.Bits;
		}

		protected int GetAlgorithm()
		{
			return FKey.Algorithm;
		}

		protected void SetAlgorithm(int Value)
		{
			FKey.ChangeAlgorithm(Value);
		}

		protected void Reset()
		{
			if (FWin32Handle != 0)
			{
				// Each handle is zeroed after release, so a later Reset or Dispose skips it.
				SBWinCrypt.__Global.CryptDestroyKey(FWin32Handle);
				FWin32Handle = 0;
			}

			if (FWin32Prov != 0)
			{
				SBWinCrypt.__Global.CryptReleaseContext(FWin32Prov, 0);
				FWin32Prov = 0;
			}
		}

		/// <summary>
		/// When Disposing is set, native handles are released before the key goes back to its
		/// provider. Base Dispose runs even if that throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						Reset();
						if (FKey != null)
							FKey.CryptoProvider.ReleaseKey(ref FKey);
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
				
			
		public TElSymmetricKeyMaterial([DefaultParameterValue(null)]SBCryptoProv.TElCustomCryptoProvider Prov) : base()
		{
			FWin32Handle = 0;
			FWin32Prov = 0;
			if (Prov == null)
				Prov = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			
			// The key is created through the provider with fixed arguments, and FProvider keeps
			// the provider actually used.
			FKey = Prov.CreateKey(28706, 0, null);
			FProvider = Prov;
		}

		public TElSymmetricKeyMaterial(SBCryptoProv.TElCustomCryptoKey Key, [DefaultParameterValue(null)]SBCryptoProv.TElCustomCryptoProvider Prov) 
		: base()
		{
			FWin32Handle = 0;
			FWin32Prov = 0;
			// With no provider argument, the adopted key's own provider is kept.
			if (Prov == null)
				Prov = Key.CryptoProvider;

			FKey = Key;
			FProvider = Prov;
		}

		public override void Generate(int Bits)
		{
			FKey.Generate(Bits, null, null, null);
		}

		public virtual void GenerateIV(int Bits)
		{
			// Bits must be a whole number of bytes. For example, 128 gives a 16-byte random IV,
			// while 100 throws.
			if (Bits % 8 != 0)
				throw new EElSymmetricCryptoError("Invalid input block size");
			byte[] iV = new byte[0];
			SBUtils.__Global.SetLength(ref iV, Bits >> 3);
			SBUtils.__Global.SBRndGenerate(iV, 0, Bits >> 3);
			// The IV is assigned through the IV property, which stores it on the wrapped key.
			IV = iV;
		}

		public virtual void Load(byte[] Buffer, int Index, ref int Size)
		{
			FKey.ImportSecret(Buffer, Index, Size, null);
		}

		public virtual void Save(ref byte[] Buffer, int Index, ref int Size)
		{
			FKey.ExportSecret(ref Buffer, Index, ref Size, null);
		}
		
		public override void Load(Stream Stream, [DefaultParameterValue(0)]int Count)
		{
			long size;
			// A Count of zero means the rest of the stream from its current position.
			if (Count == 0)
				size = Stream.Length - Stream.Position;
			else
				size = (long)Count;

			// The record holds 4 header bytes with a big-endian name length in bytes 2 and 3, then
			// the name, a 2-byte big-endian value length, the value, and 32 more bytes, for 38 +
			// nameLen + valueLen in all. With nameLen 3 and valueLen 16, the reads take 4, then 5,
			// then 48 bytes, 57 in total. Each length is checked against the available size before
			// its bytes are read.
			if (size < 38)
				throw new EElSymmetricCryptoError("Invalid key format");

			byte[] Buffer = new byte[0];
			SBUtils.__Global.SetLength(ref Buffer, 4);
			Stream.Read(Buffer, 0, 4);
			int nameLen = Buffer[2] << 8 | Buffer[3];
			if ( size < 38 + nameLen) 
				throw new EElSymmetricCryptoError("Invalid key format");

			SBUtils.__Global.SetLength(ref Buffer, 6 + nameLen);
			Stream.Read(Buffer, 4, nameLen + 2);
			int valueLen = Buffer[4 + nameLen] << 8 | Buffer[5 + nameLen];
			if ( size < 38 + nameLen + valueLen )
				throw new EElSymmetricCryptoError("Invalid key format");

			SBUtils.__Global.SetLength(ref Buffer, 38 + nameLen + valueLen);
			Stream.Read(Buffer, 6 + nameLen, valueLen + 32);

			int l = 38 + nameLen + valueLen;
			// The whole record, header included, goes to the buffer Load, which imports it as the
			// secret.
			Load(Buffer, 0, ref l);
		}

		public override void Save(Stream Stream)
		{
			// The first Save, with an empty buffer and zero length, leaves the needed size in len.
			// The buffer is then sized, and the second call fills it.
			int len = 0;
			byte[] Buffer = new byte[0];
			Save(ref Buffer, 0, ref len);
			SBUtils.__Global.SetLength(ref Buffer, len);
			Save(ref Buffer, 0, ref len);
			Stream.Write(Buffer, 0, len);
		}
		
		public bool ImportEncryptedSymmetricKeyWin32(byte[] EncryptedKey,
			int SymAlgorithm, int PKAlgorithm, byte[] SymAlgParams, uint hProv, uint hUserKey)
		{
			return false;
		}
		/// <summary>
		/// Returns the shared MetaClass singleton rather than a new object.
		/// </summary>
		public virtual MetaClass GetMetaClass()
		{
			return (MetaClass.Instance);
		}





		public byte[] Key
		{
			get
			{
				return GetKey();
			}
			set
			{
				SetKey(value);
			}
		}

		public byte[] IV
		{
			get
			{
				return GetIV();
			}
			set
			{
				SetIV(value);
			}
		}

		public int Algorithm
		{
			get
			{
				return GetAlgorithm();
			}
			set
			{
				SetAlgorithm(value);
			}
		}

		
		
		
	}
}

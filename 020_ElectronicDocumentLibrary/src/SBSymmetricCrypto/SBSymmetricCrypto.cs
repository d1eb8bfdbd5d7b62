/*
 * Wraps a crypto provider's symmetric cipher contexts behind one object that encrypts and decrypts
 * byte ranges and streams. The algorithm is chosen by integer ID or by OID at construction and
 * checked against the provider. In every lookup made without a context, and in context creation, a
 * non-empty OID wins over the ID. Calls must run InitializeEncryption or InitializeDecryption,
 * then any number of update calls, then the matching finalize call, all sharing the FContext the
 * initializer creates; the buffer and stream methods run this sequence themselves. Each class
 * keeps a MetaClass singleton that acts as its factory and hosts the static lookups.
 */
using System;
using System.Runtime.InteropServices;

namespace SBSymmetricCrypto
{
	/// <summary>
	/// Holds one algorithm choice, mode, padding, key material and optional provider, and creates a
	/// provider context only when an encryption or decryption pass starts; Dispose releases that
	/// context.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
	public class TElSymmetricCrypto : SBCustomCrypto.TElCustomCrypto
	{
		[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
		public class MetaClass
		{
			internal static readonly TElSymmetricCrypto.MetaClass instance;
			public static TElSymmetricCrypto.MetaClass Instance
			{
				get
				{
					return instance;
				}
			}			
			
			/// <summary>
			/// The static constructor creates the single instance before Instance is first read.
			/// </summary>
			static MetaClass()
			{
				instance = new SBSymmetricCrypto.TElSymmetricCrypto.MetaClass();
			}
			
			protected internal MetaClass():base()
			{
			}
			
			public virtual Type ActualType
			{
				get
				{
					return typeof(TElSymmetricCrypto);
				}
			}
			
			/// <summary>
			/// Calls the parameterless constructor, which throws for this base type, so only a
			/// subclass override of this overload yields an object.
			/// </summary>
			public virtual object @new()
			{
				return new TElSymmetricCrypto();
			}
			
			public virtual object @new([Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSymmetricCrypto(Mode, CryptoProvider);
			}
			
			public virtual object @new(byte[] AlgOID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSymmetricCrypto(AlgOID, Mode, CryptoProvider);
			}
			
			public virtual object @new(int AlgID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSymmetricCrypto(AlgID, Mode, CryptoProvider);
			}
			
			/// <summary>
			/// Asks the provider for the default key size and the block size, passing 0 for the
			/// mode and an empty parameter buffer; a null provider falls back to the default
			/// provider.
			/// </summary>
			protected internal virtual void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				if (CryptoProvider == null)
				{
					CryptoProvider = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
				}
				
				KeyLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(CryptoProvider.GetAlgorithmProperty(OID, SBUtils.__Global.EmptyBuffer, 0, SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
				BlockLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(CryptoProvider.GetAlgorithmProperty(OID, SBUtils.__Global.EmptyBuffer, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			
			protected internal virtual void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				if (CryptoProvider == null)
				{
					CryptoProvider = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
				}
				
				KeyLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(CryptoProvider.GetAlgorithmProperty(AlgID, 0, SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
				BlockLen = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(CryptoProvider.GetAlgorithmProperty(AlgID, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			
			/// <summary>
			/// Same null-provider fallback. It passes 0 for the mode, while the constructors pass
			/// the requested mode, so a true result here does not prove support for a particular
			/// mode.
			/// </summary>
			protected internal virtual bool IsAlgorithmSupported(byte[] AlgOID, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				if (CryptoProvider == null)
				{
					CryptoProvider = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
				}
				
				return CryptoProvider.IsAlgorithmSupported(AlgOID, SBUtils.__Global.EmptyBuffer, 0);
			}
			
			protected internal virtual bool IsAlgorithmSupported(int AlgID, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				if (CryptoProvider == null)
				{
					CryptoProvider = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
				}
				
				return CryptoProvider.IsAlgorithmSupported(AlgID, 0);
			}
		}

		/// <summary>
		/// InitializeEncryption and InitializeDecryption read its FKey, so it must be set before
		/// either runs; its FProvider is the second choice in GetSuitableCryptoProvider.
		/// </summary>
		internal TElSymmetricKeyMaterial FKeyMaterial;	
		/// <summary>
		/// Handler chain read by DoProgress.
		/// </summary>
		internal SBUtils.TSBProgressEvent FOnProgress;	
		internal SBCryptoProv.TElCustomCryptoProvider FCryptoProvider;	
		/// <summary>
		/// Used only when FAlgOID is empty. The OID constructor and the mode-only constructor both
		/// store 32767 here.
		/// </summary>
		internal int FAlgID;	
		/// <summary>
		/// A non-empty value takes precedence over FAlgID in every provider lookup and in context
		/// creation.
		/// </summary>
		internal byte[] FAlgOID;	
		/// <summary>
		/// Converted to the provider's mode value on each use; EstimatedOutputSize reads this field
		/// directly, not GetMode.
		/// </summary>
		internal TSBSymmetricCryptoMode FMode;	
		/// <summary>
		/// Null until InitializeEncryption or InitializeDecryption, and overwritten by each of
		/// them; once set, the size, mode, padding and stream-cipher getters read it instead of
		/// asking the provider.
		/// </summary>
		internal SBCryptoProv.TElCustomCryptoContext FContext;	
		/// <summary>
		/// Init sets PKCS5; each Initialize call copies this value into the new context.
		/// </summary>
		internal TSBSymmetricCipherPadding FPadding;
		
		internal TSBSymmetricCryptoMode GetMode()
		{
			// Reads the mode from the active context when there is one, otherwise the stored mode.
			if (FContext == null)
			{
				return FMode;
			}
			
			return __Global.ConvertSymmetricCryptoMode(FContext.Mode);
		}
		
		/// <summary>
		/// Without a context, queries the provider for the OID, or for the ID when the OID is
		/// empty, using the stored mode converted to the provider's value.
		/// </summary>
		internal int GetBlockSize()
		{
			int Result = 0;
			
			if (FContext != null)
			{
				Result = FContext.BlockSize;
			}
			else if (SBUtils.__Global.GetLengthInt(FAlgOID) > 0)
			{
				Result = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgOID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(FMode), SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			else
			{
				Result = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgID, __Global.ConvertSymmetricCryptoMode(FMode), SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			
			return Result;
		}
		
		/// <summary>
		/// Same lookup order as GetBlockSize. It returns the algorithm's default key size, not the
		/// length of any key material that has been set.
		/// </summary>
		internal int GetKeySize()
		{
			int Result = 0;
			
			if (FContext != null)
			{
				Result = FContext.KeySize;
			}
			else if (SBUtils.__Global.GetLengthInt(FAlgOID) > 0)
			{
				Result = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgOID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(FMode), SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
			}
			else
			{
				Result = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgID, __Global.ConvertSymmetricCryptoMode(FMode), SBCryptoProv.__Global.SB_ALGPROP_DEFAULT_KEY_SIZE), 0);
			}
			
			return Result;
		}
		
		internal TSBSymmetricCipherPadding GetPadding()
		{
			TSBSymmetricCipherPadding Result;
			
			if (FContext != null)
			{
				Result = __Global.ConvertSymmetricCipherPadding(FContext.Padding);
			}
			else
			{
				Result = FPadding;
			}
			
			return Result;
		}
		
		/// <summary>
		/// While a context exists, only the context's padding changes and FPadding keeps its old
		/// value, so the next InitializeEncryption or InitializeDecryption applies that older
		/// FPadding again.
		/// </summary>
		internal void SetPadding(TSBSymmetricCipherPadding Value)
		{
			if (FContext != null)
			{
				FContext.Padding = __Global.ConvertSymmetricCipherPadding(Value);
			}
			else
			{
				FPadding = Value;
			}
		}

		public int AlgID
		{
			get
			{
				return FAlgID;
			}
		}
		
		public TElSymmetricKeyMaterial KeyMaterial
		{
			get
			{
				return FKeyMaterial;
			}
			set
			{
				SetKeyMaterial(value);
			}
		}
		
		public TSBSymmetricCryptoMode Mode
		{
			get
			{
				return GetMode();
			}
		}
		
		public int BlockSize
		{
			get
			{
				return GetBlockSize();
			}
		}
		
		public int KeySize
		{
			get
			{
				return GetKeySize();
			}
		}
		
		public TSBSymmetricCipherPadding Padding
		{
			get
			{
				return GetPadding();
			}
			set
			{
				SetPadding(value);
			}
		}
		
		public bool IsStreamCipher
		{
			get
			{
				return GetNetIsStreamCipher();
			}
		}
		
		public SBCryptoProv.TElCustomCryptoProvider CryptoProvider
		{
			get
			{
				return FCryptoProvider;
			}
			set
			{
				FCryptoProvider = value;
			}
		}
		
		public event SBUtils.TSBProgressEvent OnProgress
		{
			add
			{
				FOnProgress = (SBUtils.TSBProgressEvent)Delegate.Combine(FOnProgress, value);
			}
			remove
			{
				FOnProgress = (SBUtils.TSBProgressEvent)Delegate.Remove(FOnProgress, value);
			}
		}
		
		/// <summary>
		/// Handlers receive a cancel flag that starts as false; the method returns its negation, so
		/// true means continue. With no handler it returns true. Every caller throws "Interrupted
		/// by user" on false.
		/// </summary>
		protected bool DoProgress(long Total, long Current)
		{
			bool Result = false;
			
			if (FOnProgress != null)
			{
				FOnProgress(this, Total, Current, ref Result);
			}
			
			return !Result;
		}
		
		/// <summary>
		/// Only stores the reference; an existing context keeps the key it was created with until
		/// the next Initialize call.
		/// </summary>
		protected virtual void SetKeyMaterial(TElSymmetricKeyMaterial Material)
		{
			FKeyMaterial = Material;
		}
		
		/// <summary>
		/// Compares the algorithm class from the context, or from the provider for the OID or ID,
		/// with 2.
		/// </summary>
		protected virtual bool GetNetIsStreamCipher()
		{
			bool Result = false;
			
			if (FContext != null)
			{
				Result = FContext.AlgorithmClass == 2;
			}
			else if (SBUtils.__Global.GetLengthInt(FAlgOID) > 0)
			{
				Result = GetSuitableCryptoProvider().GetAlgorithmClass(FAlgOID, SBUtils.__Global.EmptyBuffer) == 2;
			}
			else
			{
				Result = GetSuitableCryptoProvider().GetAlgorithmClass(FAlgID) == 2;
			}
			
			return Result;
		}
		
		/// <summary>
		/// Upper bound for a whole Encrypt or Decrypt call, used to answer size queries and to
		/// reject small buffers. Stream ciphers, CFB8 and CTR return the input size. PKCS5
		/// encryption rounds up to the next whole block and always adds at least one byte: with a
		/// 16-byte block, 20 gives 20 + (16 - 4) = 32, and 32 gives 48. Decryption returns the
		/// input size for both paddings. Any other padding throws.
		/// </summary>
		protected int EstimatedOutputSize(int InputSize, bool Encrypt)
		{
			int Result = 0;
			
			if (IsStreamCipher)
			{
				Result = InputSize;
				
				return Result;
			}
			
			if ((FMode == TSBSymmetricCryptoMode.cmCFB8) || (FMode == TSBSymmetricCryptoMode.cmCTR))
			{
				Result = InputSize;
				
				return Result;
			}
			
			// Unlike GetBlockSize, the provider queries below pass 0 instead of the converted
			// mode.
			int BlockSize = 0;
			
			if (FContext != null)
			{
				BlockSize = FContext.BlockSize;
			}
			else if (SBUtils.__Global.GetLengthInt(FAlgOID) > 0)
			{
				BlockSize = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgOID, SBUtils.__Global.EmptyBuffer, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			else
			{
				BlockSize = SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(GetSuitableCryptoProvider().GetAlgorithmProperty(FAlgID, 0, SBCryptoProv.__Global.SB_ALGPROP_BLOCK_SIZE), 0);
			}
			
			if (Encrypt)
			{
				if (Padding == TSBSymmetricCipherPadding.cpPKCS5)
				{
					Result = InputSize + (BlockSize - (InputSize % BlockSize));
				}
				else if (Padding == TSBSymmetricCipherPadding.cpNone)
				{
					Result = InputSize;
				}
				else
				{
					throw new EElSymmetricCryptoError("Internal exception");
				}
			}
			else
			{
				if (Padding == TSBSymmetricCipherPadding.cpPKCS5)
				{
					Result = InputSize;
				}
				else if (Padding == TSBSymmetricCipherPadding.cpNone)
				{
					Result = InputSize;
				}
				else
				{
					throw new EElSymmetricCryptoError("Internal exception");
				}
			}
			
			return Result;
		}
		
		/// <summary>
		/// Runs at the end of each constructor that completes, so PKCS5 is the padding until
		/// Padding is set.
		/// </summary>
		protected virtual void Init()
		{
			FPadding = TSBSymmetricCipherPadding.cpPKCS5;
		}
		
		/// <summary>
		/// The context is released through the provider that created it, which takes FContext by
		/// reference. The base Dispose runs in finally, so it still runs if the release throws. The
		/// whole body is skipped when IsDisposed is already true.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!IsDisposed)
			{
				try
				{
					if (Disposing)
					{
						if (FContext != null && FContext.CryptoProvider != null)
						{
							FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
						}
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		/// <summary>
		/// Provider resolution used by every operation: the explicit CryptoProvider, else the key
		/// material's provider, else the default provider. It is re-evaluated on each call, so keep
		/// CryptoProvider and KeyMaterial unchanged between an Initialize call and its update and
		/// finalize calls.
		/// </summary>
		protected virtual SBCryptoProv.TElCustomCryptoProvider GetSuitableCryptoProvider()
		{
			SBCryptoProv.TElCustomCryptoProvider Result;
			
			if (FCryptoProvider != null)
			{
				Result = FCryptoProvider;
			}
			else if (FKeyMaterial != null && FKeyMaterial.FProvider != null)
			{
				Result = FKeyMaterial.FProvider;
			}
			else
			{
				Result = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			}
			
			return Result;
		}
		
		/// <summary>
		/// FCryptoProvider is stored first so the support check uses the caller's provider. An ID
		/// the provider rejects for the requested mode throws before the other fields are assigned.
		/// </summary>
		public TElSymmetricCrypto(int AlgID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base()
		{
			FCryptoProvider = CryptoProvider;
			
			if (!GetSuitableCryptoProvider().IsAlgorithmSupported(AlgID, __Global.ConvertSymmetricCryptoMode(Mode)))
			{
				throw new EElSymmetricCryptoError(string.Format("Unsupported algorithm {0}", AlgID));
			}
			
			FAlgID = AlgID;
			FMode = Mode;
			FAlgOID = SBUtils.__Global.EmptyBuffer;
			Init();
		}
		
		/// <summary>
		/// Same order as the ID constructor. The error message renders the OID as text through
		/// OIDToStr.
		/// </summary>
		public TElSymmetricCrypto(byte[] AlgOID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base()
		{
			FCryptoProvider = CryptoProvider;
			
			if (!GetSuitableCryptoProvider().IsAlgorithmSupported(AlgOID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(Mode)))
			{
				throw new EElSymmetricCryptoError(string.Format("Unsupported algorithm ({0})", SBUtils.__Global.OIDToStr(AlgOID)));
			}
			
			// Lookups never use this value, because FAlgOID is non-empty on this path.
			FAlgID = 32767;
			FMode = Mode;
			FAlgOID = AlgOID;
			Init();
		}
		
		/// <summary>
		/// Mode-only constructor for subclasses that assign their algorithm afterwards. A stream
		/// cipher gets cmDefault; otherwise cmDefault becomes CBC. No provider support check runs
		/// on this path.
		/// </summary>
		public TElSymmetricCrypto([Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base()
		{
			FCryptoProvider = CryptoProvider;
			
			if (IsStreamCipher)
			{
				FMode = TSBSymmetricCryptoMode.cmDefault;
			}
			else
			{
				if (Mode == TSBSymmetricCryptoMode.cmDefault)
				{
					Mode = TSBSymmetricCryptoMode.cmCBC;
				}
				
				FMode = Mode;
			}
			
			FKeyMaterial = null;
			FAlgOID = SBUtils.__Global.EmptyBuffer;
			FAlgID = 32767;
			
			Init();
		}
		
		/// <summary>
		/// Always throws, so subclasses must chain to another constructor, as
		/// TElRabbitSymmetricCrypto's parameterless constructor does.
		/// </summary>
		public TElSymmetricCrypto():base()
		{
			throw new EElSymmetricCryptoError("This constructor is pure virtual, please use another one");
		}
		
		/// <summary>
		/// Creates a new encryption context for the OID, or for the ID when the OID is empty, keyed
		/// by FKeyMaterial.FKey, and then applies FPadding to it. FKeyMaterial must be non-null.
		/// </summary>
		public virtual void InitializeEncryption()
		{
			if (SBUtils.__Global.GetLengthInt(FAlgOID) == 0)
			{
				FContext = GetSuitableCryptoProvider().EncryptInit(FAlgID, __Global.ConvertSymmetricCryptoMode(FMode), FKeyMaterial.FKey, null, null, null);
			}
			else
			{
				FContext = GetSuitableCryptoProvider().EncryptInit(FAlgOID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(FMode), FKeyMaterial.FKey, null, null, null);
			}
			
			FContext.Padding = __Global.ConvertSymmetricCipherPadding(FPadding);
		}
		
		/// <summary>
		/// Mirror of InitializeEncryption that builds a decryption context.
		/// </summary>
		public virtual void InitializeDecryption()
		{
			if (SBUtils.__Global.GetLengthInt(FAlgOID) == 0)
			{
				FContext = GetSuitableCryptoProvider().DecryptInit(FAlgID, __Global.ConvertSymmetricCryptoMode(FMode), FKeyMaterial.FKey, null, null, null);
			}
			else
			{
				FContext = GetSuitableCryptoProvider().DecryptInit(FAlgOID, SBUtils.__Global.EmptyBuffer, __Global.ConvertSymmetricCryptoMode(FMode), FKeyMaterial.FKey, null, null, null);
			}

			FContext.Padding = __Global.ConvertSymmetricCipherPadding(FPadding);
		}
		
		/// <summary>
		/// One-shot encryption of InSize bytes from InIndex. An OutSize of 0 is a size query: the
		/// estimate is returned and nothing else happens. Otherwise OutSize is the capacity and
		/// must be at least the estimate. Input goes through EncryptUpdate in chunks of at most
		/// 65536 bytes with a progress call after each; for example, 150000 bytes become 65536,
		/// 65536 and 18928. On return OutSize holds the total number of bytes written.
		/// </summary>
		public void Encrypt(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			int EstSec = EstimatedOutputSize(InSize, true);
			
			if (OutSize == 0)
			{
				OutSize = EstSec;
				
				return;
			}
			
			if (OutSize < EstSec)
			{
				throw new EElSymmetricCryptoError("Output buffer too small");
			}
			
			InitializeEncryption();
			
			int XInIndex = InIndex;
			int XOutIndex = OutIndex;
			int BytesProcessed = InSize;
			
			while (InSize > 0)
			{
				int BytesCrypted = (int)SBUtils.__Global.Min(65536, InSize);
				// Each chunk is offered the capacity still left. The update returns the bytes it
				// wrote in XOutSize, which advances the output index and shrinks the remaining
				// capacity.
				int XOutSize = OutSize;
				
				EncryptUpdate(InBuffer, XInIndex, BytesCrypted, ref OutBuffer, XOutIndex, ref XOutSize);

				XInIndex += BytesCrypted;
				XOutIndex += XOutSize;
				InSize -= BytesCrypted;
				OutSize -= XOutSize;

				if (!DoProgress(BytesProcessed, BytesProcessed - InSize))
				{
					throw new EElSymmetricCryptoError("Interrupted by user");
				}
			}
			
			// Finalization writes after the update output, into the remaining capacity. Adding its
			// count makes OutSize the distance from OutIndex to the end of the written data.
			FinalizeEncryption(ref OutBuffer, XOutIndex, ref OutSize);
			
			XOutIndex += OutSize;
			OutSize = XOutIndex - OutIndex;
		}
		
		/// <summary>
		/// Encrypts from the input's current position to its end using 16384-byte buffers. Progress
		/// is reported before the loop with 0 done, after each chunk, and after finalization. An
		/// abort throws after part of the output may already have been written.
		/// </summary>
		public void Encrypt(System.IO.Stream InStream, System.IO.Stream OutStream)
		{
			long BytesToProcess = InStream.Length - InStream.Position;
			long BytesProcessed = 0;
			
			byte[] InBuffer = null;
			SBUtils.__Global.SetLength(ref InBuffer, 64 * 256);

			byte[] OutBuffer = null;
			SBUtils.__Global.SetLength(ref OutBuffer, 64 * 256);
			
			InitializeEncryption();

			if (!DoProgress(BytesToProcess + BytesProcessed, BytesProcessed))
			{
				throw new EElSymmetricCryptoError("Interrupted by user");
			}
			
			while (BytesToProcess > 0)
			{
				// BytesToProcess drops by the count actually read, so a short read only leads to
				// another pass.
				int BytesRead = InStream.Read(InBuffer, 0, (int)SBUtils.__Global.Min(64 * 256, BytesToProcess));
				BytesToProcess = BytesToProcess - BytesRead;
				
				// Capacity of OutBuffer for the update, which replaces it with the bytes produced;
				// only a positive count is written.
				int BytesCrypted = 64 * 256;

				EncryptUpdate(InBuffer, 0, BytesRead, ref OutBuffer, 0, ref BytesCrypted);
				
				if (BytesCrypted > 0)
				{
					OutStream.Write(OutBuffer, 0, BytesCrypted);
				}
				
				BytesProcessed += BytesRead;
				
				if (!DoProgress(BytesToProcess + BytesProcessed, BytesProcessed))
				{
					throw new EElSymmetricCryptoError("Interrupted by user");
				}
			}
			
			int LastBytesCrypted = 64 * 256;

			FinalizeEncryption(ref OutBuffer, 0, ref LastBytesCrypted);
			
			if (LastBytesCrypted > 0)
			{
				OutStream.Write(OutBuffer, 0, LastBytesCrypted);
			}
			
			// Total equal to Current marks completion after the last output is written.
			if (!DoProgress((Int64)BytesProcessed, (Int64)BytesProcessed))
			{
				throw new EElSymmetricCryptoError("Interrupted by user");
			}
		}
		
		/// <summary>
		/// Needs the FContext from InitializeEncryption. OutSize goes in as the capacity and comes
		/// back as the bytes written.
		/// </summary>
		public void EncryptUpdate(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			GetSuitableCryptoProvider().EncryptUpdate(FContext, InBuffer, InIndex, InSize, ref OutBuffer, OutIndex, ref OutSize, null, null, null);
		}
		
		/// <summary>
		/// Flushes the context through the same provider resolution as the updates, with the same
		/// OutSize convention.
		/// </summary>
		public virtual void FinalizeEncryption(ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			GetSuitableCryptoProvider().EncryptFinal(FContext, ref OutBuffer, OutIndex, ref OutSize, null, null, null);
		}
		
		/// <summary>
		/// Same size-query and capacity rules as the buffer Encrypt, but the whole input goes to
		/// one DecryptUpdate, with no chunking and no progress calls.
		/// </summary>
		public void Decrypt(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			int EstSec = EstimatedOutputSize(InSize, false);
			
			if (OutSize == 0)
			{
				OutSize = EstSec;
				
				return;
			}
			
			if (OutSize < EstSec)
			{
				throw new EElSymmetricCryptoError("Output buffer too small");
			}
			
			InitializeDecryption();
			
			// TempSize carries the full capacity into the update and returns the bytes written.
			// The finalize call gets the remaining capacity at the offset after that output, and
			// its count is then added back. Example: capacity 48, update writes 32, finalize gets
			// 16 at OutIndex + 32 and writes 12, so OutSize ends at 44.
			int TempSize = OutSize;
			
			DecryptUpdate(InBuffer, InIndex, InSize, ref OutBuffer, OutIndex, ref TempSize);
			
			OutSize -= TempSize;
			
			FinalizeDecryption(ref OutBuffer, OutIndex + TempSize, ref OutSize);
			
			OutSize = OutSize + TempSize;
		}

		/// <summary>
		/// An InCount of 0 means everything from the current position to the end. A positive
		/// InCount is capped at what remains, so 100 with 40 bytes left gives 40. The loop mirrors
		/// the stream Encrypt, including the buffer sizes and progress calls.
		/// </summary>
		public void Decrypt(System.IO.Stream InStream, System.IO.Stream OutStream, [Optional, DefaultParameterValue(0)] int InCount)
		{
			long BytesToProcess;

			if (InCount == 0)
			{
				BytesToProcess = InStream.Length - InStream.Position;
			}
			else
			{
				BytesToProcess = SBUtils.__Global.Min(InCount, InStream.Length - InStream.Position);
			}
							
			byte[] InBuffer = null;
			SBUtils.__Global.SetLength(ref InBuffer, 64 * 256);

			byte[] OutBuffer = null;
			SBUtils.__Global.SetLength(ref OutBuffer, 64 * 256);
			
			long BytesProcessed = 0;
			
			InitializeDecryption();
			
			if (!DoProgress(BytesToProcess + BytesProcessed, BytesProcessed))
			{
				throw new EElSymmetricCryptoError("Interrupted by user");
			}

			while (BytesToProcess > 0)
			{
				int BytesRead = InStream.Read(InBuffer, 0, (int)SBUtils.__Global.Min(64 * 256, BytesToProcess));
				BytesToProcess = BytesToProcess - BytesRead;
				
				int BytesCrypted = 64 * 256;
				
				DecryptUpdate(InBuffer, 0, BytesRead, ref OutBuffer, 0, ref BytesCrypted);
				
				if (BytesCrypted > 0)
				{
					OutStream.Write(OutBuffer, 0, BytesCrypted);
				}
				
				BytesProcessed += BytesRead;
				
				if (!DoProgress(BytesToProcess + BytesProcessed, BytesProcessed))
				{
					throw new EElSymmetricCryptoError("Interrupted by user");
				}
			}
			
			int LastBytesCrypted = 64 * 256;

			FinalizeDecryption(ref OutBuffer, 0, ref LastBytesCrypted);
			
			if (LastBytesCrypted > 0)
			{
				OutStream.Write(OutBuffer, 0, LastBytesCrypted);
			}
			
			if (!DoProgress((Int64)BytesProcessed, (Int64)BytesProcessed))
			{
				throw new EElSymmetricCryptoError("Interrupted by user");
			}
		}
		
		/// <summary>
		/// Needs the FContext from InitializeDecryption; OutSize follows the same in/out convention
		/// as EncryptUpdate.
		/// </summary>
		public void DecryptUpdate(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			GetSuitableCryptoProvider().DecryptUpdate(FContext, InBuffer, InIndex, InSize, ref OutBuffer, OutIndex, ref OutSize, null, null, null);
		}
		
		/// <summary>
		/// Decrypts through the key material's Win32 key handle instead of FContext. CryptDecrypt
		/// works in place, so the input bytes at InIndex are overwritten with plaintext and XInSize
		/// returns the plaintext length; those bytes are then copied to OutBuffer. The Final
		/// argument is 0, so the data is not treated as the last block. The array stays pinned only
		/// for the native call, and a zero status throws with the last Win32 error code.
		/// </summary>
		public void DecryptUpdateWin32(byte[] InBuffer, int InIndex, int InSize, ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			uint XInSize = (uint)InSize;
			GCHandle Handle = GCHandle.Alloc(InBuffer, GCHandleType.Pinned);
			
			uint Status;
			
			try
			{
				Status = SBWinCrypt.__Global.CryptDecrypt(FKeyMaterial.FWin32Handle, 0, 0, 0, Marshal.UnsafeAddrOfPinnedArrayElement(InBuffer, InIndex), ref XInSize);
			}
			finally
			{
				Handle.Free();
			}

			if (Status != 0)
			{
				SBUtils.__Global.Move(InBuffer, InIndex, OutBuffer, OutIndex, (int)XInSize);
				OutSize = (int)XInSize;
			}
			else
			{
				throw new EElSymmetricCryptoError(string.Format("Crypto provider error {0}", Marshal.GetLastWin32Error()));
			}
		}

		/// <summary>
		/// Completes the pass through the same provider resolution as DecryptUpdate.
		/// </summary>
		public virtual void FinalizeDecryption(ref byte[] OutBuffer, int OutIndex, ref int OutSize)
		{
			GetSuitableCryptoProvider().DecryptFinal(FContext, ref OutBuffer, OutIndex, ref OutSize, null, null, null);
		}
		
		/// <summary>
		/// Virtual, so a base-typed reference returns the MetaClass of the object's actual class.
		/// </summary>
		public virtual TElSymmetricCrypto.MetaClass GetMetaClass()
		{
			return TElSymmetricCrypto.MetaClass.Instance;
		}
		
		/// <summary>
		/// These static helpers always dispatch through TElSymmetricCrypto.MetaClass.Instance,
		/// whatever class calls them.
		/// </summary>
		protected static void GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
		{
			TElSymmetricCrypto.MetaClass.Instance.GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen, CryptoProvider);
		}
		
		protected static void GetDefaultKeyAndBlockLengths(int AlgID, ref int KeyLen, ref int BlockLen, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
		{
			TElSymmetricCrypto.MetaClass.Instance.GetDefaultKeyAndBlockLengths(AlgID, ref KeyLen, ref BlockLen, CryptoProvider);
		}
		
		protected static bool IsAlgorithmSupported(byte[] AlgOID, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
		{
			return TElSymmetricCrypto.MetaClass.Instance.IsAlgorithmSupported(AlgOID, CryptoProvider);
		}
		
		protected static bool IsAlgorithmSupported(int AlgID, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
		{
			return TElSymmetricCrypto.MetaClass.Instance.IsAlgorithmSupported(AlgID, CryptoProvider);
		}
	}
	
	/// <summary>
	/// Assigns algorithm ID 28705 in its parameterless and mode-only constructors; its other
	/// constructors forward unchanged.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
	public class TElRabbitSymmetricCrypto : TElSymmetricCrypto
	{
		/// <summary>
		/// Overrides every factory member, so code working through the base MetaClass type creates
		/// TElRabbitSymmetricCrypto objects.
		/// </summary>
		[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
		public class MetaClass : TElSymmetricCrypto.MetaClass
		{
			internal static readonly TElRabbitSymmetricCrypto.MetaClass instance;
			public static new TElRabbitSymmetricCrypto.MetaClass Instance
			{
				get
				{
					return instance;
				}
			}			
			
			static MetaClass()
			{
				instance = new SBSymmetricCrypto.TElRabbitSymmetricCrypto.MetaClass();
			}
			
			protected internal MetaClass():base()
			{
			}
			
			public override Type ActualType
			{
				get
				{
					return typeof(TElRabbitSymmetricCrypto);
				}
			}
			
			public override object @new([Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElRabbitSymmetricCrypto(Mode, CryptoProvider);
			}
			
			public override object @new(byte[] AlgOID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElRabbitSymmetricCrypto(AlgOID, Mode, CryptoProvider);
			}
			
			public override object @new(int AlgID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider)
			{
				return new TElRabbitSymmetricCrypto(AlgID, Mode, CryptoProvider);
			}
			
			public override object @new()
			{
				return new TElRabbitSymmetricCrypto();
			}
		}
		
		/// <summary>
		/// Chains to the ID constructor, so the provider support check runs and construction throws
		/// if the provider lacks this ID.
		/// </summary>
		public TElRabbitSymmetricCrypto():base(28705, TSBSymmetricCryptoMode.cmDefault, null)
		{
		}
		
		public TElRabbitSymmetricCrypto(int AlgID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base(AlgID, Mode, CryptoProvider)
		{
		}
		
		public TElRabbitSymmetricCrypto(byte[] AlgOID, [Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base(AlgOID, Mode, CryptoProvider)
		{
		}
		
		/// <summary>
		/// The base mode-only constructor picked the mode before FAlgID held this ID, so the
		/// stream-cipher check is repeated here and resets FMode to cmDefault when it is true.
		/// Otherwise the CBC default set by the base stays. No support check runs on this path.
		/// </summary>
		public TElRabbitSymmetricCrypto([Optional, DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, [Optional, DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider):base(Mode, CryptoProvider)
		{
			FAlgID = 28705;
			
			if (IsStreamCipher)
			{
				FMode = TSBSymmetricCryptoMode.cmDefault;
			}
		}
		
		public override TElSymmetricCrypto.MetaClass GetMetaClass()
		{
			return TElRabbitSymmetricCrypto.MetaClass.Instance;
		}
	}
}

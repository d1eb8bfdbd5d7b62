/*
 * Holds an ElGamal key for the built-in crypto provider as four byte arrays, FP, FG, FY and FX,
 * plus flags that say whether the public part and the secret part are present. Generate fills all
 * four arrays from SBElgamal's generator. SetKeyProp replaces one array and recomputes the flags
 * through Invalidate, while Reset and ClearSecret empty them. PrepareForEncryption and
 * PrepareForSigning convert the arrays to TLInt values and start an asynchronous computation on
 * the global calculator, keeping its token in FToken; only one preparation can be active until
 * CancelPreparation frees that token. MetaClass is a singleton that reports this type and builds
 * new instances for a given provider.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using Org.Mentalis.Security.Cryptography;
using Org.Mentalis.Security.Certificates;
using SBAppleSystemProv;
using QUABELIO;
using SBASN1Tree;
using SBAuthorityKeyIdentifier;
using SBBigIntegerMath;
using SBCAdES;
using SBCertValidation;
using SBCMS;
using SBConstants;
using SBCRLStorage;
using SBCustomCertStorage;
using SBDateTime;
using SBDHDigestPKI;
using SBDigestPKI;
using SBDSAPKI;
using SBECCPKI;
using SBEncryptedCMS;
using SBFortezzaConstants;
using SBFortezzaKeys;
using SBFortezzaProv;
using SBLDAPUtils;
using SBMSTrustProv;
using SBNCryptProv;
using SBOCSPClient;
using SBOID;
using SBPFX;
using SBPKCS10;
using SBPKCS15;
using SBPKCS7;
using SBPKCS8;
using SBPKCS9;
using SBPKIAsync;
using SBPrivateKeyAlgorithms;
using SBRandom;
using SBRC2;
using SBRSA;
using SBRSAPKI;
using SBSHA;
using SBSMIME;
using SBSMIMECrypto;
using SBSMIMEUtils;
using SBStrUtils;
using SBSubjectKeyIdentifier;
using SBTimestampingClient;
using SBTimestampRequest;
using SBTimestampResponse;
using SBTree;
using SBUtils;
using SBWindowsCryptoProv;
using SBX509;
using SBX509Custom;
using SBX509Extensions;
using SBX509Ex;
using SBX509KeyUsage;
using SBXMLBinAlg;
using SBXMLDefs;
using SBXMLEnc;
using SBXMLSec;
using SBUnicode;
using SBCryptoProv;
using SBCryptoProvBuiltIn;
using SBRDN;
using SBMD5;
using SBHashFunction;
using SBMath;
using SBSS;
using SBCrypto;
using SBDH;
using SBDSA;
using SBElgamal;
using SBECC;
using SBCES;
using SBHMAC;
using SBPEM;
using SBPGP;
using static SBUtils.__Global;
using static SBMath.__Global;
using static SBCryptoProv.__Global;
using static SBPKIAsync.__Global;


namespace SBCryptoProvBuiltInPKI
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	#pragma warning disable 1591
	
	internal class TElBuiltInElgamalCryptoKey : TElBuiltInCryptoKey
	{
		
		/// <summary>
		/// Key values as byte arrays, each identified by the key property it is read and written
		/// under in GetKeyProp and SetKeyProp; the length of FP also sets the reported bit size.
		/// </summary>
		internal byte[] FP;
		internal byte[] FG;
		internal byte[] FY;
		internal byte[] FX;
		/// <summary>
		/// FPublicKey requires FP, FG and FY to be non-empty, and FSecretKey additionally requires
		/// FX (see Invalidate); Generate sets both flags, and Reset clears both.
		/// </summary>
		internal bool FPublicKey;
		internal bool FSecretKey;
		/// <summary>
		/// Token of the asynchronous operation started by a Prepare call; a non-null value means a
		/// preparation is active, and FReleaseToken records that it was prepared with MultiUse
		/// false.
		/// </summary>
		internal TElPublicKeyComputationToken FToken;
		internal bool FReleaseToken;
		
		internal void TrimParams()
		{
			TrimParam(FP);
			TrimParam(FG);
			TrimParam(FY);
			// FX is trimmed only when the secret flag is set.
			if (FSecretKey)
			{
				TrimParam(FX);
			}
		}
		
		protected override bool GetIsPublic()
		{
			
			return FPublicKey;
		}
		
		protected override bool GetIsSecret()
		{
			
			return FSecretKey;
		}
		
		protected override bool GetIsExportable()
		{
			
			return true;
		}
		
		protected override bool GetIsPersistent()
		{
			return false;
		}
		
		protected override bool GetIsValid()
		{
			return true;
		}
		
		protected override int GetBits()
		{
			// The bit size comes from the byte length of FP: a 128-byte value gives 128 << 3 =
			// 1024, and a null or empty value gives 0.
			return ((FP != null) ? FP.Length : 0) << 3;
		}
		
		protected override int GetAlgorithm()
		{
			
			return 29699;
		}
		
		protected override TElCustomCryptoKeyStorage GetKeyStorage()
		{
			return null;
		}
		
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElBuiltInElgamalCryptoKey(TElCustomCryptoProvider CryptoProvider) : base(CryptoProvider)
		{
			
			// Reset leaves a new key with empty arrays and both flags false.
			Reset();
		}
		
		public override void Generate(int Bits, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName), TSBProgressFunc ProgressFunc = default(TSBProgressFunc), object ProgressData = default(object))
		{
			TLInt P;
			LCreate(out P);
			TLInt G;
			LCreate(out G);
			TLInt Y;
			LCreate(out Y);
			TLInt X;
			LCreate(out X);
			try
			{
				// Throws EElBuiltInCryptoProviderError when generation reports failure; the four
				// TLInt temporaries are destroyed in finally either way.
				if (!SBElgamal.__Global.Generate(Bits, P, G, X, Y, null, null))
				{
					throw new EElBuiltInCryptoProviderError("Key generation failed");
				}
				// Each array is sized at four bytes per unit of the TLInt's Length before
				// LIntToPointer writes the value into it; for a Length of 32 that is 128 bytes.
				SetLength(ref FP, P.Length * 4);
				SetLength(ref FG, G.Length * 4);
				SetLength(ref FX, X.Length * 4);
				SetLength(ref FY, Y.Length * 4);
				LIntToPointer(P, ref FP);
				LIntToPointer(G, ref FG);
				LIntToPointer(Y, ref FY);
				LIntToPointer(X, ref FX);
				// Both flags are set directly here, without going through Invalidate.
				FSecretKey = true;
				FPublicKey = true;
				TrimParams();
			}
			finally
			{
				LDestroy(ref P);
				LDestroy(ref G);
				LDestroy(ref Y);
				LDestroy(ref X);
			}
		}
		
		public override void Reset()
		{
			// base.Reset runs first, then every array is sized to zero and both flags are cleared;
			// ClearPublic calls this as well, so clearing the public part also drops the secret
			// part.
			base.Reset();
			SetLength(ref FP, 0);
			SetLength(ref FG, 0);
			SetLength(ref FY, 0);
			SetLength(ref FX, 0);
			FPublicKey = false;
			FSecretKey = false;
		}
		
		public override void ImportPublic(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			
		}
		
		public override void ImportSecret(byte[] Buffer, int StartIndex, int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			
		}
		
		public override void ExportPublic(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			
		}
		
		public override void ExportSecret(ref byte[] Buffer, int StartIndex, ref int Size, TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			
		}
		
		public override TElCustomCryptoKey Clone(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			TElCustomCryptoKey result = default(TElCustomCryptoKey);
			// The copy receives the same array references, not copies of the bytes, so writing
			// into an array is seen by both keys, while SetKeyProp on one key rebinds only that
			// key's field. FToken is not carried over, so the clone starts unprepared.
			TElBuiltInElgamalCryptoKey Key = new TElBuiltInElgamalCryptoKey(FCryptoProvider);
			Key.FP = FP;
			Key.FG = FG;
			Key.FY = FY;
			Key.FX = FX;
			Key.FSecretKey = FSecretKey;
			Key.FPublicKey = FPublicKey;
			result = Key;
			return result;
		}
		
		public override TElCustomCryptoKey ClonePublic(TElRelativeDistinguishedName Params = default(TElRelativeDistinguishedName))
		{
			TElCustomCryptoKey result = default(TElCustomCryptoKey);
			TElBuiltInElgamalCryptoKey Key = null;
			result = Clone(Params);
			Key = result as TElBuiltInElgamalCryptoKey;
			// Only the clone loses its secret part; the source key keeps FX and its secret flag.
			Key.FX = EmptyArray;
			Key.FSecretKey = false;
			return result;
		}
		
		public override void ClearPublic()
		{
			Reset();
		}
		
		public override void ClearSecret()
		{
			// Drops only the secret part; FPublicKey keeps its current value.
			FX = EmptyArray;
			FSecretKey = false;
		}
		
		public override byte[] GetKeyProp(byte[] PropID, byte[] Default = default(byte[]))
		{
			byte[] result = default(byte[]);
			// For the four recognised IDs the stored array itself is returned, and for any other
			// ID the Default argument is returned; IDs are matched by content through
			// CompareContent.
			if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_P))
			{
				result = FP;
			}
			else
			{
				if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_G))
				{
					result = FG;
				}
				else
				{
					if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_X))
					{
						result = FX;
					}
					else
					{
						if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_Y))
						{
							result = FY;
						}
						else
						{
							result = Default;
						}
					}
				}
			}
			return result;
		}
		
		public override void SetKeyProp(byte[] PropID, byte[] Value)
		{
			// Unrecognised IDs are ignored; a recognised ID replaces the array reference, and
			// Invalidate then recomputes both flags from the current lengths.
			if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_P))
			{
				FP = Value;
				Invalidate();
			}
			else
			{
				if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_G))
				{
					FG = Value;
					Invalidate();
				}
				else
				{
					if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_X))
					{
						FX = Value;
						Invalidate();
					}
					else
					{
						if (CompareContent(PropID, SB_KEYPROP_ELGAMAL_Y))
						{
							FY = Value;
							Invalidate();
						}
					}
				}
			}
		}
		
		public override void PrepareForEncryption(bool MultiUse = false)
		{
			// Only one preparation may be active, so a second call before CancelPreparation
			// throws, whether the first call was for encryption or for signing.
			if (FToken != null)
			{
				throw new EElBuiltInCryptoProviderError("Key is already prepared");
			}
			TLInt P;
			LCreate(out P);
			TLInt G;
			LCreate(out G);
			TLInt Y;
			LCreate(out Y);
			try
			{
				PointerToLInt(ref P, FP, 0, (FP != null) ? FP.Length : 0);
				PointerToLInt(ref G, FG, 0, (FG != null) ? FG.Length : 0);
				PointerToLInt(ref Y, FY, 0, (FY != null) ? FY.Length : 0);
				// Encryption uses FP, FG and FY; the TLInt temporaries are destroyed in finally
				// after this call returns or throws.
				FToken = GetGlobalAsyncCalculator().BeginElgamalEncryption(P, G, Y);
				// With MultiUse false, FReleaseToken is set, marking the token for a single use.
				FReleaseToken = !MultiUse;
			}
			finally
			{
				LDestroy(ref P);
				LDestroy(ref G);
				LDestroy(ref Y);
			}
		}
		
		public override void PrepareForSigning(bool MultiUse = false)
		{
			if (FToken != null)
			{
				throw new EElBuiltInCryptoProviderError("Key is already prepared");
			}
			TLInt P;
			LCreate(out P);
			TLInt G;
			LCreate(out G);
			try
			{
				PointerToLInt(ref P, FP, 0, (FP != null) ? FP.Length : 0);
				PointerToLInt(ref G, FG, 0, (FG != null) ? FG.Length : 0);
				// Signing uses only FP and FG.
				FToken = GetGlobalAsyncCalculator().BeginElgamalSigning(P, G);
				FReleaseToken = !MultiUse;
			}
			finally
			{
				LDestroy(ref P);
				LDestroy(ref G);
			}
		}
		
		public override void CancelPreparation()
		{
			if (FToken != null)
			{
				try
				{
					// Cancel runs first; the finally block then frees the token and leaves FToken
					// null even if Cancel throws, so a later Prepare call is allowed.
					FToken.Cancel();
				}
				finally
				{
					object TokenObject = FToken;
					FreeAndNil(ref TokenObject);
					FToken = TokenObject as TElPublicKeyComputationToken;
				}
			}
		}
		
		public override bool AsyncOperationFinished()
		{
			bool result = false;
			// Returns false when nothing has been prepared.
			result = (FToken != null) ? FToken.Finished : false;
			return result;
		}
		
		public override TElCustomCryptoKey.MetaClass GetMetaClass()
		{
			return MetaClass.instance;
		}
		
		private void Invalidate()
		{
			// Example: set X, then P, G and Y; after X both flags stay false because the public
			// part is incomplete, and only after Y do both become true.
			FPublicKey = ((FP != null) ? FP.Length : 0) > 0 && ((FG != null) ? FG.Length : 0) > 0 && ((FY != null) ? FY.Length : 0) > 0;
			FSecretKey = FPublicKey && ((FX != null) ? FX.Length : 0) > 0;
		}
		
		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public class MetaClass : TElBuiltInCryptoKey.MetaClass
		{
			/// <summary>
			/// Created once in the static constructor and shared; Instance and GetMetaClass both
			/// return this object.
			/// </summary>
			internal static readonly MetaClass instance = default(MetaClass);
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
			
			static MetaClass()
			{
				instance = new MetaClass();
			}
			
			public override Type ActualType
			{
				get
				{
					Type result = default(Type);
					result = typeof(TElBuiltInElgamalCryptoKey);
					return result;
				}
			}
			
			/// <summary>
			/// Builds a new key bound to the given provider; its constructor calls Reset, so the
			/// key starts empty.
			/// </summary>
			public override object @new(TElCustomCryptoProvider CryptoProvider)
			{
				object result = default(object);
				result = new TElBuiltInElgamalCryptoKey(CryptoProvider);
				return result;
			}
		}
	}
	
	#pragma warning restore 1591
}

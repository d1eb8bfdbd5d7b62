/*
 * Represents a key held in a PKCS#11 token, identified by a key handle and a session handle, plus
 * optional private and public key blobs. When the algorithm code is 29697, importing a public blob
 * runs RefreshPublicKeyValues, which decodes modulus and exponent arrays out of it. DSA values
 * arrive only through SetKeyProp. GetBits, GetKeyProp and Clone read these cached fields, so they
 * reflect the last import or property set. Generation, mode, IV, value and preparation calls throw
 * EElPKCS11CryptoProviderError, and the nested MetaClass is a singleton that builds new keys for a
 * provider.
 */
using SBUtils;
using System;
using System.Runtime.InteropServices;
using SBUtilsCore;
using SBUtilsPlugins;
using SBCryptoProv;
using SBConstants;
using TypInfo;
using SBRDN;
using SBMath;
using SBBlowfish;
using SBPublicKeyCrypto;
using SBHTTPSConstants;
using SysUtils;
using SBRSA;
using SBMD2;
using SBRC5;
using SBSHA;
using SBMD5;
using SBCryptoProvBuiltIn;
using TALVADOR;
using SBDSA;
using SBSHA1;
using SBRC2;
using SBMD4;
using SBHMAC;
using SBStrUtils;
using SBXMLDefs;
using SBSHA1old;
using SBSubscriber;
using SBRC4;
using SBSHA256;
using SBSHA512;
using SBDH;
using SBTypes;
using SBStructDefs;
using SBMD5Old;
using SBSMSDefs;
using SBElGamal;

namespace SBCryptoProvPKCS11
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class TElPKCS11CryptoKey : TElCustomCryptoKey
	{
		#region Property fields

		/// <summary>
		/// A nonzero value alone makes IsSecret true. It is exchanged with other keys as an integer
		/// buffer under SB_KEYPROP_PKCS11_KEY_HANDLE.
		/// </summary>
		protected internal uint FHandle;

		protected internal uint FSessionHandle;

		/// <summary>
		/// When non-empty, IsExportable is true and ExportSecret copies it out; ClearSecret and
		/// Reset empty it.
		/// </summary>
		protected internal byte[] FPrivateKeyBlob;

		protected internal byte[] FPublicKeyBlob;

		/// <summary>
		/// Passed to DecodePublicKey as its last argument and exposed through
		/// SB_KEYPROP_RSA_RAWKEY.
		/// </summary>
		protected internal bool FRawPublicKey;

		/// <summary>
		/// Written only by RefreshPublicKeyValues; for algorithm 29697 its byte length drives
		/// GetBits.
		/// </summary>
		protected internal byte[] FRSAM;

		protected internal byte[] FRSAE;

		/// <summary>
		/// The four DSA fields are set only by SetKeyProp and returned as the same array objects by
		/// GetKeyProp and Clone.
		/// </summary>
		protected internal byte[] FDSAP;

		protected internal byte[] FDSAQ;

		protected internal byte[] FDSAG;

		protected internal byte[] FDSAY;

		/// <summary>
		/// Within this class only Reset writes it (to 32767); ChangeAlgorithm throws instead of
		/// changing it.
		/// </summary>
		protected internal int FAlgorithm;

		#endregion

		#region Protected Routines

		protected internal void RefreshPublicKeyValues()
		{
			int ModT = 0;
			int ExpT = 0;
			byte[] Empty = null;
			byte[] Alg = null;
			// Runs only for a non-empty public blob and algorithm code 29697; for any other code
			// the RSA fields keep their previous contents.
			if ((FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length) > 0 && Algorithm == 29697)
			{
				// First pass: with null buffers and zero sizes, DecodePublicKey is used only to
				// fill ModT and ExpT with the lengths needed.
				ModT = 0;
				ExpT = 0;
				SBRSA.__Global.DecodePublicKey(FPublicKeyBlob, ref Empty, ref ModT, ref Empty, ref ExpT, ref Alg, FRawPublicKey);
				// A non-positive length empties both RSA fields, so values from an earlier blob
				// are not left behind.
				if (ModT <= 0 || ExpT <= 0)
				{
					SBUtils.__Global.SetLength(ref FRSAM, 0);
					SBUtils.__Global.SetLength(ref FRSAE, 0);
					return;
				}
				// Second pass decodes into buffers of exactly those sizes. The arrays are then cut
				// to the lengths the decoder reports back, and TrimParams runs on them.
				SBUtils.__Global.SetLength(ref FRSAM, ModT);
				SBUtils.__Global.SetLength(ref FRSAE, ExpT);
				if (SBRSA.__Global.DecodePublicKey(FPublicKeyBlob, ref FRSAM, ref ModT, ref FRSAE, ref ExpT, ref Alg, FRawPublicKey))
				{
					SBUtils.__Global.SetLength(ref FRSAM, ModT);
					SBUtils.__Global.SetLength(ref FRSAE, ExpT);
					TrimParams();
				}
				else
				{
					SBUtils.__Global.SetLength(ref FRSAM, 0);
					SBUtils.__Global.SetLength(ref FRSAE, 0);
				}
			}
		}

		/// <summary>
		/// Runs after each successful decode; GetBits measures FRSAM as it stands after this call.
		/// </summary>
		protected internal void TrimParams()
		{
			FRSAM = __Global.TrimParam(FRSAM);
			FRSAE = __Global.TrimParam(FRSAE);
		}
		#endregion

		#region Property handlers

		protected override bool GetIsPublic()
		{
			return true;
		}

		/// <summary>
		/// A key counts as secret once a token handle is set, whether or not FPrivateKeyBlob holds
		/// anything.
		/// </summary>
		protected override bool GetIsSecret()
		{
			return !(FHandle == 0);
		}

		protected override bool GetIsExportable()
		{
			return !((FPrivateKeyBlob == null ? 0 : FPrivateKeyBlob.Length) == 0);
		}

		protected override bool GetIsPersistent()
		{
			return true;
		}

		protected override bool GetIsValid()
		{
			return true;
		}

		/// <summary>
		/// Bits are the byte length times eight: a 256-byte FRSAM gives 2048 and a 128-byte FDSAP
		/// gives 1024. With no public blob, or any other algorithm code, the result is 0 even if
		/// the arrays are filled.
		/// </summary>
		protected override int GetBits()
		{
			if ((FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length) > 0)
			{
				if (FAlgorithm == 29697)
				{
					return (FRSAM == null ? 0 : FRSAM.Length) << 3;
				}
				else if (FAlgorithm == 29698)
				{
					return (FDSAP == null ? 0 : FDSAP.Length) << 3;
				}
				else
					return 0;
			}
			else
				return 0;
		}

		protected override int GetAlgorithm()
		{
			return FAlgorithm;
		}

		/// <summary>
		/// Returns null: the key reports no owning storage.
		/// </summary>
		protected override TElCustomCryptoKeyStorage GetKeyStorage()
		{
			return null;
		}

		protected override int GetMode()
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		protected override void SetMode(int Value)
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		protected override byte[] GetIV()
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		protected override void SetIV(byte[] Value)
		{
			throw new EElPKCS11CryptoProviderError("Key does not support the property");
		}

		protected override byte[] GetValue()
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		protected override void SetValue(byte[] Value)
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		#endregion

		/// <summary>
		/// Reset runs only when FDestroying is false. base.Dispose sits in the finally block, so it
		/// still runs if Reset throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (Disposing)
			{
				try
				{
					if (!FDestroying)
					{
						Reset();
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		public TElPKCS11CryptoKey(TElCustomCryptoProvider CryptoProvider) : base(CryptoProvider)
		{
			FHandle = 0;
			FSessionHandle = 0;
			Reset();
		}

		/// <summary>
		/// Clears both handles and both blobs and sets the algorithm code to 32767. FRSAM, FRSAE
		/// and the DSA fields are left as they were, so GetKeyProp still returns them, while
		/// GetBits gives 0 because the public blob is empty.
		/// </summary>
		public override void Reset()
		{
			FHandle = 0;
			FSessionHandle = 0;
			SBUtils.__Global.SetLength(ref FPrivateKeyBlob, 0);
			SBUtils.__Global.SetLength(ref FPublicKeyBlob, 0);
			FRawPublicKey = false;
			FAlgorithm = 32767;
		}

		public override void Generate(int Bits, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params, [DefaultParameterValue(null)] TSBProgressFunc ProgressFunc, [DefaultParameterValue(null)] object ProgressData)
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		public override void ChangeAlgorithm(int Algorithm)
		{
			throw new EElPKCS11CryptoProviderError("Feature not available");
		}

		/// <summary>
		/// Copies Size bytes from Buffer at StartIndex into a fresh FPublicKeyBlob, then re-derives
		/// the RSA fields; Params is ignored.
		/// </summary>
		public override void ImportPublic(byte[] Buffer, int StartIndex, int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			SBUtils.__Global.SetLength(ref FPublicKeyBlob, Size);
			SBUtils.__Global.Move(Buffer, StartIndex, FPublicKeyBlob, 0, (FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length));
			RefreshPublicKeyValues();
		}

		/// <summary>
		/// Stores the private blob as given and derives nothing from it; any positive Size makes
		/// IsExportable true.
		/// </summary>
		public override void ImportSecret(byte[] Buffer, int StartIndex, int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			SBUtils.__Global.SetLength(ref FPrivateKeyBlob, Size);
			SBUtils.__Global.Move(Buffer, StartIndex, FPrivateKeyBlob, 0, (FPrivateKeyBlob == null ? 0 : FPrivateKeyBlob.Length));
		}

		/// <summary>
		/// A Size of 0 or a null Buffer is a length query that sets Size to the blob length. A Size
		/// at least that large copies the blob and sets Size to the real length: a 270-byte blob
		/// with Size 512 returns Size 270, while Size 200 throws.
		/// </summary>
		public override void ExportPublic(ref byte[] Buffer, int StartIndex, ref int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			if (Size == 0 || Buffer == null)
				Size = (FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length);
			else if (Size >= (FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length))
			{
				Size = (FPublicKeyBlob == null ? 0 : FPublicKeyBlob.Length);
				SBUtils.__Global.Move(FPublicKeyBlob, 0, Buffer, StartIndex, Size);
			}
			else
				throw new EElPKCS11CryptoProviderError("Buffer too small");
		}

		/// <summary>
		/// Same contract as ExportPublic, except that a key with an empty private blob returns Size
		/// 0 and leaves Buffer untouched.
		/// </summary>
		public override void ExportSecret(ref byte[] Buffer, int StartIndex, ref int Size, [DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			if (IsExportable)
			{
				if (Size == 0 || Buffer == null)
					Size = (FPrivateKeyBlob == null ? 0 : FPrivateKeyBlob.Length);
				else if (Size >= (FPrivateKeyBlob == null ? 0 : FPrivateKeyBlob.Length))
				{
					Size = (FPrivateKeyBlob == null ? 0 : FPrivateKeyBlob.Length);
					SBUtils.__Global.Move(FPrivateKeyBlob, 0, Buffer, StartIndex, Size);
				}
				else
					throw new EElPKCS11CryptoProviderError("Buffer too small");
			}
			else
				Size = 0;
		}

		/// <summary>
		/// Asks the provider for a key with the same algorithm code and shares the blob and
		/// parameter arrays by reference rather than copying them. Both handles are passed through
		/// SetKeyProp as integer buffers. The provider must return a TElPKCS11CryptoKey for the
		/// field assignments to work.
		/// </summary>
		public override TElCustomCryptoKey Clone([DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			TElCustomCryptoKey result = CryptoProvider.CreateKey(FAlgorithm, 0, Params);
			TElPKCS11CryptoKey TempResult = result as TElPKCS11CryptoKey;
			TempResult.FPrivateKeyBlob = FPrivateKeyBlob;
			TempResult.FPublicKeyBlob = FPublicKeyBlob;
			TempResult.FRawPublicKey = FRawPublicKey;
			TempResult.FRSAM = FRSAM;
			TempResult.FRSAE = FRSAE;
			TempResult.FDSAP = FDSAP;
			TempResult.FDSAQ = FDSAQ;
			TempResult.FDSAG = FDSAG;
			TempResult.FDSAY = FDSAY;
			result.SetKeyProp((byte[])SBCryptoProv.__Global.SB_KEYPROP_PKCS11_SESSION_HANDLE, SBCryptoProvUtils.__Global.GetBufferFromInteger((int)FSessionHandle));
			result.SetKeyProp((byte[])SBCryptoProv.__Global.SB_KEYPROP_PKCS11_KEY_HANDLE, SBCryptoProvUtils.__Global.GetBufferFromInteger((int)FHandle));
			return result;
		}

		/// <summary>
		/// Identical to Clone, so the copy also carries the private blob and the key handle.
		/// </summary>
		public override TElCustomCryptoKey ClonePublic([DefaultParameterValue(null)] TElRelativeDistinguishedName Params)
		{
			return Clone(Params);
		}

		/// <summary>
		/// Calls Reset, so it also drops the private blob and both handles, not only public data.
		/// </summary>
		public override void ClearPublic()
		{
			Reset();
		}

		public override void ClearSecret()
		{
			SBUtils.__Global.SetLength(ref FPrivateKeyBlob, 0);
		}

		/// <summary>
		/// PropIDs are matched by content. Handles come back as integer buffers, the key format is
		/// always the PKCS#1 scheme name and the hash algorithm is always SB_OID_SHA1. RSA and DSA
		/// values return the stored arrays themselves. DSA_QBITS is the length of FDSAQ times
		/// eight, so 20 bytes give 160. Unknown IDs return Default.
		/// </summary>
		public override byte[] GetKeyProp(byte[] PropID, [DefaultParameterValue(null)] byte[] Default)
		{
			byte[] result;
			if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_PKCS11_KEY_HANDLE))
				result = SBCryptoProvUtils.__Global.GetBufferFromInteger((int)FHandle);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_PKCS11_SESSION_HANDLE))
				result = SBCryptoProvUtils.__Global.GetBufferFromInteger((int)FSessionHandle);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_KEYFORMAT))
				result = (byte[])SBCryptoProvBuiltIn.__Global.SB_ALGSCHEME_PKCS1;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_RSA_RAWKEY))
				result = SBCryptoProvUtils.__Global.GetBufferFromBool(FRawPublicKey);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_RSA_M))
				result = FRSAM;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_RSA_E))
				result = FRSAE;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_P))
				result = FDSAP;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_Q))
				result = FDSAQ;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_G))
				result = FDSAG;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_Y))
				result = FDSAY;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_QBITS))
				result = SBCryptoProvUtils.__Global.GetBufferFromInteger((FDSAQ == null ? 0 : FDSAQ.Length) << 3);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_HASH_ALGORITHM))
				result = (byte[])SBConstants.__Global.SB_OID_SHA1;
			else
				result = Default;

			return result;
		}

		/// <summary>
		/// Accepts the two handles, the raw-key flag and the four DSA values, keeping the DSA
		/// arrays by reference. RSA modulus and exponent cannot be set here, and unknown IDs are
		/// ignored without error.
		/// </summary>
		public override void SetKeyProp(byte[] PropID, byte[] Value)
		{
			if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_PKCS11_KEY_HANDLE))
				FHandle = (uint)SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(Value, 0);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_PKCS11_SESSION_HANDLE))
				FSessionHandle = (uint)SBCryptoProvUtils.__Global.GetIntegerPropFromBuffer(Value, 0);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_RSA_RAWKEY))
				FRawPublicKey = SBCryptoProvUtils.__Global.GetBoolFromBuffer(Value, false);
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_P))
				FDSAP = Value;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_Q))
				FDSAQ = Value;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_G))
				FDSAG = Value;
			else if (SBUtils.__Global.CompareContent(PropID, SBCryptoProv.__Global.SB_KEYPROP_DSA_Y))
				FDSAY = Value;
		}

		public override void PrepareForEncryption([DefaultParameterValue(false)] bool MultiUse)
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		public override void PrepareForSigning([DefaultParameterValue(false)] bool MultiUse)
		{
			throw new EElPKCS11CryptoProviderError("Unsupported feature");
		}

		/// <summary>
		/// Nothing is ever prepared by this key, so cancelling has no work to do and
		/// AsyncOperationFinished always reports false.
		/// </summary>
		public override void CancelPreparation()
		{
		}

		public override bool AsyncOperationFinished()
		{
			return false;
		}

		public override TElCustomCryptoKey.MetaClass GetMetaClass()
		{
			return TElPKCS11CryptoKey.MetaClass.instance;
		}

		[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
		public new class MetaClass : TElCustomCryptoKey.MetaClass
		{
			internal static readonly TElPKCS11CryptoKey.MetaClass instance;
			protected internal MetaClass() : base()
			{
			}

			public static TElPKCS11CryptoKey.MetaClass Instance
			{
				get
				{
					return instance;
				}
			}

			static MetaClass()
			{
				instance = new TElPKCS11CryptoKey.MetaClass();
			}

			public override System.Type ActualType
			{
				get
				{
					return typeof(TElPKCS11CryptoKey);
				}
			}

			public override object @new(TElCustomCryptoProvider CryptoProvider)
			{
				return new TElPKCS11CryptoKey(CryptoProvider);
			}
		}
	}

}

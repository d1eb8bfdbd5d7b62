/*
 * Implements DSA signing and verification and an SRP key-exchange helper on top of the
 * TElPublicKeyCrypto framework, along with crypto-provider lookup helpers and an authority key
 * identifier CRL extension. Each crypto class is paired with a nested singleton MetaClass that
 * acts as its factory and reports which algorithm numbers and OIDs it accepts; the constructors
 * consult it to reject unsupported input. DSA operations run in Init, Update, Final order. Init
 * builds a provider context from the key and the context properties. Update and Final append
 * provider output to the shared FSpool buffer, and Final writes the spool out and releases the
 * context. The CRL extension converts between its fields and an ASN.1 tree in SetValue and
 * GetValue.
 */
using System;
using SBCryptoProv;
using SBRDN;
using SBUtils;


namespace SBPublicKeyCrypto
{
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public partial class TElDSAPublicKeyCrypto : TElPublicKeyCrypto
	{

		[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
		public new class MetaClass : TElPublicKeyCrypto.MetaClass
		{
			/// <summary>
			/// Created once by the static constructor; GetMetaClass and the static wrappers at the
			/// end of the class all return this same object.
			/// </summary>
			internal static readonly TElDSAPublicKeyCrypto.MetaClass instance;

			protected internal MetaClass() : base()
			{
			}

			public static TElDSAPublicKeyCrypto.MetaClass Instance { get { return instance; } }

			static MetaClass()
			{
				instance = new TElDSAPublicKeyCrypto.MetaClass();
			}

			public override Type ActualType
			{
				get { return typeof(TElDSAPublicKeyCrypto); }
			}

			public override object @new()
			{
				return new TElDSAPublicKeyCrypto();
			}

			public override object @new(TElCustomCryptoProvider CryptoProvider)
			{
				return new TElDSAPublicKeyCrypto(CryptoProvider);
			}

			public override object @new(int Alg, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider)
			{
				return new TElDSAPublicKeyCrypto(Alg, CryptoProvider);
			}

			public override object @new(byte[] OID, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider)
			{
				return new TElDSAPublicKeyCrypto(OID, CryptoProvider);
			}


			protected internal override string GetDescription()
			{
				return "Implements DSA signing functionality";
			}

			protected internal override string GetName()
			{
				return "DSA";
			}

			protected internal override bool IsAlgorithmSupported(byte[] OID)
			{
				// Accepts exactly two OIDs, SB_OID_DSA and SB_OID_DSA_SHA1, compared by content;
				// any other array gives false.
				return !SBUtils.__Global.CompareContent(OID, SBConstants.__Global.SB_OID_DSA) ? SBUtils.__Global.CompareContent(OID, SBConstants.__Global.SB_OID_DSA_SHA1) : true;
			}

			protected internal override bool IsAlgorithmSupported(int Alg)
			{
				int AlgValue;
				AlgValue = Alg;
				// Accepts the three algorithm numbers 4, 5 and 29698; SignInit and VerifyInit pass
				// 29698 to the provider whichever of these was used at construction.
				return !((AlgValue == 4 | AlgValue == 5)) ? Alg == 29698 : true;
			}
		}
;
		/// <summary>
		/// Algorithm OID chosen at construction; the Alg constructor leaves it empty only on the
		/// path where it then throws.
		/// </summary>
		protected internal byte[] FOID;
		/// <summary>
		/// Accumulates provider output across Update and Final calls; both Init methods truncate it
		/// to zero so each operation starts with an empty spool.
		/// </summary>
		protected internal byte[] FSpool;


		protected internal override bool GetSupportsEncryption()
		{
			return false;
		}

		protected internal override bool GetSupportsSigning()
		{
			return true;
		}

		/// <summary>
		/// While an operation is running (FBusy), a new key is ignored without error and the key in
		/// use stays; any non-DSA material throws.
		/// </summary>
		protected internal override void SetKeyMaterial(TElPublicKeyMaterial Material)
		{
			if (FBusy)
				return;
			if (!(Material is TElDSAKeyMaterial))
				throw new EElPublicKeyCryptoError("Bad key material");
			FKeyMaterial = Material;
		}

		/// <summary>
		/// Must run before SignUpdate and SignFinal, which reuse the FContext it creates; it
		/// demands DSA material that holds the secret key.
		/// </summary>
		protected internal override void SignInit(bool Detached)
		{
			if (!(FKeyMaterial is TElDSAKeyMaterial))
				throw new EElPublicKeyCryptoError("Bad key material");
			if (!FKeyMaterial.SecretKey)
				throw new EElPublicKeyCryptoError("Bad key material");
			SBUtils.__Global.SetLength(ref FSpool, 0);
			// Context properties are collected in a temporary name list that is needed only for
			// the provider call; the finally block frees it even when SignInit throws.
			TElRelativeDistinguishedName Params = new TElRelativeDistinguishedName();
			try
			{
				AdjustContextProps(Params);
				// 29698 fixes the provider algorithm; the hash algorithm travels separately in the
				// properties filled by AdjustContextProps.
				FContext = GetSuitableCryptoProvider().SignInit(29698, FKeyMaterial.FKey, Detached, Params, null, null);
			}
			finally
			{
				object tempObject1 = Params;
				SBUtils.__Global.FreeAndNil(ref tempObject1);
				Params = tempObject1 as TElRelativeDistinguishedName;
			}
		}

		protected internal override void SignUpdate(byte[] Buffer, int Index, int Size)
		{
			TElCustomCryptoProvider Provider = GetSuitableCryptoProvider();
			int proccesed = 0;
			byte[] tempBuf1 = null;
			// The first call passes a null output buffer, so proccesed comes back as the output
			// length; the spool then grows by that amount and the second call writes at the old
			// end. Example: with 10 bytes already spooled and proccesed = 4, the spool becomes 14
			// bytes and the new output lands at offsets 10 to 13.
			Provider.SignUpdate(FContext, Buffer, Index, Size, ref tempBuf1, 0, ref proccesed, null, null, null);
			int savePos = FSpool != null ? FSpool.Length : 0;
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			Provider.SignUpdate(FContext, Buffer, Index, Size, ref FSpool, savePos, ref proccesed, null, null, null);
			// Trims the spool to the count reported by the writing call, which can be smaller than
			// the space reserved.
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
		}

		protected internal override void SignFinal()
		{
			TSBProgressFunc ProgressFunc;
			if (FWorkingThread != null)
				ProgressFunc = new TSBProgressFunc((FWorkingThread as TElPublicKeyCryptoWorkingThread).ProgressHandler);
			else
				ProgressFunc = null;
			TElCustomCryptoProvider Provider = GetSuitableCryptoProvider();
			int proccesed = 0;
			byte[] tempBuf1 = null;
			// Uses the same two-call sizing as SignUpdate: query with a null buffer, grow FSpool,
			// then write the final output after what is already spooled.
			Provider.SignFinal(FContext, ref tempBuf1, 0, ref proccesed, null, null, null);
			int savePos = FSpool != null ? FSpool.Length : 0;
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			Provider.SignFinal(FContext, ref FSpool, savePos, ref proccesed, null, null, null);
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			// Everything spooled by SignUpdate and SignFinal is written in one piece, so nothing
			// reaches the output before Final.
			WriteToOutput(FSpool, 0, FSpool != null ? FSpool.Length : 0);
			// Releases the context through its own provider, passing FContext by reference; a new
			// SignInit is needed before signing again.
			FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
		}

		/// <summary>
		/// Mirrors SignInit, but demands public key material and hands the signature bytes (Index,
		/// SigSize) to the provider when the context is created.
		/// </summary>
		protected internal override void VerifyInit(bool Detached, byte[] Signature, int Index, int SigSize)
		{
			if (!(FKeyMaterial is TElDSAKeyMaterial))
				throw new EElPublicKeyCryptoError("Bad key material");
			if (!FKeyMaterial.PublicKey)
				throw new EElPublicKeyCryptoError("Bad key material");
			SBUtils.__Global.SetLength(ref FSpool, 0);
			TElRelativeDistinguishedName Params = new TElRelativeDistinguishedName();
			try
			{
				AdjustContextProps(Params);
				FContext = GetSuitableCryptoProvider().VerifyInit(29698, FKeyMaterial.FKey, Signature, Index, SigSize, Params, null, null);
			}
			finally
			{
				object tempObject2 = Params;
				SBUtils.__Global.FreeAndNil(ref tempObject2);
				Params = tempObject2 as TElRelativeDistinguishedName;
			}
		}

		protected internal override void VerifyUpdate(byte[] Buffer, int Index, int Size)
		{
			TElCustomCryptoProvider Provider = GetSuitableCryptoProvider();
			int proccesed = 0;
			byte[] tempBuf2 = null;
			Provider.VerifyUpdate(FContext, Buffer, Index, Size, ref tempBuf2, 0, ref proccesed, null, null, null);
			int savePos = FSpool != null ? FSpool.Length : 0;
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			Provider.VerifyUpdate(FContext, Buffer, Index, Size, ref FSpool, savePos, ref proccesed, null, null, null);
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
		}

		protected internal override TSBPublicKeyVerificationResult VerifyFinal()
		{
			TSBProgressFunc ProgressFunc;
			if (FWorkingThread != null)
				ProgressFunc = new TSBProgressFunc((FWorkingThread as TElPublicKeyCryptoWorkingThread).ProgressHandler);
			else
				ProgressFunc = null;
			TElCustomCryptoProvider Provider = GetSuitableCryptoProvider();
			int proccesed = 0;
			byte[] tempBuf4 = null;
			// This first VerifyFinal call only sizes the spool; its return value is discarded, and
			// only the second call's result is mapped.
			Provider.VerifyFinal(FContext, ref tempBuf4, 0, ref proccesed, null, null, null);
			int savePos = FSpool != null ? FSpool.Length : 0;
			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			int ret1 = Provider.VerifyFinal(FContext, ref FSpool, savePos, ref proccesed, null, null, null);
			TSBPublicKeyVerificationResult Ret;
			// Maps the provider's integer result: 0 is success, 1 is an invalid signature and 2 is
			// key not found; every other value becomes pkvrFailure.
			switch (ret1)
			{
				case 0:
					Ret = TSBPublicKeyVerificationResult.pkvrSuccess;
					break;
				case 1:
					Ret = TSBPublicKeyVerificationResult.pkvrInvalidSignature;
					break;
				case 2:
					Ret = TSBPublicKeyVerificationResult.pkvrKeyNotFound;
					break;
				default:
					Ret = TSBPublicKeyVerificationResult.pkvrFailure;
					break;
			}

			SBUtils.__Global.SetLength(ref FSpool, savePos + proccesed);
			// Spooled output is written before the context is released, and the mapped result is
			// returned after that.
			WriteToOutput(FSpool, 0, FSpool != null ? FSpool.Length : 0);
			FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
			return Ret;
		}

		/// <summary>
		/// Operations Encrypt, Decrypt, Sign and Verify throw at the first check; of the remaining
		/// operations, only pkoSignDetached gets a nonzero estimate.
		/// </summary>
		protected internal override int EstimateOutputSize(byte[] InBuffer, int InIndex, int InSize, TSBPublicKeyOperation Operation)
		{
			int result;
			TSBPublicKeyOperation Op = Operation;
			if (Op == TSBPublicKeyOperation.pkoEncrypt | Op == TSBPublicKeyOperation.pkoDecrypt | Op == TSBPublicKeyOperation.pkoSign | Op == TSBPublicKeyOperation.pkoVerify)
				throw new EElPublicKeyCryptoError("Unsupported operation");
			if (!(KeyMaterial is TElDSAKeyMaterial))
				throw new EElPublicKeyCryptoError("Invalid key material type");
			// A detached-signature estimate requires the secret key, the same rule SignInit
			// enforces.
			if (Operation == TSBPublicKeyOperation.pkoSignDetached && !FKeyMaterial.SecretKey)
				throw new EElPublicKeyCryptoError("Bad key material");
			// Twice QBits/8 bytes plus a fixed 16. Example: QBits = 160 gives (160 >> 3) * 2 + 16
			// = 56, and QBits = 256 gives 80.
			result = Operation == TSBPublicKeyOperation.pkoSignDetached ? ((FKeyMaterial as TElDSAKeyMaterial).QBits >> 3) * 2 + 16 : 0;
			return result;
		}

		/// <summary>
		/// Restores the defaults: input is not treated as a hash, and both the input and output
		/// encodings are binary.
		/// </summary>
		protected internal void Reset()
		{
			FInputIsHash = false;
			FInputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
			FOutputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
		}

		protected internal override void AdjustContextProps(TElRelativeDistinguishedName Params)
		{
			base.AdjustContextProps(Params);
			// Base properties are added first and the OID for HashAlgorithm is appended under
			// SB_CTXPROP_HASH_ALGORITHM, so both Init methods pass both to the provider.
			Params.Add((byte[])SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM, SBUtils.__Global.GetOIDByAlgorithm(HashAlgorithm), (byte)0);
		}

		protected override void Dispose(bool Disposing)
		{
			base.Dispose(Disposing);
		}

		/// <summary>
		/// Stores the OID before validating it; an OID that the MetaClass rejects throws, with the
		/// OID rendered as text.
		/// </summary>
		public TElDSAPublicKeyCrypto(byte[] OID, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider) : base((TElCustomCryptoProvider)(CryptoProvider))
		{
			FOID = OID;
			if (!(GetMetaClass() as TElDSAPublicKeyCrypto.MetaClass).IsAlgorithmSupported(OID))
				throw new EElPublicKeyCryptoError(String.Format("Unsupported algorithm: {0}", SBUtils.__Global.OIDToStr(OID)));
		}

		public TElDSAPublicKeyCrypto(int Alg, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider) : base((TElCustomCryptoProvider)(CryptoProvider))
		{
			FOID = SBUtils.__Global.EmptyBuffer;
			// An unsupported number leaves FOID empty, and the check below turns that into an
			// exception.
			if ((GetMetaClass() as TElDSAPublicKeyCrypto.MetaClass).IsAlgorithmSupported(Alg))
			{
				// The lookup tries the public key algorithm table first and falls back to the
				// signature algorithm table only when the first returns nothing.
				FOID = SBUtils.__Global.GetOIDByPKAlgorithm(Alg);
				if ((FOID != null ? FOID.Length : 0) == 0)
					FOID = SBUtils.__Global.GetOIDBySigAlgorithm(Alg);
			}

			// An empty FOID means the number was rejected or neither lookup found it.
			if (SBUtils.__Global.CompareContent(FOID, SBUtils.__Global.EmptyBuffer))
				throw new EElPublicKeyCryptoError(String.Format("Unsupported algorithm: {0}", Alg));
		}

		/// <summary>
		/// Goes through the OID constructor with SB_CERT_OID_DSA, so the same support check
		/// applies, then sets FHashAlg to 28929.
		/// </summary>
		public TElDSAPublicKeyCrypto(TElCustomCryptoProvider CryptoProvider = null) : this((byte[])(SBUtils.__Global.SB_CERT_OID_DSA), (TElCustomCryptoProvider)(CryptoProvider))
		{
			FHashAlg = 28929;
		}

		/// <summary>
		/// SigSize is both the input capacity and the output length. Sig is written only when the
		/// encoded result fits, and SigSize then holds the size the encoder reported. A capacity
		/// that is too small leaves Sig untouched but tells the caller how much room to give.
		/// </summary>
		public void EncodeSignature(byte[] R, int RIndex, int RSize, byte[] S, int SIndex, int SSize, ref byte[] Sig, int SigIndex, ref int SigSize)
		{
			// R and S are copied out of the caller's buffers, so the encoder works on standalone
			// arrays.
			byte[] lR = SBUtils.__Global.Copy(R, RIndex, RSize);
			byte[] lS = SBUtils.__Global.Copy(S, SIndex, SSize);
			byte[] TmpBuf = null;
			SBUtils.__Global.SetLength(ref TmpBuf, SigSize);
			int TmpSize = SigSize;
			SBDSA.__Global.EncodeSignature(lR, lS, ref TmpBuf, ref TmpSize);
			if (TmpSize <= SigSize)
			{
				SBUtils.__Global.Move(TmpBuf, 0, Sig, SigIndex, TmpSize);
			}

			SigSize = TmpSize;
		}

		/// <summary>
		/// Works like EncodeSignature in reverse: RSize and SSize give the room available in R and
		/// S. Both halves are copied only when both fit, and the reported lengths are returned in
		/// RSize and SSize either way.
		/// </summary>
		public void DecodeSignature(byte[] Sig, int SigIndex, int SigSize, ref byte[] R, int RIndex, ref int RSize, ref byte[] S, int SIndex, ref int SSize)
		{
			byte[] lSig = SBUtils.__Global.Copy(Sig, SigIndex, SigSize);
			byte[] lR = null;
			SBUtils.__Global.SetLength(ref lR, RSize);
			byte[] lS = null;
			SBUtils.__Global.SetLength(ref lS, SSize);
			int lRSize = RSize, lSSize = SSize;
			SBDSA.__Global.DecodeSignature(lSig, ref lR, ref lRSize, ref lS, ref lSSize);
			if (lRSize <= RSize && lSSize <= SSize)
			{
				SBUtils.__Global.Move(lR, 0, R, RIndex, lRSize);
				SBUtils.__Global.Move(lS, 0, S, SIndex, lSSize);
			}

			RSize = lRSize;
			SSize = lSSize;
		}

		/// <summary>
		/// Returns the shared singleton, so base-class code can reach this class's factory and
		/// support checks through a virtual call.
		/// </summary>
		public override TElPublicKeyCrypto.MetaClass GetMetaClass()
		{
			return TElDSAPublicKeyCrypto.MetaClass.instance;
		}
		/// <summary>
		/// These static members forward to the singleton, so callers can query DSA support without
		/// an instance.
		/// </summary>
		protected internal static string GetDescription()
		{
			return TElDSAPublicKeyCrypto.MetaClass.instance.GetDescription();
		}

		protected internal static string GetName()
		{
			return TElDSAPublicKeyCrypto.MetaClass.instance.GetName();
		}

		protected internal static bool IsAlgorithmSupported(byte[] OID)
		{
			return TElDSAPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(OID);
		}

		protected internal static bool IsAlgorithmSupported(int Alg)
		{
			return TElDSAPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(Alg);
		}
	}

}

namespace SBCryptoProvManager
{
	/// <summary>
	/// Holds only static lookups; the private constructor stops instances from being created.
	/// </summary>
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public sealed class __Global
	{

		private __Global()
		{
		}

		/// <summary>
		/// Each getter returns the matching provider from Manager, and falls back to
		/// DefaultCryptoProvider when Manager is null or has no provider of that kind assigned.
		/// </summary>
		public static TElCustomCryptoProvider GetPublicKeyCryptoProvider(TElCryptoProviderManager Manager)
		{
			TElCustomCryptoProvider Result = null;
			if (Manager != null)
				Result = Manager.PublicKeyCryptoProvider;
			if (Result == null)
				Result = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			return Result;
		}

		public static TElCustomCryptoProvider GetSymmetricKeyCryptoProvider(TElCryptoProviderManager Manager)
		{
			TElCustomCryptoProvider Result = null;
			if (Manager != null)
				Result = Manager.SymmetricKeyCryptoProvider;
			if (Result == null)
				Result = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			return Result;
		}

		public static TElCustomCryptoProvider GetHashFunctionCryptoProvider(TElCryptoProviderManager Manager)
		{
			TElCustomCryptoProvider Result = null;
			if (Manager != null)
				Result = Manager.HashFunctionCryptoProvider;
			if (Result == null)
				Result = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			return Result;
		}

		public static TElCustomCryptoProvider GetRandomizerCryptoProvider(TElCryptoProviderManager Manager)
		{
			TElCustomCryptoProvider Result = null;
			if (Manager != null)
				Result = Manager.RandomizerCryptoProvider;
			if (Result == null)
				Result = SBCryptoProvDefault.__Global.DefaultCryptoProvider();
			return Result;
		}
	}

}

namespace SBCRL
{
	/// <summary>
	/// Authority key identifier extension for a CRL, with an optional key identifier, optional
	/// issuer names and an optional serial number. SetValue and GetValue convert it to and from
	/// ASN.1.
	/// </summary>
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public class TElAuthorityKeyIdentifierCRLExtension : SBX509Ext.TElCustomExtension
	{
		private byte[] FKeyIdentifier;
		private SBX509Ext.TElGeneralNames FAuthorityCertIssuer;
		private byte[] FAuthorityCertSerial;
		/// <summary>
		/// Backs IssuerSet; GetValue writes the issuer names only when this is true, even if the
		/// name list is empty.
		/// </summary>
		private bool FSaveIssuer;

		/// <summary>
		/// Replaces the issuer names with a fresh empty list rather than emptying the old one, so a
		/// reference taken from AuthorityCertIssuer before Clear no longer reflects the extension.
		/// </summary>
		protected internal override void Clear()
		{
			SBUtils.__Global.SetLength(ref FKeyIdentifier, 0);
			SBUtils.__Global.SetLength(ref FAuthorityCertSerial, 0);
			FAuthorityCertIssuer = new SBX509Ext.TElGeneralNames();
			IssuerSet = false;
		}

		/// <summary>
		/// The OID is fixed for this class; SetOID below ignores whatever value it is given.
		/// </summary>
		protected internal override byte[] GetOID()
		{
			return (byte[])(__Global.SB_OID_EXT_AUTHORITYKEYIDENTIFIER);
		}

		protected internal override void SetOID(byte[] Value)
		{
		}

		/// <summary>
		/// Accepts only a buffer holding exactly one constructed tag with id 48; anything else
		/// raises the invalid-extension error. Inside that tag the fields are optional but must
		/// come in the order 128, 161, 130, and the index i advances only past a field that
		/// matched.
		/// </summary>
		protected internal override void SetValue(byte[] Value)
		{
			base.SetValue(Value);
			SBASN1Tree.TElASN1ConstrainedTag Tag = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				if (Tag.LoadFromBuffer(Value) && Tag.Count == 1 && Tag.GetField(0).CheckType(48, true))
				{
					SBASN1Tree.TElASN1ConstrainedTag ExtValue = Tag.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
					// Example: a value with tags 128 and 130 but no 161 reads the identifier at
					// index 0, fails the issuer test at index 1, and then reads the serial at
					// index 1.
					int i = 0;
					if (i < ExtValue.Count && ExtValue.GetField(i).CheckType(128, false))
					{
						// Fields missing from Value are not reset here, so they keep whatever they
						// held before the call.
						FKeyIdentifier = (ExtValue.GetField(i) as SBASN1Tree.TElASN1SimpleTag).Content;
						i++;
					}

					if (i < ExtValue.Count && ExtValue.GetField(i).CheckType(161, true))
					{
						// Issuer names are loaded into the existing FAuthorityCertIssuer object.
						FAuthorityCertIssuer.LoadFromTag(ExtValue.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag, true);
						i++;
					}

					if (i < ExtValue.Count && ExtValue.GetField(i).CheckType(130, false))
					{
						FAuthorityCertSerial = (ExtValue.GetField(i) as SBASN1Tree.TElASN1SimpleTag).Content;
					}
				}
				else
					RaiseInvalidExtensionError();
			}
			finally
			{
				object tempObject3 = Tag;
				SBUtils.__Global.FreeAndNil(ref tempObject3);
				Tag = tempObject3 as SBASN1Tree.TElASN1ConstrainedTag;
			}
		}

		/// <summary>
		/// Builds the sequence in the same field order that SetValue reads; null or empty byte
		/// arrays are left out rather than written as empty tags.
		/// </summary>
		protected internal override byte[] GetValue()
		{
			SBASN1Tree.TElASN1ConstrainedTag ExtValue = new SBASN1Tree.TElASN1ConstrainedTag();
			ExtValue.TagId = 48;

			SBASN1Tree.TElASN1SimpleTag IdTag;
			if ((FKeyIdentifier != null ? FKeyIdentifier.Length : 0) > 0)
			{
				IdTag = ExtValue.GetField(ExtValue.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				IdTag.TagId = 128;
				IdTag.Content = SBUtils.__Global.CloneBuffer(FKeyIdentifier);
			}

			if (FSaveIssuer)
			{
				SBASN1Tree.TElASN1ConstrainedTag NamesTag = ExtValue.GetField(ExtValue.AddField(true)) as SBASN1Tree.TElASN1ConstrainedTag;
				FAuthorityCertIssuer.SaveToTag(NamesTag);
				// The id is set after SaveToTag, so 161 replaces whatever id SaveToTag gave the
				// tag.
				NamesTag.TagId = 161;
			}

			if ((FAuthorityCertSerial != null ? FAuthorityCertSerial.Length : 0) > 0)
			{
				IdTag = ExtValue.GetField(ExtValue.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				IdTag.TagId = 130;
				IdTag.Content = SBUtils.__Global.CloneBuffer(FAuthorityCertSerial);
			}

			int savePos = 0;
			byte[] Result = null;
			SBUtils.__Global.SetLength(ref Result, 0);
			// The first save into an empty buffer reports the required size in savePos, and the
			// buffer is sized to it. The second save writes the encoding, and the length is then
			// trimmed to what was written.
			ExtValue.SaveToBuffer(ref Result, ref savePos);
			SBUtils.__Global.SetLength(ref Result, savePos);
			ExtValue.SaveToBuffer(ref Result, ref savePos);
			SBUtils.__Global.SetLength(ref Result, savePos);
			// The temporary tree is freed before returning; Result already holds the encoded
			// bytes.
			object tempObject4 = ExtValue;
			SBUtils.__Global.FreeAndNil(ref tempObject4);
			ExtValue = tempObject4 as SBASN1Tree.TElASN1ConstrainedTag;
			return Result;
		}

		public TElAuthorityKeyIdentifierCRLExtension() : base()
		{
			FAuthorityCertIssuer = new SBX509Ext.TElGeneralNames();
			IssuerSet = false;
		}

		/// <summary>
		/// Both accessors pass the array reference through without copying, so later edits to that
		/// array show up in the next GetValue.
		/// </summary>
		public byte[] KeyIdentifier
		{
			get { return FKeyIdentifier; }
			set { FKeyIdentifier = value; }
		}

		/// <summary>
		/// Read-only reference; callers edit the names in place, and must also set IssuerSet for
		/// them to be encoded.
		/// </summary>
		public SBX509Ext.TElGeneralNames AuthorityCertIssuer
		{
			get { return FAuthorityCertIssuer; }
		}

		public byte[] AuthorityCertSerial
		{
			get { return FAuthorityCertSerial; }
			set { FAuthorityCertSerial = value; }
		}

		public bool IssuerSet
		{
			get { return FSaveIssuer; }
			set { FSaveIssuer = value; }
		}
	}

}

namespace SBPKCS7
{
	/// <summary>
	/// Exposes everything inherited from SBPKCS7.__Global under the name Unit; it adds no members.
	/// </summary>
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public class Unit : SBPKCS7.__Global
	{
	}

}

namespace SBPublicKeyCrypto
{
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public partial class TElSRPPublicKeyCrypto : TElPublicKeyCrypto
	{

		/// <summary>
		/// Singleton descriptor and factory for TElSRPPublicKeyCrypto; unlike the DSA one, it
		/// accepts no OIDs and only the algorithm number 29704.
		/// </summary>
		[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
		public new class MetaClass : TElPublicKeyCrypto.MetaClass
		{
			internal static readonly TElSRPPublicKeyCrypto.MetaClass instance;

			protected internal MetaClass() : base()
			{
			}

			public static TElSRPPublicKeyCrypto.MetaClass Instance { get { return instance; } }

			static MetaClass()
			{
				instance = new TElSRPPublicKeyCrypto.MetaClass();
			}

			public override Type ActualType
			{
				get { return typeof(TElSRPPublicKeyCrypto); }
			}

			public override object @new()
			{
				return new TElSRPPublicKeyCrypto();
			}

			public override object @new(int Alg, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSRPPublicKeyCrypto(Alg, CryptoProvider);
			}

			public override object @new(byte[] OID, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSRPPublicKeyCrypto(OID, CryptoProvider);
			}

			public override object @new(TElCustomCryptoProvider CryptoProvider)
			{
				return new TElSRPPublicKeyCrypto(CryptoProvider);
			}


			protected internal override string GetDescription()
			{
				return "Implements base SRP key exchange functionality";
			}

			protected internal override string GetName()
			{
				return "SRP";
			}

			protected internal override bool IsAlgorithmSupported(byte[] OID)
			{
				return false;
			}

			protected internal override bool IsAlgorithmSupported(int Alg)
			{
				return Alg == 29704;
			}
		}
;


		/// <summary>
		/// Supports neither signing nor encryption; its work is done by GetServerKey and
		/// GetClientKeyParam.
		/// </summary>
		protected internal override bool GetSupportsEncryption()
		{
			return false;
		}

		protected internal override bool GetSupportsSigning()
		{
			return false;
		}

		/// <summary>
		/// Same guard as in the DSA class: a new key is ignored while busy, and only SRP key
		/// material is accepted.
		/// </summary>
		protected internal override void SetKeyMaterial(TElPublicKeyMaterial Material)
		{
			if (FBusy)
				return;
			if (!(Material is TElSRPKeyMaterial))
				throw new EElPublicKeyCryptoError("Bad key material");
			FKeyMaterial = Material;
		}

		public TElSRPPublicKeyCrypto(TElCustomCryptoProvider CryptoProvider = null) : base((TElCustomCryptoProvider)(CryptoProvider))
		{
		}

		/// <summary>
		/// The OID and Alg constructors ignore their first argument and run no support check,
		/// unlike the DSA constructors.
		/// </summary>
		public TElSRPPublicKeyCrypto(byte[] OID, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider) : this(CryptoProvider)
		{
		}

		public TElSRPPublicKeyCrypto(int Alg, [System.Runtime.InteropServices.DefaultParameterValue(null)]TElCustomCryptoProvider CryptoProvider) : this(CryptoProvider)
		{
		}

		/// <summary>
		/// Expects SRP key material to have been set; with other material, KeyMaterial is null. It
		/// copies Len bytes from Buffer at Index, loads them as a big integer into the context's A,
		/// and lets SrpGetServerKey update the context. It then replaces Master with a copy of the
		/// material's S.
		/// </summary>
		public void GetServerKey(byte[] Buffer, int Index, int Len, ref byte[] Master)
		{
			byte[] Key = null;
			SBUtils.__Global.SetLength(ref Key, Len);
			TElSRPKeyMaterial KeyMaterial = FKeyMaterial as TElSRPKeyMaterial;
			SBUtils.__Global.Move(Buffer, Index, Key, 0, Len);
			SBMath.TLInt tempA1 = KeyMaterial.FSRPContext.A;
			SBMath.__Global.LInit(ref tempA1, SBUtils.__Global.BinaryToString(Key));
			SBSRP.__Global.SrpGetServerKey(ref KeyMaterial.FSRPContext);
			// Len is reused to hold the length of S, so Master ends up exactly as long as S, and
			// empty when S is null.
			Len = KeyMaterial.S != null ? KeyMaterial.S.Length : 0;
			SBUtils.__Global.SetLength(ref Master, Len);
			SBUtils.__Global.Move(KeyMaterial.GetS(), 0, Master, 0, Len);
		}

		/// <summary>
		/// SrpGetA must run before SrpGetClientKey because both work on the same context; the
		/// material's resulting A is then copied into the caller's A, resized to match.
		/// </summary>
		public void GetClientKeyParam(string UserName, string UserPassword, ref byte[] A)
		{
			TElSRPKeyMaterial KeyMaterial = FKeyMaterial as TElSRPKeyMaterial;
			SBSRP.__Global.SrpGetA(UserName, UserPassword, ref KeyMaterial.FSRPContext);
			SBSRP.__Global.SrpGetClientKey(ref KeyMaterial.FSRPContext);
			int l = KeyMaterial.A != null ? KeyMaterial.A.Length : 0;
			SBUtils.__Global.SetLength(ref A, l);
			SBUtils.__Global.Move(KeyMaterial.A, 0, A, 0, l);
		}

		public override TElPublicKeyCrypto.MetaClass GetMetaClass()
		{
			return TElSRPPublicKeyCrypto.MetaClass.instance;
		}
		protected internal static string GetDescription()
		{
			return TElSRPPublicKeyCrypto.MetaClass.instance.GetDescription();
		}

		protected internal static string GetName()
		{
			return TElSRPPublicKeyCrypto.MetaClass.instance.GetName();
		}

		protected internal static bool IsAlgorithmSupported(byte[] OID)
		{
			return TElSRPPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(OID);
		}

		protected internal static bool IsAlgorithmSupported(int Alg)
		{
			return TElSRPPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(Alg);
		}
	}

}

namespace SBOCSPCommon
{
	/// <summary>
	/// Exposes everything inherited from SBOCSPCommon.__Global under the name Unit; it adds no
	/// members.
	/// </summary>
	[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public class Unit : SBOCSPCommon.__Global
	{
	}

}

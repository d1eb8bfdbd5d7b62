/*
 * Runs ElGamal signing, encryption, decryption and verification through a crypto provider, using
 * the streaming Init, Update and Final lifecycle inherited from TElPublicKeyCrypto. Each Init
 * checks the key material, empties FSpool, builds a temporary property set carrying the hash OID
 * and opens a provider context in FContext. Each Update and Final call appends provider output to
 * FSpool by first asking the provider for a size and then writing. The Final methods then either
 * write the whole spool out or map the verify status, and release the context. FSpool and FContext
 * hold the state of one operation, so Init must come before its Update and Final calls.
 * EncodeResult and DecodeResult convert between a pair of values and one SBElgamal blob, and
 * MetaClass is the singleton factory that reports the supported algorithm ids.
 */
namespace SBPublicKeyCrypto {
using System;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
public partial class TElElGamalPublicKeyCrypto : TElPublicKeyCrypto {
	/// <summary>
	/// Collects all provider output for the current operation: each Init empties it, each Update
	/// and Final appends to it, and the sign, encrypt and decrypt Final methods pass the whole
	/// buffer to WriteToOutput.
	/// </summary>
	protected internal byte[] FSpool;
	/* Protected routines */
	protected internal override void AdjustContextProps(SBRDN.TElRelativeDistinguishedName Params) {
		base.AdjustContextProps(Params);
		// Adds the OID of FHashAlg under the hash-algorithm property, so the provider context
		// receives the digest setting that the constructors and Reset assign.
		Params.Add(SBCryptoProv.__Global.SB_CTXPROP_HASH_ALGORITHM, SBUtils.__Global.GetOIDByHashAlgorithm(FHashAlg), 0);
	}
	protected internal override bool GetSupportsEncryption() { return true; }
	protected internal override bool GetSupportsSigning() { return true; }
	protected internal override void SetKeyMaterial(TElPublicKeyMaterial Material) {
		// While an operation is running, new material is ignored, so the context opened with the
		// current key is not left paired with a different FKeyMaterial.
		if (FBusy) return;
		// Only ElGamal material is stored, because EstimateOutputSize casts KeyMaterial to
		// TElElGamalKeyMaterial to read P.
		if (!(Material is TElElGamalKeyMaterial)) throw new EElPublicKeyCryptoError("Invalid key material type");
		FKeyMaterial = Material;
	}
	protected internal override void SignInit(bool Detached) {
		if (FKeyMaterial == null) throw new EElPublicKeyCryptoError("Bad key material");
		if (!(FKeyMaterial.PublicKey)) throw new EElPublicKeyCryptoError("Bad key material");
		// Empties the spool so bytes left from an earlier operation are not written in front of
		// this one's output.
		SBUtils.__Global.SetLength(ref FSpool, 0);
		SBRDN.TElRelativeDistinguishedName Params = new SBRDN.TElRelativeDistinguishedName();
		// Params exists only to open the context; the finally block frees it whether or not the
		// provider call throws.
		try {
			AdjustContextProps(Params);
			// Uses algorithm id 29699, which MetaClass.IsAlgorithmSupported accepts, and stores
			// the context for SignUpdate and SignFinal.
			FContext = GetSuitableCryptoProvider().SignInit(29699, FKeyMaterial.FKey, Detached, Params, null, null);
		} finally {
			object ParamsObj = Params;
			// FreeAndNil takes an object by reference, so Params is passed through ParamsObj and
			// assigned back afterwards.
			SBUtils.__Global.FreeAndNil(ref ParamsObj);
			Params = ParamsObj as SBRDN.TElRelativeDistinguishedName;
		}
	}
	protected internal override void SignUpdate(byte[] Buffer, int Index, int Size) {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// First pass uses a null buffer at offset 0, so the provider only reports in
					// RB how many bytes it would produce.
					CP.SignUpdate(FContext, Buffer, Index, Size, ref SizeProbe, 0, ref RB, null, null, null);
		};
		// WP is the write position, equal to the bytes already spooled; a null spool counts as
		// empty.
		int WP = (FSpool != null) ? FSpool.Length : 0;
		// Grows the spool by the probed amount so the second call has room after the existing
		// data.
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		// Second pass writes at WP and sets RB to the number of bytes actually written.
		CP.SignUpdate(
			FContext, Buffer, Index, Size, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		// Trims to the real length; for example, with 10 bytes spooled and a probe of 40 the spool
		// grows to 50, and if 32 bytes are written it is cut to 42, so no unused tail remains.
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
	}
	protected internal override void SignFinal() {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Uses the same probe, grow, write and trim sequence as SignUpdate for the
					// provider's closing bytes.
					CP.SignFinal(FContext, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.SignFinal(
			FContext, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		TElElGamalPublicKeyCrypto Self = this;
		byte[] OutData = ( FSpool );
		int OutIndex = 0;
		byte[] SizeSource = ( FSpool );
		int OutSize = (SizeSource != null) ? SizeSource.Length : 0;
		// Writes the entire spool from index 0, so output from every Update plus the final bytes
		// leaves in one piece; a null spool gives a size of 0.
		Self.WriteToOutput(OutData, OutIndex, OutSize);
		// Releases the provider context, so a new operation needs a fresh Init.
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}
	protected internal override void EncryptInit() {
		if (FKeyMaterial == null) throw new EElPublicKeyCryptoError("Bad key material");
		if (!(FKeyMaterial.PublicKey)) throw new EElPublicKeyCryptoError("Bad key material");
		SBUtils.__Global.SetLength(ref FSpool, 0);
		SBRDN.TElRelativeDistinguishedName Params = new SBRDN.TElRelativeDistinguishedName();
		try {
			AdjustContextProps(Params);
			// The encryption context is opened with the same algorithm id and the public key check
			// made above.
			FContext = GetSuitableCryptoProvider().EncryptInit(29699, 0, FKeyMaterial.FKey, Params, null, null);
		} finally {
			object ParamsObj = Params;
			SBUtils.__Global.FreeAndNil(ref ParamsObj);
			Params = ParamsObj as SBRDN.TElRelativeDistinguishedName;
		}
	}
	protected internal override void EncryptUpdate(byte[] Buffer, int Index, int Size) {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Same two-pass append as SignUpdate, applied to encryption output.
					CP.EncryptUpdate(FContext, Buffer, Index, Size, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.EncryptUpdate(
			FContext, Buffer, Index, Size, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
	}
	protected internal override void EncryptFinal() {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Collects the provider's remaining ciphertext before the whole spool is
					// written out below.
					CP.EncryptFinal(FContext, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.EncryptFinal(
			FContext, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		TElElGamalPublicKeyCrypto Self = this;
		byte[] OutData = ( FSpool );
		int OutIndex = 0;
		byte[] SizeSource = ( FSpool );
		int OutSize = (SizeSource != null) ? SizeSource.Length : 0;
		Self.WriteToOutput(OutData, OutIndex, OutSize);
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}
	protected internal override void DecryptInit() {
		if (FKeyMaterial == null) throw new EElPublicKeyCryptoError("Bad key material");
		// Decryption requires the secret part of the key, whereas the other Init methods check
		// only PublicKey.
		if (!(FKeyMaterial.SecretKey)) throw new EElPublicKeyCryptoError("Bad key material");
		SBUtils.__Global.SetLength(ref FSpool, 0);
		SBRDN.TElRelativeDistinguishedName Params = new SBRDN.TElRelativeDistinguishedName();
		try {
			AdjustContextProps(Params);
			FContext = GetSuitableCryptoProvider().DecryptInit(29699, 0, FKeyMaterial.FKey, Params, null, null);
		} finally {
			object ParamsObj = Params;
			SBUtils.__Global.FreeAndNil(ref ParamsObj);
			Params = ParamsObj as SBRDN.TElRelativeDistinguishedName;
		}
	}
	protected internal override void DecryptUpdate(byte[] Buffer, int Index, int Size) {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Same two-pass append as SignUpdate, applied to decrypted output.
					CP.DecryptUpdate(FContext, Buffer, Index, Size, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.DecryptUpdate(
			FContext, Buffer, Index, Size, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
	}
	protected internal override void DecryptFinal() {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Collects the provider's remaining plaintext before the whole spool is
					// written out below.
					CP.DecryptFinal(FContext, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.DecryptFinal(
			FContext, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		TElElGamalPublicKeyCrypto Self = this;
		byte[] OutData = ( FSpool );
		int OutIndex = 0;
		byte[] SizeSource = ( FSpool );
		int OutSize = (SizeSource != null) ? SizeSource.Length : 0;
		Self.WriteToOutput(OutData, OutIndex, OutSize);
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}
	protected internal override void VerifyInit( bool Detached, byte[] Signature, int Index, int SigSize ) {
		if (FKeyMaterial == null) throw new EElPublicKeyCryptoError("Bad key material");
		if (!(FKeyMaterial.PublicKey)) throw new EElPublicKeyCryptoError("Bad key material");
		SBUtils.__Global.SetLength(ref FSpool, 0);
		SBRDN.TElRelativeDistinguishedName Params = new SBRDN.TElRelativeDistinguishedName();
		try {
			AdjustContextProps(Params);
			// The signature is given to the provider when the context opens; VerifyUpdate then
			// feeds only the signed data.
			FContext = GetSuitableCryptoProvider().VerifyInit(29699, FKeyMaterial.FKey, Signature, Index, SigSize, Params, null, null);
		} finally {
			object ParamsObj = Params;
			SBUtils.__Global.FreeAndNil(ref ParamsObj);
			Params = ParamsObj as SBRDN.TElRelativeDistinguishedName;
		}
	}
	protected internal override void VerifyUpdate(byte[] Buffer, int Index, int Size) {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					// Same two-pass append as SignUpdate; anything the provider produces here is
					// kept in the spool and never written to output.
					CP.VerifyUpdate(FContext, Buffer, Index, Size, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		CP.VerifyUpdate(
			FContext, Buffer, Index, Size, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
	}
	protected internal override TSBPublicKeyVerificationResult VerifyFinal() {
		SBCryptoProv.TElCustomCryptoProvider CP = GetSuitableCryptoProvider();
		int RB = 0;
		{
					byte[] SizeProbe = null;
					CP.VerifyFinal(FContext, ref SizeProbe, 0, ref RB, null, null, null);
		};
		int WP = (FSpool != null) ? FSpool.Length : 0;
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		// The int return value is the provider's verification status; the spooled bytes are not
		// used for the result.
		int VerifyResult = CP.VerifyFinal(
			FContext, 
			ref FSpool, 
			WP, ref RB, null, null, null);
		SBUtils.__Global.SetLength(ref FSpool, WP + RB);
		TSBPublicKeyVerificationResult Result;
		// Maps the status: 0 to success, 1 to invalid signature and 2 to key not found; any other
		// value, such as 3, becomes a general failure.
		switch (VerifyResult) {
			case 0: 
				Result = TSBPublicKeyVerificationResult.pkvrSuccess;
				break;
			case 1: 
				Result = TSBPublicKeyVerificationResult.pkvrInvalidSignature;
				break;
			case 2: 
				Result = TSBPublicKeyVerificationResult.pkvrKeyNotFound;
				break;
			default: 
				Result = TSBPublicKeyVerificationResult.pkvrFailure;
				break;
		}
		// The context is released before the result is returned, so the next operation needs a
		// fresh VerifyInit.
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
		return Result;
	}
	/// <summary>
	/// Every estimate is based on the byte length of P. For a 128-byte P, encryption and detached
	/// signing give 2*128+16 = 272, decryption gives 128 and verification gives 0; any other
	/// operation keeps the initial 0.
	/// </summary>
	protected internal override int EstimateOutputSize(byte[] InBuffer, int InIndex, int InSize, TSBPublicKeyOperation Operation) {
		int Result = 0;
		if(!((KeyMaterial is TElElGamalKeyMaterial))) {
			throw new EElPublicKeyCryptoError("Bad key material");
		}
		// Encryption input longer than P is rejected; when P is null its length counts as 0, so
		// any non-empty input is rejected.
		if (Operation == TSBPublicKeyOperation.pkoEncrypt && InSize > (( KeyMaterial as TElElGamalKeyMaterial).P!=null ? (( KeyMaterial as TElElGamalKeyMaterial).P).Length : 0)) {
			throw new EElPublicKeyCryptoError("Input is too long");
		}
		TSBPublicKeyOperation Op = Operation;
		if(Op==TSBPublicKeyOperation.pkoEncrypt || Op==TSBPublicKeyOperation.pkoSignDetached) {
			Result = ((( KeyMaterial as TElElGamalKeyMaterial).P!=null) ? (( KeyMaterial as TElElGamalKeyMaterial).P).Length : 0) * 2 + 16;
		}
		else {if(Op==TSBPublicKeyOperation.pkoDecrypt) {
			Result = (( KeyMaterial as TElElGamalKeyMaterial).P!=null) ? (( KeyMaterial as TElElGamalKeyMaterial).P).Length : 0;
		}
		else {if(Op==TSBPublicKeyOperation.pkoVerify) {
			Result = 0;
		}}}
		return Result;
	}
	protected internal void Reset() {
		// Restores the defaults: input is treated as a hash, binary input and output encodings,
		// and the same hash constant the constructors set.
		FInputIsHash = true;
		FInputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
		FOutputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
		FHashAlg = 28929;
	}
	protected override void Dispose(bool Disposing) {
		base.Dispose(Disposing);
	}
	/* Public routines */
	public TElElGamalPublicKeyCrypto(byte[] OID, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : base(CryptoProvider) {
		// The OID is checked through this class's MetaClass; an unsupported id throws before
		// FHashAlg is set.
		if (!((((TElElGamalPublicKeyCrypto.MetaClass)(GetMetaClass()))).IsAlgorithmSupported(OID))) {
			throw new EElPublicKeyCryptoError("Unsupported algorithm: {0}");
		}
		FHashAlg = 28929;
	}
	public TElElGamalPublicKeyCrypto(int Alg, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : base(CryptoProvider) {
		// MetaClass accepts only 14 or 29699; any other id throws here.
		if (!((((TElElGamalPublicKeyCrypto.MetaClass)(GetMetaClass()))).IsAlgorithmSupported(Alg))) {
			throw new EElPublicKeyCryptoError("Unsupported algorithm: {0}");
		}
		FHashAlg = 28929;
	}
	/// <summary>
	/// The parameterless form uses algorithm id 14.
	/// </summary>
	public TElElGamalPublicKeyCrypto(SBCryptoProv.TElCustomCryptoProvider CryptoProvider = null) : this(14, CryptoProvider) { }
	public void EncodeResult(
		byte[] A, int AIndex, int ASize, 
		byte[] B, int BIndex, int BSize, 
		ref byte[] Blob, int BlobIndex, ref int BlobSize) {
		{
			byte[] LA = SBUtils.__Global.Copy(A, AIndex, ASize);
			byte[] LB = SBUtils.__Global.Copy(B, BIndex, BSize);
			byte[] LBlob = null;
			SBUtils.__Global.SetLength(ref LBlob, BlobSize);
			int I = BlobSize;
			SBElgamal.__Global.EncodeResult(LA, LB, ref LBlob, ref I);
			// The encoding is copied into Blob only if it fits, but BlobSize is always updated.
			// For example, with 64 bytes available and 80 needed, nothing is copied and BlobSize
			// becomes 80, so the caller can retry with a larger buffer.
			if (I <= BlobSize) SBUtils.__Global.Move(LBlob, 0, Blob, BlobIndex, I);
			BlobSize = I;
		}
	}
	public void DecodeResult(
		byte[] Blob, int BlobIndex, int BlobSize, 
		ref byte[] A, int AIndex, ref int ASize, 
		ref byte[] B, int BIndex, ref int BSize) {
		{
			byte[] LBlob = SBUtils.__Global.Copy(Blob, BlobIndex, BlobSize);
			byte[] LA = null;
			SBUtils.__Global.SetLength(ref LA, ASize);
			byte[] LB = null;
			SBUtils.__Global.SetLength(ref LB, BSize);
			int I = ASize;
			int J = BSize;
			SBElgamal.__Global.DecodeResult(LBlob, ref LA, ref I, ref LB, ref J);
			// Both parts are copied only when both fit; the sizes are updated either way so the
			// caller can learn the lengths it needs.
			if (I <= ASize && J <= BSize) {
				SBUtils.__Global.Move(LA, 0, A, AIndex, I);
				SBUtils.__Global.Move(LB, 0, B, BIndex, J);
			}
			ASize = I;
			BSize = J;
		}
	}
	public override TElPublicKeyCrypto.MetaClass GetMetaClass() {
		// Every instance shares the single MetaClass object that is created in its static
		// constructor.
		return MetaClass.instance;
	}
	protected internal static string GetDescription() { return MetaClass.instance.GetDescription(); }
	protected internal static string GetName() { return MetaClass.instance.GetName(); }
	/// <summary>
	/// These static helpers forward to the singleton, so they give the same answers as the instance
	/// methods.
	/// </summary>
	protected internal static bool IsAlgorithmSupported(byte[] OID) { return MetaClass.instance.IsAlgorithmSupported(OID); }
	protected internal static bool IsAlgorithmSupported(int Alg) { return MetaClass.instance.IsAlgorithmSupported(Alg); }
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	new public class MetaClass : TElPublicKeyCrypto.MetaClass {
		internal static readonly MetaClass instance;
		static MetaClass() {
			instance = new MetaClass();
		}
		new public static TElElGamalPublicKeyCrypto.MetaClass Instance { 
			get { return instance; }
		}
		protected internal MetaClass() : base() { }
		public override System.Type ActualType { 
			get { return typeof(TElElGamalPublicKeyCrypto); } 
		}
		public override object @new() {
			// The parameterless and provider-only factories go through the constructor that uses
			// algorithm id 14.
			return new TElElGamalPublicKeyCrypto();
		}
		public override object @new(SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {
			return new TElElGamalPublicKeyCrypto(CryptoProvider);
		}
		public override object @new(int Alg, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {
			return new TElElGamalPublicKeyCrypto(Alg, CryptoProvider);
		}
		public override object @new(byte[] OID, [DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {
			return new TElElGamalPublicKeyCrypto(OID, CryptoProvider);
		}
		protected internal override string GetDescription() {
			return "Implements Elgamal signing and encryption operations.";
		}
		protected internal override string GetName() {
			return "Elgamal";
		}
		/// <summary>
		/// No OID is recognised; only integer algorithm ids are accepted.
		/// </summary>
		protected internal override bool IsAlgorithmSupported(byte[] OID) { return false; }
		protected internal override bool IsAlgorithmSupported(int Alg) {
			// 14 is the default id used by the parameterless constructor, and 29699 is the id
			// every provider Init call passes.
			return Alg == 14 || Alg == 29699;
		}
	}
}
}

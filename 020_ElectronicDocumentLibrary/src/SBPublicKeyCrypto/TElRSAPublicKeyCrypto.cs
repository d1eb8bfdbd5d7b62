/*
 * Performs RSA signing, verification, encryption and decryption by handing the work to a crypto
 * provider. A constructor takes an OID or an integer algorithm code and picks PKCS1, PSS or OAEP,
 * which sets whether signing, encryption or both are allowed. Every operation runs Init, then any
 * number of Update calls, then Final. Init checks the key material and support flags, builds a
 * parameter list with AdjustContextProps and stores the provider context in FContext. Update and
 * Final append provider output to FSpool, and Final releases the context. The option setters do
 * nothing while FBusy is set and push new values into an open context.
 */
using System;
using System.Runtime.InteropServices;
using SBPublicKeyCrypto;
using SBCustomCrypto;
using SBUtils;
using SBRDN;
using SBConstants;
using QUABELIO;
using SBASN1Tree;
using SBX509;
using SBPKCS8;
using SBPKCS11;
using SBRSA;
using SBSSLKeyMaterials;
using SBSymmetricCrypto;
using SBCryptoProv;
using SBCryptoProvUtils;
using static SBUtils.__Global;
using static SBConstants.__Global;
using static SBCryptoProv.__Global;
using static SBCryptoProvUtils.__Global;
using static SBPublicKeyCrypto.__Global;
namespace SBPublicKeyCrypto
{
/* TElRSAPublicKeyCrypto */
[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
public partial class TElRSAPublicKeyCrypto : TElPublicKeyCrypto
{

	/// <summary>
	/// Algorithm code passed to every provider Init call. The integer constructor and
	/// IsAlgorithmSupported(int) also accept it as an input code.
	/// </summary>
	private const int ALG_PK_RSA = 29697;

	/// <summary>
	/// Integer codes accepted by the integer constructor. ALG_RSA_PSS and ALG_RSA_OAEP select their
	/// own schemes, and every other accepted code selects PKCS1.
	/// </summary>
	private const int ALG_RSA_ENCRYPTION = 0;

	private const int ALG_MD2_RSA = 1;

	private const int ALG_MD5_RSA = 2;

	private const int ALG_SHA1_RSA = 3;

	private const int ALG_SHA224_RSA = 7;

	private const int ALG_SHA256_RSA = 8;

	private const int ALG_SHA384_RSA = 9;

	private const int ALG_SHA512_RSA = 10;

	private const int ALG_RSA_PSS = 11;

	private const int ALG_RSA_OAEP = 12;

	private const int ALG_RIPEMD160_RSA = 13;

	/// <summary>
	/// Compared with the provider's algorithm class in DecryptKey. A decrypted key is accepted only
	/// when its class is one of these two values.
	/// </summary>
	private const int ALG_CLASS_BLOCK = 1;

	private const int ALG_CLASS_STREAM = 2;

	/// <summary>
	/// OID this instance was built for. The OID constructor stores the caller's array, and the
	/// integer constructor looks the OID up from the code.
	/// </summary>
	protected internal byte[] FOID;

	/// <summary>
	/// Set by the constructors and SetCryptoType. Init methods throw "Unsupported operation" when
	/// the matching flag is false.
	/// </summary>
	protected internal bool FSupportsEncryption;

	protected internal bool FSupportsSigning;

	protected internal TSBRSAPublicKeyCryptoType FCryptoType;

	protected internal bool FUseAlgorithmPrefix;

	/// <summary>
	/// Output accumulator for the current operation. Each Init empties it, Update and Final calls
	/// append to it, and Sign, Encrypt and Decrypt Final write it out in one piece.
	/// </summary>
	protected internal byte[] FSpool;

	/// <summary>
	/// Passed to the provider unchanged as a context property. It is empty unless a caller sets it.
	/// </summary>
	protected internal byte[] FHashFuncOID;

	/// <summary>
	/// The PSS options (salt size, trailer field, MGF algorithm) use zero to mean unset.
	/// AdjustContextProps leaves a zero value out of the parameter list, so the provider's own
	/// default applies.
	/// </summary>
	protected internal int FSaltSize;

	protected internal int FTrailerField;

	protected internal int FMGFAlgorithm;

	/// <summary>
	/// Builds the parameter list the provider receives at Init. The base class adds its entries
	/// first. SSL3 sends only SB_OID_SSL3 as the hash algorithm and no scheme. Other types send the
	/// OID of FHashAlg plus a scheme entry for OAEP, PSS or PKCS1. Only PSS adds the salt, trailer
	/// and MGF entries.
	/// </summary>
	protected internal override void AdjustContextProps(TElRelativeDistinguishedName Params)
	{
		base.AdjustContextProps(Params);

		Params.Add(SB_CTXPROP_USE_ALGORITHM_PREFIX, GetBufferFromBool(FUseAlgorithmPrefix));

		Params.Add(SB_CTXPROP_HASH_FUNC_OID, FHashFuncOID);

		if (FCryptoType != TSBRSAPublicKeyCryptoType.rsapktSSL3)
		{
			Params.Add(SB_CTXPROP_HASH_ALGORITHM, GetOIDByHashAlgorithm(FHashAlg));
			if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktOAEP)
				Params.Add(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_OAEP);
			else
				if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktPSS)
			{
				Params.Add(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_PSS);
				// Example: with SaltSize 20 a salt entry holding 20 is added. With SaltSize 0 no
				// entry is added.
				if (FSaltSize != 0)
					Params.Add(SB_CTXPROP_SALT_SIZE, GetBufferFromInteger(FSaltSize));
				if (FTrailerField != 0)
					Params.Add(SB_CTXPROP_TRAILER_FIELD, GetBufferFromInteger(FTrailerField));
				if (FMGFAlgorithm != 0)
					Params.Add(SB_CTXPROP_MGF_ALGORITHM, GetOIDByAlgorithm(FMGFAlgorithm));
			}
			else
					if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktPKCS1)
			{
				Params.Add(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_PKCS1);
			}
		}
		else
			Params.Add(SB_CTXPROP_HASH_ALGORITHM, SB_OID_SSL3);
	}

	protected internal override bool GetSupportsEncryption()
	{
		return FSupportsEncryption;
	}

	protected internal override bool GetSupportsSigning()
	{
		return FSupportsSigning;
	}

	/// <summary>
	/// Does nothing while an operation is busy. Material that is not RSA raises an exception, so
	/// FKeyMaterial only ever holds RSA material through this path.
	/// </summary>
	protected internal override void SetKeyMaterial(TElPublicKeyMaterial Material)
	{
		if (FBusy)
			return;
		if (!(Material is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		FKeyMaterial = Material;
	}

	/// <summary>
	/// Sets both support flags to true, then clears encryption for PSS or signing for OAEP, so
	/// PKCS1 and SSL3 keep both. When a context is already open, SSL3 updates only the
	/// hash-algorithm property, and the other three types update the scheme property.
	/// </summary>
	protected internal void SetCryptoType(TSBRSAPublicKeyCryptoType Value)
	{
		if (FBusy)
			return;
		FCryptoType = Value;
		FSupportsEncryption = true;
		FSupportsSigning = true;
		if (Value == TSBRSAPublicKeyCryptoType.rsapktPSS)
			FSupportsEncryption = false;
		else
			if (Value == TSBRSAPublicKeyCryptoType.rsapktOAEP)
			FSupportsSigning = false;
		else
				if (Value == TSBRSAPublicKeyCryptoType.rsapktSSL3 && FContext != null)
			FContext.SetContextProp(SB_CTXPROP_HASH_ALGORITHM, SB_OID_SSL3);

		if (FContext != null)
		{
			if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktOAEP)
				FContext.SetContextProp(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_OAEP);
			else
				if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktPSS)
				FContext.SetContextProp(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_PSS);
			else
					if (FCryptoType == TSBRSAPublicKeyCryptoType.rsapktPKCS1)
				FContext.SetContextProp(SB_CTXPROP_ALGORITHM_SCHEME, SB_ALGSCHEME_PKCS1);
		}
	}

	protected internal void SetUseAlgorithmPrefix(bool Value)
	{
		if (FBusy)
			return;
		FUseAlgorithmPrefix = Value;
		if (FContext != null)
			FContext.SetContextProp(SB_CTXPROP_USE_ALGORITHM_PREFIX, GetBufferFromBool(Value));
	}

	protected internal void SetHashFuncOID(byte[] Value)
	{
		if (FBusy)
			return;
		// Keeps a copy, so later changes to the caller's array do not alter the stored field.
		FHashFuncOID = CloneBuffer(Value);
		if (FContext != null)
			FContext.SetContextProp(SB_CTXPROP_HASH_FUNC_OID, Value);
	}

	/// <summary>
	/// While busy, returns the cached value as it is. Otherwise, when a context exists, reloads the
	/// cache from the context's salt property, using 0 when the property is absent. With no
	/// context, the cached value is returned.
	/// </summary>
	protected internal int GetSaltSize()
	{
		int tmpResult;
		tmpResult = FSaltSize;
		if (FBusy)
			return tmpResult;
		if (FContext != null)
		{
			FSaltSize = GetIntegerPropFromBuffer(FContext.GetContextProp(SB_CTXPROP_SALT_SIZE, null), 0);
			tmpResult = FSaltSize;
		}
		return tmpResult;
	}

	protected internal void SetSaltSize(int Value)
	{
		if (FBusy)
			return;
		FSaltSize = Value;
		if (FContext != null)
			FContext.SetContextProp(SB_CTXPROP_SALT_SIZE, GetBufferFromInteger(FSaltSize));
	}

	/// <summary>
	/// Same pattern as GetSaltSize: the cache is returned while busy, and is refreshed from the
	/// context's trailer property (default 0) when a context exists.
	/// </summary>
	protected internal int GetTrailerField()
	{
		int tmpResult;
		tmpResult = FTrailerField;
		if (FBusy)
			return tmpResult;
		if (FContext != null)
		{
			FTrailerField = GetIntegerPropFromBuffer(FContext.GetContextProp(SB_CTXPROP_TRAILER_FIELD, null), 0);
			tmpResult = FTrailerField;
		}
		return tmpResult;
	}

	protected internal void SetTrailerField(int Value)
	{
		if (FBusy)
			return;
		FTrailerField = Value;
		if (FContext != null)
			FContext.SetContextProp(SB_CTXPROP_TRAILER_FIELD, GetBufferFromInteger(FTrailerField));
	}

	/// <summary>
	/// Turns the MGF OID stored in the context back into an algorithm code with GetAlgorithmByOID
	/// and caches it. While busy, or with no context, the cached code is returned.
	/// </summary>
	protected internal int GetMGFAlgorithm()
	{
		int tmpResult;
		tmpResult = FMGFAlgorithm;
		if (FBusy)
			return tmpResult;
		if (FContext != null)
		{
			FMGFAlgorithm = GetAlgorithmByOID(FContext.GetContextProp(SB_CTXPROP_MGF_ALGORITHM, null), false);
			tmpResult = FMGFAlgorithm;
		}
		return tmpResult;
	}

	protected internal void SetMGFAlgorithm(int Value)
	{
		if (FBusy)
			return;
		FMGFAlgorithm = Value;
		if (FContext != null)
			FContext.SetContextProp(SB_CTXPROP_MGF_ALGORITHM, GetOIDByAlgorithm(FMGFAlgorithm));
	}

	/// <summary>
	/// Starts a signature. It requires signing support, RSA material that holds the secret key, and
	/// Detached set to true. The spool is emptied so output from an earlier operation does not leak
	/// in.
	/// </summary>
	protected internal override void SignInit(bool Detached)
	{
		TElRelativeDistinguishedName Params;

		if (!FSupportsSigning)
			throw new EElPublicKeyCryptoError("Unsupported operation");
		if (!(FKeyMaterial is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!FKeyMaterial.SecretKey)
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!Detached)
			throw new EElPublicKeyCryptoError("Only detached signatures are supported");
		SetLength(ref FSpool, 0);
		Params = new TElRelativeDistinguishedName();

		try
		{
			AdjustContextProps(Params);
			FContext = GetSuitableCryptoProvider().SignInit(ALG_PK_RSA, FKeyMaterial.FKey,
			Detached, Params, null, null);
		}
		finally
		{
			// Params is released in this finally block, so the list is freed even if the
			// provider's SignInit throws.
			object __tempObject = Params;
			FreeAndNil(ref __tempObject);
			Params = __tempObject as TElRelativeDistinguishedName;
		}
	}

	/// <summary>
	/// Two-pass append. The first provider call passes no output buffer and only learns how many
	/// bytes this chunk will produce. The spool is then grown by that amount, and the second call
	/// writes at the old end. Example: the spool holds 10 bytes and 5 are reported, so the spool
	/// grows to 15 and writing starts at offset 10.
	/// </summary>
	protected internal override void SignUpdate(byte[] Buffer, int Index, int Size)
	{
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int BufferSize;

		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte000 = null;
		CryptoProvider.SignUpdate(FContext, Buffer, Index, Size, ref TempArrayOfByte000, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			BufferSize = 0;
		else
			BufferSize = FSpool.Length;
		SetLength(ref FSpool, BufferSize + OutSize);
		CryptoProvider.SignUpdate(FContext, Buffer, Index, Size, ref FSpool, BufferSize, ref OutSize, null, null, null);

		// Trims the spool to the byte count reported by the second call, which may be smaller than
		// the first estimate.
		SetLength(ref FSpool, BufferSize + OutSize);
	}

	/// <summary>
	/// Ends the signature with the same two-pass append as SignUpdate. It then writes the whole
	/// spool to the output and releases the provider context, so a new SignInit is needed before
	/// signing again.
	/// </summary>
	protected internal override void SignFinal()
	{
		TSBProgressFunc OnProgressFunc;
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int TotalOutSize;

		if (FWorkingThread != null)
			OnProgressFunc = ((TElPublicKeyCryptoWorkingThread)FWorkingThread).ProgressHandler;
		else
			OnProgressFunc = null;
		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte001 = null;
		CryptoProvider.SignFinal(FContext, ref TempArrayOfByte001, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			TotalOutSize = 0;
		else
			TotalOutSize = FSpool.Length;
		SetLength(ref FSpool, TotalOutSize + OutSize);
		CryptoProvider.SignFinal(FContext, ref FSpool, TotalOutSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, TotalOutSize + OutSize);
		// Writing starts at offset 0, so bytes spooled by earlier SignUpdate calls are included
		// along with the final ones.
		WriteToOutput(FSpool, 0, TotalOutSize + OutSize);
		// Releasing the context leaves FContext unusable for later Update or Final calls.
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}

	/// <summary>
	/// Starts encryption. It checks that the material is RSA and that encryption is supported, but
	/// unlike DecryptInit it does not require the secret key.
	/// </summary>
	protected internal override void EncryptInit()
	{
		TElRelativeDistinguishedName Params;

		if (!(FKeyMaterial is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!FSupportsEncryption)
			throw new EElPublicKeyCryptoError("Unsupported operation");
		SetLength(ref FSpool, 0);
		Params = new TElRelativeDistinguishedName();

		try
		{
			AdjustContextProps(Params);
			FContext = GetSuitableCryptoProvider().EncryptInit(ALG_PK_RSA, 0, FKeyMaterial.FKey,
			Params, null, null);
		}
		finally
		{
			object __tempObject = Params;
			FreeAndNil(ref __tempObject);
			Params = __tempObject as TElRelativeDistinguishedName;
		}
	}

	/// <summary>
	/// Same two-pass append as SignUpdate, using the provider's EncryptUpdate.
	/// </summary>
	protected internal override void EncryptUpdate(byte[] Buffer, int Index, int Size)
	{
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int BufferSize;

		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte002 = null;
		CryptoProvider.EncryptUpdate(FContext, Buffer, Index, Size, ref TempArrayOfByte002, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			BufferSize = 0;
		else
			BufferSize = FSpool.Length;
		SetLength(ref FSpool, BufferSize + OutSize);
		CryptoProvider.EncryptUpdate(FContext, Buffer, Index, Size, ref FSpool, BufferSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, BufferSize + OutSize);
	}

	/// <summary>
	/// Ends encryption: appends the provider's final bytes, writes the whole spool out, then
	/// releases the context.
	/// </summary>
	protected internal override void EncryptFinal()
	{
		TSBProgressFunc OnProgressFunc;
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int TotalOutSize;

		if (FWorkingThread != null)
			OnProgressFunc = ((TElPublicKeyCryptoWorkingThread)FWorkingThread).ProgressHandler;
		else
			OnProgressFunc = null;
		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte003 = null;
		CryptoProvider.EncryptFinal(FContext, ref TempArrayOfByte003, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			TotalOutSize = 0;
		else
			TotalOutSize = FSpool.Length;
		SetLength(ref FSpool, TotalOutSize + OutSize);
		CryptoProvider.EncryptFinal(FContext, ref FSpool, TotalOutSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, TotalOutSize + OutSize);
		WriteToOutput(FSpool, 0, TotalOutSize + OutSize);
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}

	/// <summary>
	/// Starts decryption. It requires encryption support and RSA material that holds the secret
	/// key, and it empties the spool.
	/// </summary>
	protected internal override void DecryptInit()
	{
		TElRelativeDistinguishedName Params;

		if (!FSupportsEncryption)
			throw new EElPublicKeyCryptoError("Unsupported operation");
		if (!(FKeyMaterial is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!FKeyMaterial.SecretKey)
			throw new EElPublicKeyCryptoError("Bad key material");
		SetLength(ref FSpool, 0);
		Params = new TElRelativeDistinguishedName();

		try
		{
			AdjustContextProps(Params);
			FContext = GetSuitableCryptoProvider().DecryptInit(ALG_PK_RSA, 0, FKeyMaterial.FKey,
			Params, null, null);
		}
		finally
		{
			object __tempObject = Params;
			FreeAndNil(ref __tempObject);
			Params = __tempObject as TElRelativeDistinguishedName;
		}
	}

	/// <summary>
	/// Same two-pass append as SignUpdate, using the provider's DecryptUpdate.
	/// </summary>
	protected internal override void DecryptUpdate(byte[] Buffer, int Index, int Size)
	{
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int BufferSize;

		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte004 = null;
		CryptoProvider.DecryptUpdate(FContext, Buffer, Index, Size, ref TempArrayOfByte004, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			BufferSize = 0;
		else
			BufferSize = FSpool.Length;
		SetLength(ref FSpool, BufferSize + OutSize);
		CryptoProvider.DecryptUpdate(FContext, Buffer, Index, Size, ref FSpool, BufferSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, BufferSize + OutSize);
	}

	/// <summary>
	/// Ends decryption: appends the final bytes, writes the whole spool from offset 0, and releases
	/// the context.
	/// </summary>
	protected internal override void DecryptFinal()
	{
		TSBProgressFunc OnProgressFunc;
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int TotalOutSize;

		if (FWorkingThread != null)
			OnProgressFunc = ((TElPublicKeyCryptoWorkingThread)FWorkingThread).ProgressHandler;
		else
			OnProgressFunc = null;
		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte005 = null;
		CryptoProvider.DecryptFinal(FContext, ref TempArrayOfByte005, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			TotalOutSize = 0;
		else
			TotalOutSize = FSpool.Length;
		SetLength(ref FSpool, TotalOutSize + OutSize);
		CryptoProvider.DecryptFinal(FContext, ref FSpool, TotalOutSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, TotalOutSize + OutSize);
		WriteToOutput(FSpool, 0, TotalOutSize + OutSize);
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
	}

	/// <summary>
	/// Starts verification. It requires RSA material whose PublicKey flag is set and signing
	/// support. The signature bytes go to the provider here, so later Update calls carry only the
	/// signed data.
	/// </summary>
	protected internal override void VerifyInit(bool Detached, byte[] Signature, int Index, int SigSize)
	{
		TElRelativeDistinguishedName Params;

		if (!(FKeyMaterial is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!FKeyMaterial.PublicKey)
			throw new EElPublicKeyCryptoError("Bad key material");
		if (!FSupportsSigning)
			throw new EElPublicKeyCryptoError("Unsupported operation");
		SetLength(ref FSpool, 0);
		Params = new TElRelativeDistinguishedName();

		try
		{
			AdjustContextProps(Params);
			FContext = GetSuitableCryptoProvider().VerifyInit(ALG_PK_RSA, FKeyMaterial.FKey,
			Signature, Index, SigSize, Params, null, null);
		}
		finally
		{
			object __tempObject = Params;
			FreeAndNil(ref __tempObject);
			Params = __tempObject as TElRelativeDistinguishedName;
		}
	}

	protected internal override void VerifyUpdate(byte[] Buffer, int Index, int Size)
	{
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int BufferSize;

		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte006 = null;
		CryptoProvider.VerifyUpdate(FContext, Buffer, Index, Size, ref TempArrayOfByte006, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			BufferSize = 0;
		else
			BufferSize = FSpool.Length;
		SetLength(ref FSpool, BufferSize + OutSize);
		CryptoProvider.VerifyUpdate(FContext, Buffer, Index, Size, ref FSpool, BufferSize, ref OutSize, null, null, null);

		SetLength(ref FSpool, BufferSize + OutSize);
	}

	/// <summary>
	/// Ends verification by turning the provider's integer result into a verification result.
	/// Unlike the other Final methods, it never writes the spool to the output.
	/// </summary>
	protected internal override TSBPublicKeyVerificationResult VerifyFinal()
	{
		TSBPublicKeyVerificationResult Result;
		TSBProgressFunc OnProgressFunc;
		TElCustomCryptoProvider CryptoProvider;
		int OutSize;
		int TotalOutSize;
		int R;

		if (FWorkingThread != null)
			OnProgressFunc = ((TElPublicKeyCryptoWorkingThread)FWorkingThread).ProgressHandler;
		else
			OnProgressFunc = null;
		CryptoProvider = GetSuitableCryptoProvider();

		OutSize = 0;

		byte[] TempArrayOfByte007 = null;
		R = CryptoProvider.VerifyFinal(FContext, ref TempArrayOfByte007, 0, ref OutSize, null, null, null);

		if (FSpool == null)
			TotalOutSize = 0;
		else
			TotalOutSize = FSpool.Length;
		SetLength(ref FSpool, TotalOutSize + OutSize);
		R = CryptoProvider.VerifyFinal(FContext, ref FSpool, TotalOutSize, ref OutSize, null,
		null, null);
		// Provider codes: 0 means success, 1 an invalid signature and 2 a missing key. Any other
		// value, such as 3 or -1, maps to pkvrFailure.
		if (R == 0)
			Result = TSBPublicKeyVerificationResult.pkvrSuccess;
		else
			if (R == 1)
			Result = TSBPublicKeyVerificationResult.pkvrInvalidSignature;
		else
				if (R == 2)
			Result = TSBPublicKeyVerificationResult.pkvrKeyNotFound;
		else
			Result = TSBPublicKeyVerificationResult.pkvrFailure;
		// The context is released before the result is returned, so each verification needs its
		// own VerifyInit.
		FContext.CryptoProvider.ReleaseCryptoContext(ref FContext);
		return Result;
	}

	/// <summary>
	/// Returns the modulus length in bytes (Bits shifted right by 3). For sign and verify under
	/// PKCS1 or PSS it throws first. Encrypt and decrypt input may be at most the modulus length. A
	/// pre-hashed sign input may be at most the modulus length minus 11. Example: a 2048-bit key
	/// gives 256 bytes, so encrypt input is limited to 256 bytes and hash input to 245.
	/// </summary>
	protected internal override int EstimateOutputSize(byte[] InBuffer, int InIndex, int InSize, TSBPublicKeyOperation Operation)
	{
		if ((Operation == TSBPublicKeyOperation.pkoVerify || Operation == TSBPublicKeyOperation.pkoSign) 
		&& (CryptoType == TSBRSAPublicKeyCryptoType.rsapktPKCS1 || CryptoType == TSBRSAPublicKeyCryptoType.rsapktPSS))
		{
			throw new EElPublicKeyCryptoError("Only detached signatures are supported");
		}
		if (!(KeyMaterial is TElRSAKeyMaterial))
			throw new EElPublicKeyCryptoError("Bad key material");
		if ((Operation == TSBPublicKeyOperation.pkoEncrypt || Operation == TSBPublicKeyOperation.pkoDecrypt) 
		&& InSize > (KeyMaterial.Bits >> 3))
		{
			throw new EElPublicKeyCryptoError("Input is too long");
		}
		if (Operation == TSBPublicKeyOperation.pkoSign && InputIsHash && ((InSize > ((KeyMaterial.Bits >> 3) - 11))))
		{
			throw new EElPublicKeyCryptoError("Input is too long");
		}
		return KeyMaterial.Bits >> 3;
	}

	/// <summary>
	/// Restores defaults: PKCS1, both support flags off, algorithm prefix on, binary input and
	/// output, empty hash-function OID and zeroed PSS options. The constructors call it first and
	/// then set the flags for the chosen algorithm.
	/// </summary>
	protected internal void Reset()
	{
		FSupportsEncryption = false;
		FSupportsSigning = false;
		FInputIsHash = false;
		FUseAlgorithmPrefix = true;
		FCryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
		FInputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
		FOutputEncoding = TSBPublicKeyCryptoEncoding.pkeBinary;
		FHashFuncOID = EmptyBuffer;
		FSaltSize = 0;
		FMGFAlgorithm = 0;
		FTrailerField = 0;
	}

	protected override void Dispose(bool Disposing)
	{
		base.Dispose(Disposing);
	}

	/// <summary>
	/// Sorts the OID into one of three groups. The PKCS1-style OIDs enable both operations, PSS
	/// enables signing only, and OAEP enables encryption only. Any other OID throws, with the OID
	/// shown in text form. FHashAlg is then derived by mapping the OID to a signature algorithm and
	/// that to its hash.
	/// </summary>
	public TElRSAPublicKeyCrypto(byte[] OID, TElCustomCryptoProvider CryptoProvider = null)
		: base(CryptoProvider)
	{
		Reset();
		FHashFuncOID = EmptyBuffer;

		FOID = OID;
		FSaltSize = 0;
		FMGFAlgorithm = 0;
		FTrailerField = 0;
		if (CompareContent(OID, SB_OID_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA1_RSAENCRYPTION) || CompareContent(OID, SB_OID_MD2_RSAENCRYPTION) || CompareContent(OID, SB_OID_MD5_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA1_RSA) || CompareContent(OID, SB_OID_SHA224_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA256_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA384_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA512_RSAENCRYPTION))
		{
			FSupportsSigning = true;
			FSupportsEncryption = true;
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
		}
		else
			if (CompareContent(OID, SB_OID_RSAPSS))
		{
			FSupportsSigning = true;
			FSupportsEncryption = false;
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktPSS;
		}
		else
				if (CompareContent(OID, SB_OID_RSAOAEP))
		{
			FSupportsSigning = false;
			FSupportsEncryption = true;
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktOAEP;
		}
		else
		{
			throw new EElPublicKeyCryptoError(String.Format("Unsupported algorithm: {0}", OIDToStr(OID)));
		}
		FHashAlg = GetHashAlgorithmBySigAlgorithm(GetAlgorithmByOID(OID, false));
	}

	/// <summary>
	/// For PKCS1 codes, the OID is looked up as a public-key algorithm first and as a signature
	/// algorithm second. PSS and OAEP codes use their fixed OIDs. FHashAlg comes from the code
	/// itself.
	/// </summary>
	public TElRSAPublicKeyCrypto(int Alg, TElCustomCryptoProvider CryptoProvider = null)
		: base(CryptoProvider)
	{
		Reset();
		FHashFuncOID = EmptyBuffer;

		FOID = EmptyBuffer;
		if (Alg == ALG_RSA_ENCRYPTION || Alg == ALG_MD2_RSA || Alg == ALG_MD5_RSA || Alg == ALG_SHA1_RSA || Alg == ALG_SHA224_RSA || Alg == ALG_SHA256_RSA || Alg == ALG_SHA384_RSA || Alg == ALG_SHA512_RSA || Alg == ALG_RIPEMD160_RSA || Alg == ALG_PK_RSA)
		{
			FSupportsSigning = true;
			FSupportsEncryption = true;
			FOID = GetOIDByPKAlgorithm(Alg);
			// Used when the public-key lookup returns null or an empty array.
			if (FOID == null || FOID.Length == 0)
				FOID = GetOIDBySigAlgorithm(Alg);
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
		}
		else
			if (Alg == ALG_RSA_PSS)
		{
			FSupportsSigning = true;
			FSupportsEncryption = false;
			FOID = SB_OID_RSAPSS;
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktPSS;
		}
		else
				if (Alg == ALG_RSA_OAEP)
		{
			FSupportsSigning = false;
			FSupportsEncryption = true;
			FOID = SB_OID_RSAOAEP;
			FCryptoType = TSBRSAPublicKeyCryptoType.rsapktOAEP;
		}
		// An unrecognised code skips every branch and leaves FOID empty, so this check is the one
		// that rejects it.
		if (CompareContent(FOID, EmptyBuffer))
		{
			throw new EElPublicKeyCryptoError(String.Format("Unsupported algorithm: {0}", Alg));
		}
		FHashAlg = GetHashAlgorithmBySigAlgorithm(Alg);
	}

	/// <summary>
	/// Delegates to the OID constructor with SB_OID_RSAENCRYPTION, which gives PKCS1 with both
	/// signing and encryption enabled.
	/// </summary>
	public TElRSAPublicKeyCrypto(TElCustomCryptoProvider CryptoProvider = null)
		: this(SB_OID_RSAENCRYPTION, CryptoProvider)
	{
		FHashFuncOID = EmptyBuffer;
	}

	/// <summary>
	/// Asks the provider to unwrap an encrypted key using this instance's key and its algorithm
	/// OID. A block or stream key comes back as symmetric key material. Any other class is released
	/// and rejected.
	/// </summary>
	public override SBCustomCrypto.TElKeyMaterial DecryptKey(byte[] EncKey, int EncKeyStartIndex, int EncKeySize, byte[] EncKeyAlgOID, byte[] EncKeyAlgParams)
	{
		TElCustomCryptoProvider CryptoProvider;
		TElCustomCryptoKey InternalKey;
		int ACl;
		SBCustomCrypto.TElKeyMaterial result;

		CryptoProvider = GetSuitableCryptoProvider();
		InternalKey = CryptoProvider.DecryptKey(EncKey, EncKeyStartIndex, EncKeySize, EncKeyAlgOID,
		EncKeyAlgParams, KeyMaterial.FKey, GetOIDByAlgorithm(KeyMaterial.FKey.Algorithm), EmptyBuffer, null,
		null, null);
		ACl = InternalKey.CryptoProvider.GetAlgorithmClass(InternalKey.Algorithm);
		if (ACl == ALG_CLASS_BLOCK || ACl == ALG_CLASS_STREAM)
		{
			result = new TElSymmetricKeyMaterial(InternalKey, null);
		}
		else
		{
			// The unwrapped provider key is released before throwing, because no key-material
			// object will own it.
			InternalKey.CryptoProvider.ReleaseKey(ref InternalKey);
			throw new EElPublicKeyCryptoError("Unsupported key material");
		}
		return result;
	}

	public override TElPublicKeyCrypto.MetaClass GetMetaClass()
	{
		return TElRSAPublicKeyCrypto.MetaClass.instance;
	}

	/// <summary>
	/// The static helpers forward to the shared MetaClass instance, so they give the same answers
	/// as a class-level query.
	/// </summary>
	protected internal static string GetDescription()
	{
		return TElRSAPublicKeyCrypto.MetaClass.instance.GetDescription();
	}

	protected internal static string GetName()
	{
		return TElRSAPublicKeyCrypto.MetaClass.instance.GetName();
	}

	protected internal static bool IsAlgorithmSupported(byte[] OID)
	{
		return TElRSAPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(OID);
	}

	protected internal static bool IsAlgorithmSupported(int Alg)
	{
		return TElRSAPublicKeyCrypto.MetaClass.instance.IsAlgorithmSupported(Alg);
	}

	/// <summary>
	/// The setter goes through SetCryptoType, which keeps the support flags and any open context's
	/// scheme in step with the new type.
	/// </summary>
	public TSBRSAPublicKeyCryptoType CryptoType
	{
		get
		{
			return FCryptoType;
		}
		set
		{
			SetCryptoType(value);
		}
	}

	/// <summary>
	/// The setter also pushes the flag into an open context, and it is ignored while busy.
	/// </summary>
	public bool UseAlgorithmPrefix
	{
		get
		{
			return FUseAlgorithmPrefix;
		}
		set
		{
			SetUseAlgorithmPrefix(value);
		}
	}

	public byte[] HashFuncOID
	{
		get
		{
			return FHashFuncOID;
		}
		set
		{
			SetHashFuncOID(value);
		}
	}

	/// <summary>
	/// Reading may refresh the value from an open context, so it can differ from what was last set.
	/// </summary>
	public int SaltSize
	{
		get
		{
			return GetSaltSize();
		}
		set
		{
			SetSaltSize(value);
		}
	}

	public int TrailerField
	{
		get
		{
			return GetTrailerField();
		}
		set
		{
			SetTrailerField(value);
		}
	}

	/// <summary>
	/// Reads and writes an algorithm code, which is stored in the context as an OID.
	/// </summary>
	public int MGFAlgorithm
	{
		get
		{
			return GetMGFAlgorithm();
		}
		set
		{
			SetMGFAlgorithm(value);
		}
	}

	/// <summary>
	/// Class-level factory and descriptor. It creates instances from an OID or an algorithm code
	/// and answers support queries without needing an instance.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class MetaClass : TElPublicKeyCrypto.MetaClass
	{
		/// <summary>
		/// Single shared instance used by the static Instance property and by the outer class's
		/// static helpers.
		/// </summary>
		internal static readonly TElRSAPublicKeyCrypto.MetaClass instance = new TElRSAPublicKeyCrypto.MetaClass();

		protected internal MetaClass() { }

		public static TElRSAPublicKeyCrypto.MetaClass Instance
		{
			get
			{
				return instance;
			}
		}

		public override System.Type ActualType
		{
			get
			{
				return typeof(TElRSAPublicKeyCrypto);
			}
		}

		/// <summary>
		/// The parameterless overload produces the SB_OID_RSAENCRYPTION configuration through the
		/// default constructor.
		/// </summary>
		public override object @new()
		{
			return new TElRSAPublicKeyCrypto();
		}

		public override object @new(TElCustomCryptoProvider CryptoProvider)
		{
			return new TElRSAPublicKeyCrypto(CryptoProvider);
		}

		public override object @new(int Alg, TElCustomCryptoProvider CryptoProvider = null)
		{
			return new TElRSAPublicKeyCrypto(Alg, CryptoProvider);
		}

		public override object @new(byte[] OID, TElCustomCryptoProvider CryptoProvider = null)
		{
			return new TElRSAPublicKeyCrypto(OID, CryptoProvider);
		}

		protected internal override string GetDescription()
		{
			return "Implements base RSA encrypting and signing functionality";
		}

		protected internal override string GetName()
		{
			return "RSA";
		}

		/// <summary>
		/// Lists the OIDs reported as supported: eight PKCS1-style entries plus PSS and OAEP.
		/// </summary>
		protected internal override bool IsAlgorithmSupported(byte[] OID)
		{
			return (CompareContent(OID, SB_OID_RSAENCRYPTION) || CompareContent(OID, SB_OID_MD2_RSAENCRYPTION) || CompareContent(OID, SB_OID_MD5_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA1_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA224_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA256_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA384_RSAENCRYPTION) || CompareContent(OID, SB_OID_SHA512_RSAENCRYPTION) || CompareContent(OID, SB_OID_RSAPSS) || CompareContent(OID, SB_OID_RSAOAEP));
		}

		protected internal override bool IsAlgorithmSupported(int Alg)
		{
			// ALG_PK_RSA is accepted along with the signature and scheme codes. The constructor
			// that takes an integer lists it as well.
			return ((Alg == ALG_RSA_ENCRYPTION || Alg == ALG_MD2_RSA || Alg == ALG_MD5_RSA || Alg == ALG_SHA1_RSA || Alg == ALG_SHA224_RSA || Alg == ALG_SHA256_RSA || Alg == ALG_SHA384_RSA || Alg == ALG_SHA512_RSA || Alg == ALG_RIPEMD160_RSA || Alg == ALG_RSA_PSS || Alg == ALG_RSA_OAEP) || Alg == ALG_PK_RSA);
		}
	}

}
}

/*
 * Implements RSA signing, verification, encryption and decryption for the built-in crypto provider
 * in four modes: SSL3-style signatures without a prefix, PKCS1 with a DigestInfo prefix, PSS
 * signatures and OAEP encryption. Each operation runs as an Init, Update, Final sequence. Init
 * checks the mode and the key, Update either feeds a hash function or appends to the FSpool
 * buffer, and Final calls the SBRSA routines and passes the result to WriteToOutput. The
 * constructor or the CryptoType setter sets the mode, the OID in FOID and the support flags. Hash,
 * salt, MGF and trailer settings left at zero or unknown fall back to properties of the key
 * material. A nested MetaClass singleton serves as the factory and reports which algorithms are
 * supported.
 */
namespace SBCryptoProvBuiltInPKI {
using System;
using System.Runtime.InteropServices;

using SBUtils;
using SBConstants;
using SBBigNumber;
using SBRSA;
using QUABELIO;
using SBASN1Tree;
using SBPEM;
using SBCryptoProv;
using SBCryptoProvUtils;
using SBCryptoProvBuiltIn;
using SBCryptoProvBuiltInHash;

using static SBUtils.__Global;
using static SBConstants.__Global;
using static SBRSA.__Global;
using static SBCryptoProv.__Global;
using static SBCryptoProvUtils.__Global;
using static SBCryptoProvBuiltInPKI.__Global;

/// <summary>
/// Selects the padding scheme: rsapktSSL3 signs the digest without the algorithm prefix,
/// rsapktPKCS1 adds the DigestInfo prefix, rsapktPSS allows signing only and rsapktOAEP allows
/// encryption only, as set by SetCryptoType and the constructors.
/// </summary>
public enum TSBBuiltInRSAPublicKeyCryptoType {rsapktSSL3, rsapktPKCS1, rsapktPSS, rsapktOAEP}

[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
public class TElBuiltInRSAPublicKeyCrypto : TElBuiltInPublicKeyCrypto
{
    /// <summary>
    /// Local integer algorithm codes accepted by the int constructor and by
    /// IsAlgorithmSupported(int). Only these ten values are recognised, and any other code leaves
    /// FOID empty, which makes the constructor throw.
    /// </summary>
    private const int SigAlgorithmRsa = 0;

    private const int SigAlgorithmMD2Rsa = 1;

    private const int SigAlgorithmMD5Rsa = 2;

    private const int SigAlgorithmSHA1Rsa = 3;

    private const int SigAlgorithmSHA224Rsa = 7;

    private const int SigAlgorithmSHA256Rsa = 8;

    private const int SigAlgorithmSHA384Rsa = 9;

    private const int SigAlgorithmSHA512Rsa = 10;

    private const int SigAlgorithmRsaPSS = 11;

    private const int SigAlgorithmRsaOAEP = 12;

    /// <summary>
    /// Required value of the key material's Algorithm; SetKeyMaterial rejects any key with another
    /// value.
    /// </summary>
    private const int KeyAlgorithmRSA = 29697;

    /// <summary>
    /// MGF code that PSS signing and verification require; any other resolved value throws.
    /// </summary>
    private const int MGFAlgorithmMGF1 = 513;

    /// <summary>
    /// Fallback buffer handed to GetKeyProp when SaltSize is zero and the key has no salt-size
    /// property; GetIntegerPropFromBuffer parses it.
    /// </summary>
    private static readonly byte[] DefaultSignSaltSize = new byte[] { 0, 0, 0, 20 };

    /// <summary>
    /// Same fallback as above, used on the verify path.
    /// </summary>
    private static readonly byte[] DefaultVerifySaltSize = new byte[] { 0, 0, 0, 20 };

    /// <summary>
    /// Signature or key OID. GetUsedHashFunction maps it to a digest, and VerifyInit treats the
    /// plain rsaEncryption value as naming no expected hash.
    /// </summary>
    private byte[] FOID;

    /// <summary>
    /// Checked at the start of every Encrypt and Decrypt method; false only in PSS mode.
    /// </summary>
    private bool FSupportsEncryption;

    /// <summary>
    /// Checked by the Sign methods, VerifyInit and VerifyFinal; false only in OAEP mode.
    /// </summary>
    private bool FSupportsSigning;

    private TSBBuiltInRSAPublicKeyCryptoType FCryptoType;

    private bool FUseAlgorithmPrefix;

    /// <summary>
    /// Accumulates input: the whole plaintext or ciphertext for Encrypt and Decrypt, and the
    /// caller's ready-made digest for Sign or Verify when FInputIsHash is set.
    /// </summary>
    private Byte[] FSpool;

    /// <summary>
    /// Created in SignInit or VerifyInit when the input is raw data, and freed in SignFinal or
    /// VerifyFinal after Finish.
    /// </summary>
    private TElBuiltInHashFunction FHashFunction;

    /// <summary>
    /// Set by VerifyInit. In PKCS1 and SSL3 modes it holds the digest recovered from the signature,
    /// which is empty when recovery fails or the hash OID does not match. In PSS mode it holds the
    /// raw signature bytes.
    /// </summary>
    private Byte[] FSignature;

    /// <summary>
    /// Explicit hash OID; when non-empty it takes precedence over FHashAlgorithm in
    /// GetUsedHashFunctionOID.
    /// </summary>
    private Byte[] FHashFuncOID;

    /// <summary>
    /// Explicit digest algorithm; SB_ALGORITHM_UNKNOWN means the digest is derived from FOID or
    /// from the key.
    /// </summary>
    private Int32 FHashAlgorithm;

    /// <summary>
    /// Zero in this field and the next two means the value is read from the key material's
    /// properties at sign or verify time.
    /// </summary>
    private Int32 FMGFAlgorithm;

    private Int32 FSaltSize;

    private Int32 FTrailerField;

    /// <summary>
    /// Resolves the digest in this order. An explicit HashAlgorithm wins. Outside PSS mode FOID is
    /// mapped, with plain rsaEncryption defaulting to SHA1. In PSS mode the key's hash property is
    /// used, or SHA1 when no key is set. Any unmatched OID gives SB_ALGORITHM_UNKNOWN. An OAEP
    /// instance gets that result unless HashAlgorithm is set, because it takes the first branch and
    /// its OID is not in that list.
    /// </summary>
    private int GetUsedHashFunction()
{
    int Result;
    if (FHashAlgorithm != SB_ALGORITHM_UNKNOWN)
        Result = FHashAlgorithm;
    else
        if (CryptoType != TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS)
        {
            if (CompareContent(FOID, SB_OID_RSAENCRYPTION))
                Result = SB_ALGORITHM_DGST_SHA1;
            else
                if (CompareContent(FOID, SB_OID_MD2_RSAENCRYPTION))
                    Result = SB_ALGORITHM_DGST_MD2;
                else
                    if (CompareContent(FOID, SB_OID_MD5_RSAENCRYPTION))
                        Result = SB_ALGORITHM_DGST_MD5;
                    else
                        if ((CompareContent(FOID, SB_OID_SHA1_RSAENCRYPTION)) || (CompareContent(FOID, SB_OID_SHA1_RSA)))
                            Result = SB_ALGORITHM_DGST_SHA1;
                        else
                            if (CompareContent(FOID, SB_OID_SHA224_RSAENCRYPTION))
                                Result = SB_ALGORITHM_DGST_SHA224;
                            else
                                if (CompareContent(FOID, SB_OID_SHA256_RSAENCRYPTION))
                                    Result = SB_ALGORITHM_DGST_SHA256;
                                else
                                    if (CompareContent(FOID, SB_OID_SHA384_RSAENCRYPTION))
                                        Result = SB_ALGORITHM_DGST_SHA384;
                                    else
                                        if (CompareContent(FOID, SB_OID_SHA512_RSAENCRYPTION))
                                            Result = SB_ALGORITHM_DGST_SHA512;
                                        else
                                            Result = SB_ALGORITHM_UNKNOWN;
        }
        else
            if ((CompareContent(FOID, SB_OID_RSAPSS)) || (CompareContent(FOID, SB_OID_RSAOAEP)))
            {
                // Hash from parameters
                if (FKeyMaterial != null)
                {
                    // The EmptyBuffer default is passed to GetHashAlgorithmByOID when the key has
                    // no hash property.
                    int TmpHashAlgorithmByOID = GetHashAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_HASH_ALGORITHM, EmptyBuffer));
                    Result = TmpHashAlgorithmByOID;
                }
                else
                    Result = SB_ALGORITHM_DGST_SHA1;
            }
            else
                Result = SB_ALGORITHM_UNKNOWN;
    return Result;
}

/// <summary>
/// FHashFuncOID takes precedence when non-empty; otherwise the result is the OID of the digest
/// chosen by GetUsedHashFunction.
/// </summary>
private byte[] GetUsedHashFunctionOID()
{
    byte[] Result;
    if (((FHashFuncOID != null) ? FHashFuncOID.Length : 0) > 0)
        Result = FHashFuncOID;
    else
        Result = GetOIDByHashAlgorithm(GetUsedHashFunction());
    return Result;
}

/// <summary>
/// Wraps a digest in a DER DigestInfo, SEQUENCE { SEQUENCE { OID, NULL }, OCTET STRING hash },
/// built from raw tag bytes. Every length is written as a single byte, so each part must stay under
/// 128 bytes to be short-form DER. Example with a 9-byte OID and a 32-byte hash: the inner sequence
/// content is 2+9+2 = 13 bytes, the outer content is 2+13+2+32 = 49 bytes, and the result is 2+49 =
/// 51 bytes.
/// </summary>
private byte[] AddAlgorithmPrefix(byte[] Hash)
{
    byte[] PrevStep;
    byte[] UsedHashFuncOID = GetUsedHashFunctionOID();
    // Tag 0x06 and the OID length, then the OID; the next line appends the NULL parameters 0x05
    // 0x00.
    byte[] AlgIdSeq = (byte[])(BytesOfString("\x06" + (char)((UsedHashFuncOID != null) ? UsedHashFuncOID.Length : 0)) + (TBufferTypeConst)UsedHashFuncOID);
    AlgIdSeq = (byte[])((TBufferTypeConst)AlgIdSeq + BytesOfString("\x05\x00"));

    // '0' is byte 0x30, the SEQUENCE tag that wraps the AlgorithmIdentifier; the following line
    // appends the hash as an OCTET STRING, tag 0x04.
    PrevStep = (byte[])(BytesOfString("0" + (char)((AlgIdSeq != null) ? AlgIdSeq.Length : 0)) + (TBufferTypeConst)AlgIdSeq);
    PrevStep = (byte[])((TBufferTypeConst)PrevStep + BytesOfString("\x04" + (char)((Hash != null) ? Hash.Length : 0)) + Hash);

    // Outer SEQUENCE around the AlgorithmIdentifier and the digest.
    return (byte[])(BytesOfString("0" + (char)((PrevStep != null) ? PrevStep.Length : 0)) + (TBufferTypeConst)PrevStep);
}

/// <summary>
/// Parses a DigestInfo shaped like the output of AddAlgorithmPrefix and returns the digest from its
/// OCTET STRING. It reports the hash OID in HashAlg and the encoded NULL parameters in HashPar. The
/// structure must match exactly: a single top-level SEQUENCE with two items, the first being a
/// SEQUENCE of an OID and an empty NULL. Anything else, including input that cannot be decoded,
/// throws 'Bad signature formatting'.
/// </summary>
private byte[] RemoveAlgorithmPrefix(byte[] Value, ref byte[] HashAlg, ref byte[] HashPar)
{
    byte[] Result = new byte[0];
    bool Success = false;
    TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
    try
    {
        if (Tag.LoadFromBuffer(Value, 0, ((Value != null) ? Value.Length : 0)))
        {
            if ((Tag.Count == 1) && (Tag.GetField(0).CheckType(SB_ASN1_SEQ, true)))
            {
                TElASN1ConstrainedTag tag1 = Tag.GetField(0) as TElASN1ConstrainedTag;
                {
                    if ((tag1.Count == 2) && (tag1.GetField(0).CheckType(SB_ASN1_SEQ, true)) && (tag1.GetField(1).CheckType(SB_ASN1_OCTSTRING, false)))
                    {
                        Result = (tag1.GetField(1) as TElASN1SimpleTag).Content;
                        tag1 = tag1.GetField(0) as TElASN1ConstrainedTag;
                        {
                            if ((tag1.Count == 2) && (tag1.GetField(0).CheckType(SB_ASN1_OBJECT, false)) &&
                                (tag1.GetField(1).CheckType(SB_ASN1_NULL, false)) &&
                                ((((tag1.GetField(1) as TElASN1SimpleTag).Content != null) ? (tag1.GetField(1) as TElASN1SimpleTag).Content.Length : 0) == 0))
                            {
                                HashAlg = (tag1.GetField(0) as TElASN1SimpleTag).Content;
                                
                                // SaveToBuffer reports the encoded size in HashParLen, the buffer
                                // is set to that length, and the next call writes the bytes.
                                int HashParLen = 0;
                                tag1.GetField(1).SaveToBuffer(ref HashPar, ref HashParLen);
                                SetLength(ref HashPar, HashParLen);
                                tag1.GetField(1).SaveToBuffer(ref HashPar, ref HashParLen);
                                SetLength(ref HashPar, HashParLen);

                                Success = true;
                            }
                        }
                    }
                }
            }
        }
    }
    finally
    {
        // The tag tree is freed whether parsing succeeds or throws; the formatting error is raised
        // only after this cleanup.
        object TempObject_ = Tag;
        FreeAndNil(ref TempObject_);
        Tag = TempObject_ as TElASN1ConstrainedTag;
    }

    if (!Success)
        throw new EElBuiltInCryptoProviderError("Bad signature formatting");

    return Result;
}

protected override bool GetSupportsEncryption()
{
    return FSupportsEncryption;
}

protected override bool GetSupportsSigning()
{
    return FSupportsSigning;
}

/// <summary>
/// Accepts only key material whose Algorithm equals KeyAlgorithmRSA. It does not check here whether
/// the key is public or secret; the Init methods check that later.
/// </summary>
protected override void SetKeyMaterial(TElCustomCryptoKey Material)
{
    if (Material.Algorithm != KeyAlgorithmRSA)
        throw new EElBuiltInCryptoProviderError("Bad key material");
    FKeyMaterial = Material;
}

/// <summary>
/// Switching mode re-enables both operations, then disables the one the mode lacks and replaces
/// FOID. PKCS1 and SSL3 both get plain rsaEncryption, so a hash-specific OID chosen at construction
/// is lost. The digest then falls back to SHA1 unless HashAlgorithm is set.
/// </summary>
protected void SetCryptoType(TSBBuiltInRSAPublicKeyCryptoType Value)
{
    FCryptoType = Value;
    FSupportsEncryption = true;
    FSupportsSigning = true;
    if (Value == TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS)
    {
        FSupportsEncryption = false;
        FOID = (byte[])SB_OID_RSAPSS;
    }
    else
        if (Value == TSBBuiltInRSAPublicKeyCryptoType.rsapktOAEP)
        {
            FSupportsSigning = false;
            FOID = (byte[])SB_OID_RSAOAEP;
        }
        else
            FOID = (byte[])SB_OID_RSAENCRYPTION;
}

protected override void WriteToOutput(byte[] Buffer, int Index, int Size)
{
	base.WriteToOutput(Buffer, Index, Size);
}

/// <summary>
/// Restores defaults: PKCS1 mode with the prefix on and every PSS override at zero. FOID and
/// FHashAlgorithm are not touched here, so each constructor sets them right after calling Reset.
/// </summary>
protected override void Reset()
{
    base.Reset();
    FSupportsEncryption = true;
    FSupportsSigning = true;
    FInputIsHash = false;
    FUseAlgorithmPrefix = true;
    FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1;
    FSaltSize = 0;
    FHashFuncOID = EmptyBuffer;

    FMGFAlgorithm = 0;
    FTrailerField = 0;
}

/// <summary>
/// Always true, so in SignFinal only UseAlgorithmPrefix and SSL3 mode decide whether the DigestInfo
/// prefix is added.
/// </summary>
protected bool AlgorithmPrefixNeeded()
{
    return true;
}

/// <summary>
/// Derives the mode and flags from the OID. Any of the listed RSA signature OIDs, including plain
/// rsaEncryption, gives PKCS1 with both operations. The PSS OID gives signing only and the OAEP OID
/// gives encryption only. Any other OID throws, and the message shows the OID as rendered by
/// OIDToStr.
/// </summary>
public TElBuiltInRSAPublicKeyCrypto(byte[] OID)
{
    Reset();
    FHashAlgorithm = SB_ALGORITHM_UNKNOWN;
    FOID = OID;
    if ((CompareContent(OID, SB_OID_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_SHA1_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_MD2_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_MD5_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_SHA1_RSA)) ||
        (CompareContent(OID, SB_OID_SHA224_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_SHA256_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_SHA384_RSAENCRYPTION)) ||
        (CompareContent(OID, SB_OID_SHA512_RSAENCRYPTION)))
    {
        FSupportsSigning = true;
        FSupportsEncryption = true;
        FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1;
    }
    else
        if (CompareContent(OID, SB_OID_RSAPSS))
        {
            FSupportsSigning = true;
            FSupportsEncryption = false;
            FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS;
        }
        else
            if (CompareContent(OID, SB_OID_RSAOAEP))
            {
                FSupportsSigning = false;
                FSupportsEncryption = true;
                FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktOAEP;
            }
            else
                throw new EElBuiltInCryptoProviderError(String.Format("Unsupported algorithm ({0})", OIDToStr(OID)));
}

/// <summary>
/// Maps a local SigAlgorithm code to an OID and a mode. For the PKCS1 family the OID comes from
/// GetOIDByPKAlgorithm, or from GetOIDBySigAlgorithm when the first lookup gives an empty result.
/// If FOID is still empty afterwards, because the code is unknown or neither lookup returned an
/// OID, the constructor throws.
/// </summary>
public TElBuiltInRSAPublicKeyCrypto(int Alg)
{
    Reset();
    FHashAlgorithm = SB_ALGORITHM_UNKNOWN;
    FOID = EmptyBuffer;
    switch (Alg)
    {
        case SigAlgorithmRsa:

        case SigAlgorithmMD2Rsa:

        case SigAlgorithmMD5Rsa:

        case SigAlgorithmSHA1Rsa:

        case SigAlgorithmSHA224Rsa:

        case SigAlgorithmSHA256Rsa:

        case SigAlgorithmSHA384Rsa:

        case SigAlgorithmSHA512Rsa:

            FSupportsSigning = true;
            FSupportsEncryption = true;
            FOID = GetOIDByPKAlgorithm(Alg);
            if (((FOID != null) ? FOID.Length : 0) == 0)
                FOID = GetOIDBySigAlgorithm(Alg);
            FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1;
            break;
        case SigAlgorithmRsaPSS:

            FSupportsSigning = true;
            FSupportsEncryption = false;
            FOID = (byte[])SB_OID_RSAPSS;
            FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS;
            break;
        case SigAlgorithmRsaOAEP:

            FSupportsSigning = false;
            FSupportsEncryption = true;
            FOID = (byte[])SB_OID_RSAOAEP;
            FCryptoType = TSBBuiltInRSAPublicKeyCryptoType.rsapktOAEP;
            break;
    }
    if (CompareContent(FOID, EmptyBuffer))
        throw new EElBuiltInCryptoProviderError(String.Format("Unsupported algorithm ({0})", Alg));
}

/// <summary>
/// Defaults to PKCS1 with plain rsaEncryption, so signing hashes with SHA1 unless HashAlgorithm is
/// set. The two assignments repeat values Reset has already set.
/// </summary>
public TElBuiltInRSAPublicKeyCrypto()
    :
    this((byte[])SB_OID_RSAENCRYPTION)
{
    FHashFuncOID = EmptyBuffer;
    FSaltSize = 0;
}

/// <summary>
/// Requires a signing mode and secret key material, then clears FSpool. For raw data it creates the
/// hash chosen by GetUsedHashFunction; with InputIsHash, SignUpdate instead collects the digest in
/// FSpool.
/// </summary>
public override void SignInit(bool Detached)
{
    if (!FSupportsSigning)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    if (!FKeyMaterial.IsSecret)
        throw new EElBuiltInCryptoProviderError("Bad key material");

    SetLength(ref FSpool, 0);
    
    if (!FInputIsHash)
        FHashFunction = new TElBuiltInHashFunction(GetUsedHashFunction(), (TElCustomCryptoKey)null);
}

/// <summary>
/// Appends to FSpool, growing it by Size on each call, or feeds the hash. The branch must match the
/// one taken in SignInit, because FHashFunction exists only when InputIsHash was false there.
/// </summary>
public override void SignUpdate(byte[] Buffer, int Index, int Size)
{
    if (!FSupportsSigning)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    if (FInputIsHash)
    {
        int i = ((FSpool != null) ? FSpool.Length : 0);
        SetLength(ref FSpool, i + Size);
        Move(Buffer, Index, FSpool, i, Size);
    }
    else
        FHashFunction.Update(Buffer, Index, Size);
}

/// <summary>
/// Produces the signature once, guarded by FFinished, and writes it through WriteToOutput; later
/// calls only repeat the copy-out step. For non-stream output, a call with a null Buffer returns
/// the needed size in Size. A second call with a buffer at least that large copies FOutput into it,
/// and a smaller Size throws 'Buffer too small'.
/// </summary>
public override void SignFinal(ref byte[] Buffer, int StartIndex, ref int Size)
{
    if (!FSupportsSigning)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    byte[] DataToSign = new byte[0];
    if (!FFinished)
    {
        // With InputIsHash the accumulated FSpool bytes are signed as the digest; otherwise the
        // hash is finished and then freed.
        if (FInputIsHash)
        {
            SetLength(ref DataToSign, ((FSpool != null) ? FSpool.Length : 0));

            Move(FSpool, 0,  DataToSign, 0, ((DataToSign != null) ? DataToSign.Length : 0));
        }
        else
        {
            DataToSign = FHashFunction.Finish();
            object TempObject_ = FHashFunction;
            FreeAndNil(ref TempObject_);
            FHashFunction = TempObject_ as TElBuiltInHashFunction;
        }

        // The first ExportSecret call learns the size of the secret key blob, the buffer is sized,
        // and the second call fills it. A size of zero later yields 'Secret key not found'.
        int keyModSize = 0;
        byte[] keyMod = null;
        FKeyMaterial.ExportSecret(ref keyMod, 0, ref keyModSize, null);
        SetLength(ref keyMod, keyModSize);
        FKeyMaterial.ExportSecret(ref keyMod, 0, ref keyModSize, null);
        
        if (FCryptoType == TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS)
        {
            // Keys without a format property count as PKCS1; PSS accepts either the PKCS1 or the
            // PSS format.
            byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
            if ((!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1)) &&
                (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PSS)))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");
            
            byte[] Result = new byte[0];
            int ResultSize = 0;
            if (keyModSize > 0)
            {
                // Each parameter is resolved by precedence. An explicit property wins when set,
                // meaning the hash is not unknown and the others are non-zero. Otherwise the key's
                // property is read, with DefaultSignSaltSize as the salt fallback.
                int Algorithm = (HashAlgorithm == SB_ALGORITHM_UNKNOWN) ? GetHashAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_HASH_ALGORITHM, EmptyBuffer)) : HashAlgorithm;

                int SaltSize = 0;
                if (FSaltSize == 0)
                    SaltSize = GetIntegerPropFromBuffer(FKeyMaterial.GetKeyProp(SB_KEYPROP_SALT_SIZE, DefaultSignSaltSize), 0);
                else
                    SaltSize = FSaltSize;
                
                int TrailerField = 0;
                if (FTrailerField == 0)
                    TrailerField = GetIntegerPropFromBuffer(FKeyMaterial.GetKeyProp(SB_KEYPROP_TRAILER_FIELD, null), 0);
                else
                    TrailerField = FTrailerField;
                
                int MGFAlgorithm = 0;
                if (FMGFAlgorithm == 0)
                    MGFAlgorithm = GetAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_MGF_ALGORITHM, EmptyBuffer), false);
                else
                    MGFAlgorithm = FMGFAlgorithm;
                // Only a trailer field of 1 together with MGF1 is accepted. Otherwise both
                // resolved numbers appear in the message, separated by '/'.
                if ((TrailerField != 1) || (MGFAlgorithm != MGFAlgorithmMGF1))
                    throw new EElBuiltInCryptoProviderError(String.Format("Unsupported property value ({0})", TrailerField.ToString() + "/" + MGFAlgorithm.ToString()));

                // The first SignPSS call sets ResultSize, Result is sized to it, and only the
                // second call's return value decides success.
                SignPSS(DataToSign, 0, ((DataToSign != null) ? DataToSign.Length : 0), 
                    Algorithm, SaltSize, keyMod, 0, keyModSize, ref Result, 0, ref ResultSize);
                SetLength(ref Result, ResultSize);
                if (!SignPSS(DataToSign, 0, ((DataToSign != null) ? DataToSign.Length : 0), 
                    Algorithm, SaltSize, keyMod, 0, keyModSize, ref Result, 0, ref ResultSize))
                    throw new EElBuiltInCryptoProviderError("Signing failed");
            }
            else
                throw new EElBuiltInCryptoProviderError("Secret key not found");
            WriteToOutput(Result, 0, ResultSize);
        }                                 
        else
        {
            // The non-PSS path accepts only the PKCS1 key format.
            byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
            if (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");
            
            // SSL3 mode signs the bare digest; PKCS1 mode wraps it in DigestInfo when
            // UseAlgorithmPrefix is true.
            if (CryptoType != TSBBuiltInRSAPublicKeyCryptoType.rsapktSSL3)
                if ((FUseAlgorithmPrefix) && (AlgorithmPrefixNeeded()))
                    DataToSign = AddAlgorithmPrefix(DataToSign);
            
            byte[] Result = new byte[0];
            int ResultSize = 0;
            if (keyModSize > 0)
            {
                // Same pattern as SignPSS: the first call sizes the result and the second call
                // signs and is checked.
                SBRSA.__Global.Sign(DataToSign, keyMod, ref Result, ref ResultSize);
                SetLength(ref Result, ResultSize);
                if (!SBRSA.__Global.Sign(DataToSign, keyMod, ref Result, ref ResultSize))
                    throw new EElBuiltInCryptoProviderError("Signing failed");
            }
            else
                throw new EElBuiltInCryptoProviderError("Secret key not found");
            WriteToOutput(Result, 0, ResultSize);
        }
        // Set only after WriteToOutput, so a throw during signing leaves the operation unfinished.
        FFinished = true;
    }
    if (!FOutputIsStream)
        if (Buffer == null)
            Size = ((FOutput != null) ? FOutput.Length : 0);
        else
            if (Size >= ((FOutput != null) ? FOutput.Length : 0))
            {
                Size = ((FOutput != null) ? FOutput.Length : 0);
                Move(FOutput, 0, Buffer, StartIndex, Size);
            }
            else
                throw new EElBuiltInCryptoProviderError("Buffer too small");
}

/// <summary>
/// Resets FSpool only. Encryption needs only public values, so unlike DecryptInit this method does
/// not check the key.
/// </summary>
public override void EncryptInit()
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    SetLength(ref FSpool, 0);
}

/// <summary>
/// All plaintext is buffered here; nothing is encrypted until EncryptFinal.
/// </summary>
public override void EncryptUpdate(byte[] Buffer, int Index, int Size)
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    int i = ((FSpool != null) ? FSpool.Length : 0);
    SetLength(ref FSpool, i + Size);
    Move(Buffer, Index, FSpool, i, Size);
}

/// <summary>
/// Encrypts the whole of FSpool in one RSA operation with the key's modulus and exponent
/// properties; EstimateOutputSize rejects totals longer than the modulus. OAEP mode reads the label
/// and hash from key properties and uses an empty label when none is set. Every other mode uses the
/// SBRSA Encrypt routine and requires the PKCS1 key format.
/// </summary>
public override void EncryptFinal()
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    byte[] Label = new byte[0];
    SetLength(ref Label, 0);

    if (FCryptoType == TSBBuiltInRSAPublicKeyCryptoType.rsapktOAEP)
    {
        byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
        if ((!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1)) &&
            (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_OAEP)))
            throw new EElBuiltInCryptoProviderError("Invalid key material type");
        
        int ResultSize = 0;
        Label = FKeyMaterial.GetKeyProp(SB_KEYPROP_STRLABEL, EmptyBuffer);
        byte[] UsedLabel = Label;
        // OAEP encryption ignores HashAlgorithm and takes the hash named by the key's property.
        int Algorithm = GetHashAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_HASH_ALGORITHM, EmptyBuffer));
        byte[] keyMod = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_M, EmptyBuffer);
        byte[] keyExp = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_E, EmptyBuffer);
        byte[] Result = new byte[0];

        // The first call sets ResultSize, Result is sized to it, and the second call's return
        // value decides success.
        EncryptOAEP(FSpool, 0, ((FSpool != null) ? FSpool.Length : 0), 
            keyMod, 0, ((keyMod != null) ? keyMod.Length : 0), 
            keyExp, 0, ((keyExp != null) ? keyExp.Length : 0), 
            UsedLabel, 0, ((UsedLabel != null) ? UsedLabel.Length : 0), 
            Algorithm, Result, 0, ref ResultSize);
        SetLength(ref Result, ResultSize);
        if (!EncryptOAEP(FSpool, 0,                                      
            ((FSpool != null) ? FSpool.Length : 0), 
            keyMod, 0, ((keyMod != null) ? keyMod.Length : 0), 
            keyExp, 0, ((keyExp != null) ? keyExp.Length : 0), 
            UsedLabel, 0, ((UsedLabel != null) ? UsedLabel.Length : 0), 
            Algorithm, Result, 0, ref ResultSize))
            throw new EElBuiltInCryptoProviderError("Encryption failed");
        
        WriteToOutput(Result, 0, ResultSize);
    }
    else
    {
        byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
        if (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1))
            throw new EElBuiltInCryptoProviderError("Invalid key material type");

        byte[] keyMod = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_M, EmptyBuffer);
        byte[] keyExp = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_E, EmptyBuffer);

        int ResultSize = 0;
        byte[] Result = new byte[0];
        // Same size-then-fill pattern with the plain SBRSA Encrypt routine.
        SBRSA.__Global.Encrypt(FSpool, keyMod, keyExp, ref Result, ref ResultSize);
        SetLength(ref Result, ResultSize);       
        if (!SBRSA.__Global.Encrypt(FSpool, keyMod, keyExp, ref Result, ref ResultSize))
            throw new EElBuiltInCryptoProviderError("Encryption failed");

        WriteToOutput(Result, 0, ResultSize);
    }
}

/// <summary>
/// Decryption needs the secret key, which is checked here before any data is buffered.
/// </summary>
public override void DecryptInit()
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    if (!FKeyMaterial.IsSecret)
        throw new EElBuiltInCryptoProviderError("Bad key material");
    SetLength(ref FSpool, 0);
}

public override void DecryptUpdate(byte[] Buffer, int Index, int Size)
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    int i = ((FSpool != null) ? FSpool.Length : 0);
    SetLength(ref FSpool, i + Size);
    Move(Buffer, Index, FSpool, i, Size);
}

/// <summary>
/// Decrypts the buffered ciphertext with the exported secret key blob, which is fetched with the
/// same two ExportSecret calls as in SignFinal. OAEP mode reads the label and hash from key
/// properties and passes a null label when the key has none; other modes use SBRSA Decrypt. A
/// failed decryption throws 'Decryption failed', and an empty secret throws 'Secret key not found'.
/// </summary>
public override void DecryptFinal()
{
    if (!FSupportsEncryption)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    // ToDecrypt is a copy of FSpool; fSpoolLen is the length passed to DecryptOAEP.
    byte[] ToDecrypt = new byte[0];
    SetLength(ref ToDecrypt, ((FSpool != null) ? FSpool.Length : 0));
    
    Move(FSpool, 0, ToDecrypt, 0, ((FSpool != null) ? FSpool.Length : 0));

    int fSpoolLen = ((FSpool != null) ? FSpool.Length : 0);
    
    int keyModSize = 0;
    byte[] keyMod = null;
    FKeyMaterial.ExportSecret(ref keyMod, 0, ref keyModSize, null);
    SetLength(ref keyMod, keyModSize);
    FKeyMaterial.ExportSecret(ref keyMod, 0, ref keyModSize, null);
    byte[] Result = new byte[0];
    if (FCryptoType == TSBBuiltInRSAPublicKeyCryptoType.rsapktOAEP)
    {
        byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
        if ((!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1)) &&
            (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_OAEP)))
            throw new EElBuiltInCryptoProviderError("Invalid key material type");
        
        int ResultSize = 0;
        byte[] Label = FKeyMaterial.GetKeyProp(SB_KEYPROP_STRLABEL, null);

        byte[] UsedLabel = Label;
        if (keyModSize > 0)
        {
            int Algorithm = GetHashAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_HASH_ALGORITHM, EmptyBuffer));

            DecryptOAEP(ToDecrypt, 0, fSpoolLen,                              
                keyMod, 0, keyModSize, 
                UsedLabel, 0, ((UsedLabel != null) ? UsedLabel.Length : 0), 
                Algorithm, ref Result, 0, ref ResultSize); 
            SetLength(ref Result, ResultSize);
            
            if (!DecryptOAEP(ToDecrypt, 0, fSpoolLen,                                  
                keyMod, 0, keyModSize, UsedLabel, 0, ((UsedLabel != null) ? UsedLabel.Length : 0), Algorithm, ref Result, 0, ref ResultSize))
                throw new EElBuiltInCryptoProviderError("Decryption failed");
        }
        else
            throw new EElBuiltInCryptoProviderError("Secret key not found");

        WriteToOutput(Result, 0, ResultSize);
    }
    else
    {
        byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
        if (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1))
            throw new EElBuiltInCryptoProviderError("Invalid key material type");

        int ResultSize = 0;
        
        if (keyModSize > 0)
        {
            SBRSA.__Global.Decrypt(ToDecrypt, keyMod, ref Result, ref ResultSize);
            SetLength(ref Result, ResultSize);
            if (!SBRSA.__Global.Decrypt(ToDecrypt, keyMod, ref Result, ref ResultSize))
                throw new EElBuiltInCryptoProviderError("Decryption failed");
        }
        else
            throw new EElBuiltInCryptoProviderError("Secret key not found");

        WriteToOutput(Result, 0, ResultSize);
    }
}

/// <summary>
/// Requires a signing mode and a public key, copies SigSize bytes of the signature, and prepares
/// the hash for VerifyUpdate. In PKCS1 and SSL3 modes the signature is opened here with the public
/// modulus and exponent, and the recovered digest goes to FSignature for VerifyFinal to compare. In
/// PSS mode the raw signature is stored and the check is left to VerifyPSS.
/// </summary>
public override void VerifyInit(bool Detached, byte[] Signature, int Index, int SigSize)
{
    if (!FSupportsSigning)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");
    if (!FKeyMaterial.IsPublic)
        throw new EElBuiltInCryptoProviderError("Bad key material");
    byte[] TmpSignature = new byte[0];

    SetLength(ref TmpSignature, SigSize);

    Move(Signature, Index, TmpSignature, 0, SigSize);

    SetLength(ref FSpool, 0);
    byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
    byte[] HashOID = null;
    switch (CryptoType)
    {
        case TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1:

        case TSBBuiltInRSAPublicKeyCryptoType.rsapktSSL3:

            if (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");
            byte[] keyMod = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_M, EmptyBuffer);
            byte[] keyExp = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_E, EmptyBuffer);

            byte[] Decrypted = new byte[0];
            int DecryptedSize = 0;

            byte[] TmpEncrypted = new byte[0];
            SetLength(ref TmpEncrypted, SigSize);
            Move(TmpSignature, 0, TmpEncrypted, 0, SigSize);

            // Same size-then-fill pattern. If the second Decrypt fails, FSignature is emptied, so
            // VerifyFinal returns 1 for any non-empty digest.
            SBRSA.__Global.Decrypt(TmpEncrypted, keyMod, keyExp, ref Decrypted, ref DecryptedSize);
            SetLength(ref Decrypted, DecryptedSize);
            if (SBRSA.__Global.Decrypt(TmpEncrypted, keyMod, keyExp, ref Decrypted, ref DecryptedSize))
            {
                SetLength(ref Decrypted, DecryptedSize);
                // SSL3 mode keeps the recovered bytes as the digest and leaves HashOID unset.
                if (CryptoType != TSBBuiltInRSAPublicKeyCryptoType.rsapktSSL3)
                {
                    // With the prefix on, the DigestInfo is stripped, malformed input throws, and
                    // HashOID is taken from the signature itself.
                    if (UseAlgorithmPrefix)
                    {
                        byte[] HashPar = new byte[0];
                        Decrypted = RemoveAlgorithmPrefix(Decrypted, ref HashOID, ref HashPar);
                        byte[] ExpectedHashOID = null;
                        // An expected hash is enforced only when HashAlgorithm or HashFuncOID is
                        // set, or when FOID names a specific hash. With plain rsaEncryption and
                        // neither property set, the data is hashed with whatever hash OID the
                        // signature carries.
                        if ((FHashAlgorithm != SB_ALGORITHM_UNKNOWN) ||
                            (((FHashFuncOID != null) ? FHashFuncOID.Length : 0) > 0) ||
                            (!CompareContent(FOID, SB_OID_RSAENCRYPTION)))
                            ExpectedHashOID = GetUsedHashFunctionOID();
                        // On a mismatch the expected OID is used for hashing and the recovered
                        // digest is dropped, so VerifyFinal returns 1 for any non-empty digest.
                        if ((((ExpectedHashOID != null) ? ExpectedHashOID.Length : 0) > 0) &&
                            (!CompareContent(HashOID, ExpectedHashOID)))
                        {
                            HashOID = ExpectedHashOID;
                            Decrypted = new byte[0];
                        }
                    }
                    else
                        HashOID = GetUsedHashFunctionOID();
                }
                SetLength(ref FSignature, ((Decrypted != null) ? Decrypted.Length : 0));

                Move(Decrypted, 0, FSignature, 0, ((Decrypted != null) ? Decrypted.Length : 0));
            }
            else
                SetLength(ref FSignature, 0);
            break;
        case TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS:

            if ((!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1)) &&
                (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PSS)))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");
            // PSS defers all checking to VerifyFinal. The data hash comes from
            // GetUsedHashFunctionOID, which in PSS mode falls back to the key's hash property.
            SetLength(ref FSignature, SigSize);

            Move(TmpSignature, 0, FSignature, 0, SigSize);

            HashOID = GetUsedHashFunctionOID();
            break;
        default:

            throw new EElBuiltInCryptoProviderError("Encryption type");
    }
    // With InputIsHash no hash function is created, and VerifyUpdate collects the digest in FSpool
    // instead.
    if (!FInputIsHash)
        FHashFunction = new TElBuiltInHashFunction(HashOID, (TElCustomCryptoKey)null);
}

/// <summary>
/// Must follow VerifyInit with the same InputIsHash setting, because the hash function exists only
/// when that setting was false there.
/// </summary>
public override void VerifyUpdate(byte[] Buffer, int Index, int Size)
{
    if (FInputIsHash)
    {
        int i = ((FSpool != null) ? FSpool.Length : 0);
        SetLength(ref FSpool, i + Size);
        Move(Buffer, Index, FSpool, i, Size);
    }
    else
        FHashFunction.Update(Buffer, Index, Size);
}

/// <summary>
/// Returns 0 when the signature is valid and 1 otherwise. Key-format mismatches and unsupported PSS
/// parameters throw instead of returning 1. PKCS1 and SSL3 compare the computed digest with the one
/// VerifyInit recovered; PSS calls VerifyPSS with the public modulus and exponent.
/// </summary>
public override int VerifyFinal()
{
    if (!FSupportsSigning)
        throw new EElBuiltInCryptoProviderError("Unsupported operation");

    byte[] DataToVerify = new byte[0];
    if (!FInputIsHash)
    {
        DataToVerify = FHashFunction.Finish();
        object TempObject_ = FHashFunction;
        FreeAndNil(ref TempObject_);
        FHashFunction = TempObject_ as TElBuiltInHashFunction;
    }
    else
    {
        SetLength(ref DataToVerify, ((FSpool != null) ? FSpool.Length : 0));

        Move(FSpool, 0, DataToVerify, 0, ((FSpool != null) ? FSpool.Length : 0));
    }

    int ResultStub;
    byte[] keyFormat = FKeyMaterial.GetKeyProp(SB_KEYPROP_KEYFORMAT, SB_KEYPROP_RSA_KEYFORMAT_PKCS1);
    
    switch (CryptoType)
    {
        case TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1:

        case TSBBuiltInRSAPublicKeyCryptoType.rsapktSSL3:

            if (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");
            // Requires equal length before comparing bytes. For example, a 32-byte computed digest
            // against a 20-byte recovered one yields 1 without any bytes being compared.
            ResultStub = (((((DataToVerify != null) ? DataToVerify.Length : 0) == ((FSignature != null) ? FSignature.Length : 0)) && (CompareMem(DataToVerify, 0, FSignature, 0, ((DataToVerify != null) ? DataToVerify.Length : 0)))) ? 0 : 1);
            break;
        case TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS:

            if ((!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PKCS1)) &&
                (!CompareContent(keyFormat, SB_KEYPROP_RSA_KEYFORMAT_PSS)))
                throw new EElBuiltInCryptoProviderError("Invalid key material type");

            int Algorithm;
            int SaltSize, MGFAlgorithm, TrailerField;
            // PSS parameters resolve the same way as in SignFinal, with DefaultVerifySaltSize as
            // the salt fallback and the same trailer and MGF1 restriction.
            if (HashAlgorithm == SB_ALGORITHM_UNKNOWN)
                Algorithm = GetHashAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_HASH_ALGORITHM, EmptyBuffer));
            else
                Algorithm = HashAlgorithm;

            if (FSaltSize == 0)
                SaltSize = GetIntegerPropFromBuffer(FKeyMaterial.GetKeyProp(SB_KEYPROP_SALT_SIZE, DefaultVerifySaltSize), 0);
            else
                SaltSize = FSaltSize;

            if (FMGFAlgorithm == 0)
                MGFAlgorithm = GetAlgorithmByOID(FKeyMaterial.GetKeyProp(SB_KEYPROP_MGF_ALGORITHM, EmptyBuffer), false);
            else
                MGFAlgorithm = FMGFAlgorithm;
            if (FTrailerField == 0)
                TrailerField = GetIntegerPropFromBuffer(FKeyMaterial.GetKeyProp(SB_KEYPROP_TRAILER_FIELD, null), 0);
            else
                TrailerField = FTrailerField;
            if ((TrailerField != 1) || (MGFAlgorithm != MGFAlgorithmMGF1))
                throw new EElBuiltInCryptoProviderError(String.Format("Unsupported property value ({0})", TrailerField.ToString() + "/" + MGFAlgorithm.ToString()));

            byte[] keyMod = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_M, EmptyBuffer);
            byte[] keyExp = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_E, EmptyBuffer);
                
            if (VerifyPSS(DataToVerify, 0, ((DataToVerify != null) ? DataToVerify.Length : 0), Algorithm, SaltSize, keyMod, 0, ((keyMod != null) ? keyMod.Length : 0), keyExp, 0, ((keyExp != null) ? keyExp.Length : 0), FSignature, 0, ((FSignature != null) ? FSignature.Length : 0)))
                ResultStub = 0;
            else
                ResultStub = 1;
            break;
        default:

            throw new EElBuiltInCryptoProviderError(String.Format("Unsupported algorithm ({0})", ""));
    }
    return ResultStub;
}

/// <summary>
/// Reports the modulus length as the output size for every operation, after rejecting cases it
/// cannot size. Signing or verifying in PKCS1 or PSS mode always throws. Encryption or decryption
/// input longer than the modulus throws, and a pre-hashed input to sign must leave 11 bytes spare.
/// With a 256-byte modulus, encrypting 257 bytes throws, and so does signing a hash longer than 245
/// bytes.
/// </summary>
public override long EstimateOutputSize(byte[] InBuffer, long InIndex, long InSize, TSBBuiltInPublicKeyOperation Operation)
{
    switch (Operation)
    {
        case TSBBuiltInPublicKeyOperation.pkoVerify:

        case TSBBuiltInPublicKeyOperation.pkoSign:

            if ((CryptoType == TSBBuiltInRSAPublicKeyCryptoType.rsapktPKCS1) || (CryptoType == TSBBuiltInRSAPublicKeyCryptoType.rsapktPSS))
                throw new EElBuiltInCryptoProviderError("Only detached signing supported");
            break;
    }
    int InCCSize = (int)(InSize);
    // If the key has no modulus property the length is 0, so any non-empty encrypt or decrypt
    // input throws and the estimate is 0.
    byte[] keyMod = FKeyMaterial.GetKeyProp(SB_KEYPROP_RSA_M, EmptyBuffer);
    switch (Operation)
    {
        case TSBBuiltInPublicKeyOperation.pkoEncrypt:

        case TSBBuiltInPublicKeyOperation.pkoDecrypt:

            if (InCCSize > ((keyMod != null) ? keyMod.Length : 0))
                throw new EElBuiltInCryptoProviderError("Input too long");
            break;
    }
    
    if ((Operation == TSBBuiltInPublicKeyOperation.pkoSign) && (InputIsHash) && 
        (InCCSize > ((keyMod != null) ? keyMod.Length : 0) - 11))
        throw new EElBuiltInCryptoProviderError("Input too long");

    return ((keyMod != null) ? keyMod.Length : 0);
}

/// <summary>
/// Returns the shared singleton, so every instance reports the same name, description and supported
/// algorithms.
/// </summary>
public override TElBuiltInPublicKeyCrypto.MetaClass GetMetaClass()
{
    return MetaClass.instance;
}

/// <summary>
/// These static helpers forward to the singleton MetaClass, whose overrides below supply the
/// answers.
/// </summary>
protected static string GetDescription()
{
    return MetaClass.instance.GetDescription();
}

protected static string GetName()
{
    return MetaClass.instance.GetName();
}

protected static bool IsAlgorithmSupported(byte[] OID)
{
    return MetaClass.instance.IsAlgorithmSupported(OID);
}

protected static bool IsAlgorithmSupported(int Alg)
{
    return MetaClass.instance.IsAlgorithmSupported(Alg);
}

#region MetaClass class

[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
public class MetaClass : global::SBCryptoProvBuiltInPKI.TElBuiltInPublicKeyCrypto.MetaClass
{
    internal static readonly TElBuiltInRSAPublicKeyCrypto.MetaClass instance;

    protected internal MetaClass() : base()
    {
    }

    static MetaClass()
    {
        instance = new TElBuiltInRSAPublicKeyCrypto.MetaClass();
    }

    public static new TElBuiltInRSAPublicKeyCrypto.MetaClass Instance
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
            return typeof(TElBuiltInRSAPublicKeyCrypto);
        }
    }

    public override object @new()
    {
        return new TElBuiltInRSAPublicKeyCrypto();
    }

    public override object @new(int Alg)
    {
        return new TElBuiltInRSAPublicKeyCrypto(Alg);
    }

    public override object @new(byte[] OID)
    {
        return new TElBuiltInRSAPublicKeyCrypto(OID);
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
    /// Accepts plain rsaEncryption, the MD2, MD5 and SHA-family RSA OIDs, PSS and OAEP, comparing
    /// by content.
    /// </summary>
    protected internal override bool IsAlgorithmSupported(byte[] OID)
    {
        return (CompareContent(OID, SB_OID_RSAENCRYPTION)) || (CompareContent(OID, 
            SB_OID_MD2_RSAENCRYPTION)) || (CompareContent(OID, SB_OID_MD5_RSAENCRYPTION)) || (CompareContent(OID, 
            SB_OID_SHA1_RSAENCRYPTION)) || (CompareContent(OID, SB_OID_SHA224_RSAENCRYPTION)) || (CompareContent(OID, 
            SB_OID_SHA256_RSAENCRYPTION)) || (CompareContent(OID, SB_OID_SHA384_RSAENCRYPTION)) || (CompareContent(OID, 
            SB_OID_SHA512_RSAENCRYPTION)) || (CompareContent(OID, SB_OID_RSAPSS)) || 
            (CompareContent(OID, SB_OID_RSAOAEP));
    }

    /// <summary>
    /// Accepts the same ten codes as the int constructor; 4 to 6 and every other value return
    /// false.
    /// </summary>
    protected internal override bool IsAlgorithmSupported(int Alg)
    {
        switch (Alg)
        {
        case SigAlgorithmRsa:
        case SigAlgorithmMD2Rsa:
        case SigAlgorithmMD5Rsa:
        case SigAlgorithmSHA1Rsa:
        case SigAlgorithmSHA224Rsa:
        case SigAlgorithmSHA256Rsa:
        case SigAlgorithmSHA384Rsa:
        case SigAlgorithmSHA512Rsa:
        case SigAlgorithmRsaPSS:
        case SigAlgorithmRsaOAEP:
            return true;
        }
        return false;
    }
}

#endregion

/// <summary>
/// The setter goes through SetCryptoType, which also changes FOID and both support flags and can
/// replace a hash-specific OID with plain rsaEncryption.
/// </summary>
public TSBBuiltInRSAPublicKeyCryptoType CryptoType
{
    get {
        return FCryptoType;
    }
    set {
        SetCryptoType(value);
    }
}

/// <summary>
/// Affects PKCS1 mode only: when false, SignFinal signs the bare digest and VerifyInit expects no
/// DigestInfo.
/// </summary>
public bool UseAlgorithmPrefix
{
    get {
        return FUseAlgorithmPrefix;
    }
    set {
        FUseAlgorithmPrefix = value;
    }
}

/// <summary>
/// When non-empty, sets the OID used for the DigestInfo prefix and for choosing the hash in
/// VerifyInit. SignInit still hashes with the algorithm from GetUsedHashFunction.
/// </summary>
public byte[] HashFuncOID
{
    get {
        return FHashFuncOID;
    }
    set {
        FHashFuncOID = value;
    }
}

/// <summary>
/// SB_ALGORITHM_UNKNOWN means the digest is derived from FOID or from the key. Any other value wins
/// wherever the digest is resolved, except in OAEP encryption and decryption, which read the key's
/// hash property.
/// </summary>
public int HashAlgorithm
{
    get {
        return FHashAlgorithm;
    }
    set {
        FHashAlgorithm = value;
    }
}

/// <summary>
/// Zero means the salt size is read from the key; the value applies to PSS only.
/// </summary>
public int SaltSize
{
    get {
        return FSaltSize;
    }
    set {
        FSaltSize = value;
    }
}

/// <summary>
/// Zero means the value is read from the key; the resolved value must equal MGFAlgorithmMGF1, or
/// PSS signing and verification throw.
/// </summary>
public int MGFAlgorithm
{
    get {
        return FMGFAlgorithm;
    }
    set {
        FMGFAlgorithm = value;
    }
}

/// <summary>
/// Zero means the value is read from the key; the resolved value must be 1, or PSS signing and
/// verification throw.
/// </summary>
public int TrailerField
{
    get {
        return FTrailerField;
    }
    set {
        FTrailerField = value;
    }
}
}
}

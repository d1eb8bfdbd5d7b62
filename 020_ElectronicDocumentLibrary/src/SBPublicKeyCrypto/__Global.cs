/*
 * Holds the error message texts and algorithm scheme name constants used by the public key crypto
 * code; the sealed class has a private constructor and only static members, so it cannot be
 * instantiated from outside.
 */
using System;
using System.Security.Cryptography;


using SBTypes;

using SBCryptoProv;
using SBMath;

using SBCustomCertStorage;
using SBX509;
using SBPublicKeyError;

namespace SBPublicKeyCrypto
{
public sealed class __Global
{

internal const String SUnsupportedOperation = "Unsupported operation";
internal const String SBufferTooSmall = "Output buffer is too small";
internal const String SInternalError = "Internal error";
/// <summary>
/// Both unsupported algorithm texts contain a {0} placeholder to be filled by String.Format.
/// </summary>
internal const String SUnsupportedAlgorithm = "Unsupported algorithm: {0}";
internal const String SUnsupportedAlgorithmInt = "Unsupported algorithm: {0}";
internal const String SNotASigningAlgorithm = "Algorithm does not support signing";
internal const String SInvalidPEM = "Invalid PEM data";
internal const String SPEMWriteError = "PEM write error";
internal const String SInvalidKeyMaterialType = "Invalid key material type";
internal const String SInvalidPassphrase = "Invalid passphrase";
internal const String SInputTooLong = "Input is too long";
internal const String SPublicKeyNotFound = "Public key not found";
internal const String SSecretKeyNotFound = "Secret key not found";
internal const String SBadKeyMaterial = "Bad key material";
internal const String SOnlyDetachedSigningSupported = "Only detached signatures are supported";
internal const String SInvalidBase64Encoding = "Invalid Base64 encoding";
internal const String SUnsupportedKeyMaterial = "Unsupported key material";
internal const String SAsyncOperationFailed = "Async operation failed";
internal const String SAsyncOperationPending = "Async operation pending"; 
internal const String SNoAsyncOperationPending = "No async operation pending"; 

internal const String SIncorrectFunctionCall = "Incorrect function call";

private __Global()
{
}

/// <summary>
/// Scheme names are lowercase strings held as TBufferTypeConst, a type that is cast to byte arrays
/// elsewhere in this code.
/// </summary>
internal static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_PKCS1 = "pkcs#1";
internal static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_OAEP = "oaep";
internal static readonly SBUtils.TBufferTypeConst SB_ALGSCHEME_PSS = "pss";
}

}

/*
 * Shared enums and an event for public-key crypto. The enums cover key formats for DH, DSA and
 * RSA, storage and text encodings, operation kinds, verification outcomes and RSA padding schemes.
 * The event reports whether an asynchronous operation succeeded.
 */
using SBCustomCertStorage;
using SBUtils;
using SBMath;
using SBX509;
using SBRSA;
using SBDH;
using SBDSA;
using SBConstants;
using SBSHA1;
using SBMD;
using QUABELIO;
using SBPKCS8;
using SBASN1Tree;
using SBRandom;
using SBSymmetricCrypto;
using SBRijndael;
using SBWin32CryptoProvider;
using SBCryptoProv;
using SBASN1Template;
using SBTwofish;
using SBDES;
using SBTripleDES;
using SBPublicKeyAlgorithms;
using SBCryptoProvBuiltIn;
using SBCryptoProvBuiltInSym;
using SBPKCS11Base;
using SBX509Ext;
using SBCryptoProvPKCS11;
using SBCryptoProvBuiltInPKI;
using SBCryptoProvWin32;
using SBPKICommon;
using SBECC;
using SBStrUtils;
using SBPEMKeyStorage;
using SBCryptoProvGOST94;
using SBLDAPTypes;

using SBPublicKeyCrypto;

namespace SBPublicKeyCrypto
{
    public delegate void TSBAsyncOperationFinishedEvent(object Sender, bool Success);

    public enum TSBDHKeyFormat
    {
        dhRaw,
        dhX509
    }

    public enum TSBDHPublicKeyCryptoType
    {
        dhpktPKCS1,
        dhpktRaw
    }

    public enum TSBDSAKeyFormat
    {
        dsaFIPS,
        dsaX509
    }

    public enum TSBKeyStoreFormat
    {
        ksfRaw,
        ksfPKCS8
    }

    public enum TSBPublicKeyCryptoEncoding
    {
        pkeBinary,
        pkeBase64
    }

    /// <summary>
    /// Members and order match TSBBuiltInPublicKeyOperation, so the same ordinal means the same
    /// operation in both enums.
    /// </summary>
    public enum TSBPublicKeyOperation
    {
        pkoEncrypt,
        pkoDecrypt,
        pkoSign,
        pkoSignDetached,
        pkoVerify,
        pkoVerifyDetached
    }

    /// <summary>
    /// pkvrSuccess is the zero value; the other three separate a bad signature from a missing key
    /// and from a general failure.
    /// </summary>
    public enum TSBPublicKeyVerificationResult
    {
        pkvrSuccess,
        pkvrInvalidSignature,
        pkvrKeyNotFound,
        pkvrFailure
    }

    /// <summary>
    /// Adds rsaX509 after the three members it shares, in the same order, with
    /// TSBBuiltInRSACryptoKeyFormat.
    /// </summary>
    public enum TSBRSAKeyFormat
    {
        rsaPKCS1,
        rsaOAEP,
        rsaPSS,
        rsaX509
    }

    public enum TSBRSAPublicKeyCryptoType
    {
        rsapktPKCS1,
        rsapktOAEP,
        rsapktPSS,
        rsapktSSL3
    }
}

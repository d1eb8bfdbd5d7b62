/*
 * Exports key material and public parameters from a certificate into caller buffers, checks its
 * signature against its own key or a CA certificate's key, and signs data with it as a message
 * signer. The buffer exporters share one rule: the caller passes a buffer and its capacity, and if
 * the capacity is too small gets false plus the needed size. A first call with size 0 therefore
 * learns the size, and a second call fills an allocated buffer; the stream and out-parameter
 * wrappers run that two-call sequence themselves. Verification picks an RSA or DSA crypto object
 * by numeric key and signature algorithm codes, checks the FPData region given by
 * FCertificateOffset and FCertificateSize against Signature, and frees each crypto object it
 * creates in a finally block. The CA setters keep a private FCACert that is created on first use
 * and reused afterwards.
 */
namespace SBX509 {
    public partial class TElX509Certificate : System.ComponentModel.Component {

        /// <summary>
        /// Copies the private value of the loaded key into Buffer: the private exponent for key
        /// code 0, X for codes 4 and 6, and an empty value for any other code. Size is the capacity
        /// on entry and the value's length on exit. Without key material the result is false and
        /// Size is untouched. For a 256-byte exponent and Size 128, Size becomes 256 and the result
        /// is false with nothing copied; a second call with Size 256 copies it.
        /// </summary>
        public bool SaveKeyValueToBuffer(ref byte[] Buffer, ref int Size) {
            bool result;
            if (FKeyMaterial == null) {
                result = false;
                return result;
            }
            byte[] keyValue = null;
            int algorithm = PublicKeyAlgorithm;
            switch (algorithm) {
                case 0:
                    // The as cast gives null for a key material object of another class, so
                    // PublicKeyAlgorithm must match the class of FKeyMaterial.
                    keyValue = (FKeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).PrivateExponent;
                    break;

                case 4:
                    keyValue = (FKeyMaterial as SBPublicKeyCrypto.TElDSAKeyMaterial).X;
                    break;

                case 6:
                    keyValue = (FKeyMaterial as SBPublicKeyCrypto.TElDHKeyMaterial).X;
                    break;

                default:
                    // With an empty value, any non-negative Size succeeds, copies nothing and
                    // comes back as 0.
                    keyValue = SBUtils.__Global.EmptyArray;
                    break;
            }
            // A null value counts as length 0, and a capacity exactly equal to the length is
            // accepted.
            if (Size >= (((keyValue == null)) ? (0) : (((System.Array)keyValue).Length))) {
                Size = ((keyValue == null)) ? (0) : (((System.Array)keyValue).Length);
                SBUtils.__Global.Move(((System.Array)(object)(keyValue)), 0, ((System.Array)(object)(Buffer)), 0, Size);
                result = true;
            } else {
                Size = ((keyValue == null)) ? (0) : (((System.Array)keyValue).Length);
                result = false;
            }
            return result;
        }

        /// <summary>
        /// Runs the size-then-fill sequence. The first call gets a null buffer and size 0, and its
        /// result is ignored; the size it reports sizes the buffer for the second call, whose
        /// result is returned. Nothing is written to Stream unless that result is 0.
        /// </summary>
        public int SaveKeyToStreamMS(System.IO.Stream Stream) {
            int result;
            int size = 0;
            byte[] buffer = null;
            SaveKeyToBufferMS(ref buffer, ref size);
            SBUtils.__Global.SetLength(ref buffer, size);
            result = SaveKeyToBufferMS(ref buffer, ref size);
            if (result == 0)
                Stream.Write(buffer, 0, size);
            return result;
        }

        public int SaveKeyToStreamNET(System.IO.Stream Stream, string Password) {
            return -1;
        }

        /// <summary>
        /// Same two-call sequence as SaveKeyToStreamMS. Both calls get the same Password and
        /// UseStrongEncryption, so the size measured by the first applies to the second.
        /// </summary>
        public int SaveKeyToStreamPVK(System.IO.Stream Stream, string Password, bool UseStrongEncryption = true) {
            int result;
            int size = 0;
            byte[] buffer = null;
            SaveKeyToBufferPVK(ref buffer, ref size, Password, UseStrongEncryption);
            SBUtils.__Global.SetLength(ref buffer, size);
            result = SaveKeyToBufferPVK(ref buffer, ref size, Password, UseStrongEncryption);
            if (result == 0)
                Stream.Write(buffer, 0, size);
            return result;
        }

        /// <summary>
        /// Only stores the name in FNewIssuer; the issuer already held by the certificate is not
        /// touched here.
        /// </summary>
        public void SetIssuer(TName Issuer) {
            FNewIssuer = Issuer;
        }

        public void SetSubject(TName Subject) {
            FNewSubject = Subject;
        }

        /// <summary>
        /// FCACert is created on first use and reused afterwards, so each later load goes into the
        /// same instance. AdjustCACertificateProperties runs after every load.
        /// </summary>
        public void SetCACertificate(byte[] Buffer) {
            if (FCACert == null)
                FCACert = new TElX509Certificate(null);
            FCACert.LoadFromBuffer(Buffer);
            AdjustCACertificateProperties();
        }

        /// <summary>
        /// Loads into FCACert, so one of the SetCACertificate overloads has to run first to create
        /// it.
        /// </summary>
        public void SetCAPrivateKey(byte[] Buffer) {
            FCACert.LoadKeyFromBuffer(Buffer);
        }

        /// <summary>
        /// Cert itself is not stored; Cert.Clone fills the private FCACert, and then the same
        /// adjustment step as the buffer overload runs.
        /// </summary>
        public void SetCACertificate(TElX509Certificate Cert) {
            if (FCACert == null)
                FCACert = new TElX509Certificate(null);
            Cert.Clone(FCACert, true);
            AdjustCACertificateProperties();
        }

        /// <summary>
        /// Checks a self-signed certificate's signature with its own public key. A certificate that
        /// is not SelfSigned gives false without any verification. CheckLicenseKey runs first on
        /// every call.
        /// </summary>
        public bool Validate() {
            bool result;
            SBUtils.__Global.CheckLicenseKey();
            if (!SelfSigned) {
                result = false;
                return result;
            }
            // An RSA key paired with signature algorithm 11, or a key itself tagged 11, goes
            // through the PSS path. The salt size and hash come from the certificate's own PSS
            // signature parameters, or fall back to a fixed hash code and a 20-byte salt for bare
            // RSA encryption parameters, and are written into the key material before verifying.
            if ((FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0 && FtbsCertificate.FSignature.Algorithm == 11) || (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 11 && FtbsCertificate.FSignature.Algorithm == 11)) {
                SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(FCryptoProvider);
                try {
                    if (FtbsCertificate.FSignature is TElRSAPSSSignParameters) {
                        (FKeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).SaltSize = (FtbsCertificate.FSignature as TElRSAPSSSignParameters).SaltSize;
                        (FKeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).HashAlgorithm = (FtbsCertificate.FSignature as TElRSAPSSSignParameters).HashAlgorithm;
                    } else if (FtbsCertificate.FSignature is TElRSAEncryptionParameters) {
                        (FKeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).SaltSize = 20;
                        (FKeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).HashAlgorithm = 28929;
                    }
                    // The hash and salt written above stay in this certificate's key material
                    // after the call returns.
                    crypto.KeyMaterial = FKeyMaterial;
                    crypto.InputIsHash = false;
                    crypto.CryptoType = SBPublicKeyCrypto.TSBRSAPublicKeyCryptoType.rsapktPSS;
                    // InputIsHash false marks the FPData region as raw data rather than a digest.
                    // A null Signature is passed with length 0.
                    result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                } finally {
                    object obj = crypto;
                    SBUtils.__Global.FreeAndNil(ref obj);
                    crypto = obj as SBPublicKeyCrypto.TElRSAPublicKeyCrypto;
                }
            } else {
                // Signature code 12 is rejected before the key type is examined.
                if (FtbsCertificate.FSignature != null && FtbsCertificate.FSignature.Algorithm == 12) {
                    result = false;
                    return result;
                }
                if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0) {
                    SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(FCryptoProvider);
                    try {
                        crypto.KeyMaterial = FKeyMaterial;
                        crypto.InputIsHash = false;
                        // The RSA path takes its digest from the signature algorithm code via
                        // GetHashAlgorithmBySigAlgorithm; the DSA path below sets no hash.
                        crypto.HashAlgorithm = SBUtils.__Global.GetHashAlgorithmBySigAlgorithm(SignatureAlgorithm);
                        result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                    } finally {
                        object obj = crypto;
                        SBUtils.__Global.FreeAndNil(ref obj);
                        crypto = obj as SBPublicKeyCrypto.TElRSAPublicKeyCrypto;
                    }
                } else {
                    if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 4) {
                        SBPublicKeyCrypto.TElDSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElDSAPublicKeyCrypto(FCryptoProvider);
                        try {
                            crypto.KeyMaterial = FKeyMaterial;
                            crypto.InputIsHash = false;
                            result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                        } finally {
                            object obj = crypto;
                            SBUtils.__Global.FreeAndNil(ref obj);
                            crypto = obj as SBPublicKeyCrypto.TElDSAPublicKeyCrypto;
                        }
                    } else {
                        // Any key code other than 0 and 4 that did not take the PSS branch gives
                        // false.
                        result = false;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Verifies this certificate's signature with CACertificate's public key, chosen by
        /// FSignatureAlgorithmInt. Codes 1, 2, 3, 7, 8, 9, 10 and 13 need CA key code 0. Code 11
        /// needs CA key code 0 or 11 and uses PSS. Code 5 needs CA key code 4 or 5. A mismatch, or
        /// any other code, returns false without verifying.
        /// </summary>
        public bool ValidateWithCA(TElX509Certificate CACertificate) {
            bool result = false;
            if (FSignatureAlgorithmInt == 1 || FSignatureAlgorithmInt == 2 || FSignatureAlgorithmInt == 3 || FSignatureAlgorithmInt == 7 || FSignatureAlgorithmInt == 8 || FSignatureAlgorithmInt == 9 || FSignatureAlgorithmInt == 10 || FSignatureAlgorithmInt == 13) {
                // A CA key of another type leaves result false. This path sets neither CryptoType
                // nor HashAlgorithm, so the crypto object's own settings apply.
                if (CACertificate.FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0) {
                    SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(FCryptoProvider);
                    try {
                        crypto.KeyMaterial = CACertificate.KeyMaterial;
                        crypto.InputIsHash = false;
                        result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                    } finally {
                        object obj = crypto;
                        SBUtils.__Global.FreeAndNil(ref obj);
                        crypto = obj as SBPublicKeyCrypto.TElRSAPublicKeyCrypto;
                    }
                }
            } else if (FSignatureAlgorithmInt == 11) {
                if (!(CACertificate.FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0 || CACertificate.FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 11))
                    return result;
                int hashAlgorithm = 0;
                int saltSize = 0;
                // The hash and salt come from PSS parameters, or fall back to 28929 and 20 for
                // plain RSA encryption parameters. Any other parameter class returns false before
                // a crypto object is created.
                if (FtbsCertificate.FSignature is TElRSAPSSSignParameters) {
                    hashAlgorithm = (FtbsCertificate.FSignature as TElRSAPSSSignParameters).HashAlgorithm;
                    saltSize = (FtbsCertificate.FSignature as TElRSAPSSSignParameters).SaltSize;
                } else if (FtbsCertificate.FSignature is TElRSAEncryptionParameters) {
                    hashAlgorithm = 28929;
                    saltSize = 20;
                } else {
                    return result;
                }
                SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(FCryptoProvider);
                try {
                    crypto.CryptoType = SBPublicKeyCrypto.TSBRSAPublicKeyCryptoType.rsapktPSS;
                    crypto.KeyMaterial = CACertificate.KeyMaterial;
                    (CACertificate.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).HashAlgorithm = hashAlgorithm;
                    (CACertificate.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).SaltSize = saltSize;
                    crypto.InputIsHash = false;
                    result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                } finally {
                    object obj = crypto;
                    SBUtils.__Global.FreeAndNil(ref obj);
                    crypto = obj as SBPublicKeyCrypto.TElRSAPublicKeyCrypto;
                }
            } else if (FSignatureAlgorithmInt == 5) {
                // A DSA signature accepts CA key code 4 or 5 and leaves result false otherwise.
                if (!(CACertificate.FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 4 || CACertificate.FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 5))
                    return result;
                SBPublicKeyCrypto.TElDSAPublicKeyCrypto crypto = new SBPublicKeyCrypto.TElDSAPublicKeyCrypto(FCryptoProvider);
                try {
                    crypto.KeyMaterial = CACertificate.KeyMaterial;
                    crypto.InputIsHash = false;
                    result = crypto.VerifyDetached(FPData, FCertificateOffset, FCertificateSize, Signature, 0, ((Signature == null)) ? (0) : (((System.Array)Signature).Length)) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
                } finally {
                    object obj = crypto;
                    SBUtils.__Global.FreeAndNil(ref obj);
                    crypto = obj as SBPublicKeyCrypto.TElDSAPublicKeyCrypto;
                }
            }
            return result;
        }

        /// <summary>
        /// Exports the modulus and public exponent, and throws EElCertificateException unless the
        /// subject key parameters are RSA. If either buffer is too small, both sizes are set to the
        /// required lengths and nothing is copied. For example, sizes 128 and 3 against a 256-byte
        /// modulus and a 3-byte exponent give false with sizes 256 and 3.
        /// </summary>
        public bool GetRSAParams(ref byte[] RSAModulus, ref int RSAModulusSize, ref byte[] RSAPublicKey, ref int RSAPublicKeySize) {
            if (!(FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElRSAEncryptionParameters)) {
                throw new SBX509Ext.EElCertificateException("Certificate algorithm mismatch");
            }
            TElRSAEncryptionParameters parameters = FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters as TElRSAEncryptionParameters;
            bool result;
            if (RSAModulusSize < (((parameters.FPublicModulus == null)) ? (0) : (((System.Array)parameters.FPublicModulus).Length)) || RSAPublicKeySize < (((parameters.FPublicExponent == null)) ? (0) : (((System.Array)parameters.FPublicExponent).Length))) {
                RSAModulusSize = ((parameters.FPublicModulus == null)) ? (0) : (((System.Array)parameters.FPublicModulus).Length);
                RSAPublicKeySize = ((parameters.FPublicExponent == null)) ? (0) : (((System.Array)parameters.FPublicExponent).Length);
                result = false;
            } else {
                SBUtils.__Global.Move(((System.Array)(object)(parameters.FPublicModulus)), 0, ((System.Array)(object)(RSAModulus)), 0, ((parameters.FPublicModulus == null)) ? (0) : (((System.Array)parameters.FPublicModulus).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.FPublicExponent)), 0, ((System.Array)(object)(RSAPublicKey)), 0, ((parameters.FPublicExponent == null)) ? (0) : (((System.Array)parameters.FPublicExponent).Length));
                RSAModulusSize = ((parameters.FPublicModulus == null)) ? (0) : (((System.Array)parameters.FPublicModulus).Length);
                RSAPublicKeySize = ((parameters.FPublicExponent == null)) ? (0) : (((System.Array)parameters.FPublicExponent).Length);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Splits the signature value into R and S with ParseDSSSignature and returns them under
        /// the same capacity rule. A value that fails to parse gives false and leaves both sizes
        /// unchanged. The type check is on FSignature's parameter class, not on the subject key.
        /// </summary>
        public bool GetDSSSignatureParams(ref byte[] DSSS, ref int DSSSSize, ref byte[] DSSR, ref int DSSRSize) {
            if (!(FtbsCertificate.FSignature is TElDSAEncryptionParameters)) {
                throw new SBX509Ext.EElCertificateException("Certificate algorithm mismatch");
            }
            byte[] sigR = null;
            byte[] sigS = null;
            bool result;
            if (!ParseDSSSignature(FSignatureValue, ((FSignatureValue == null)) ? (0) : (((System.Array)FSignatureValue).Length), ref sigR, ref sigS)) {
                result = false;
            } else if (DSSSSize < (((sigS == null)) ? (0) : (((System.Array)sigS).Length)) || DSSRSize < (((sigR == null)) ? (0) : (((System.Array)sigR).Length))) {
                DSSSSize = ((sigS == null)) ? (0) : (((System.Array)sigS).Length);
                DSSRSize = ((sigR == null)) ? (0) : (((System.Array)sigR).Length);
                result = false;
            } else {
                SBUtils.__Global.Move(((System.Array)(object)(sigR)), 0, ((System.Array)(object)(DSSR)), 0, ((sigR == null)) ? (0) : (((System.Array)sigR).Length));
                SBUtils.__Global.Move(((System.Array)(object)(sigS)), 0, ((System.Array)(object)(DSSS)), 0, ((sigS == null)) ? (0) : (((System.Array)sigS).Length));
                DSSSSize = ((sigS == null)) ? (0) : (((System.Array)sigS).Length);
                DSSRSize = ((sigR == null)) ? (0) : (((System.Array)sigR).Length);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Exports P, Q, G and Y under the same capacity rule. One buffer that is too short is
        /// enough to copy nothing, and all four sizes are rewritten whichever way it goes.
        /// </summary>
        public bool GetDSSParams(ref byte[] DSSP, ref int DSSPSize, ref byte[] DSSQ, ref int DSSQSize, ref byte[] DSSG, ref int DSSGSize, ref byte[] DSSY, ref int DSSYSize) {
            if (!(FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElDSAEncryptionParameters)) {
                throw new SBX509Ext.EElCertificateException("Certificate algorithm mismatch");
            }
            TElDSAEncryptionParameters parameters = FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters as TElDSAEncryptionParameters;
            bool result;
            if (DSSPSize < (((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length)) || DSSQSize < (((parameters.Q == null)) ? (0) : (((System.Array)parameters.Q).Length)) || DSSYSize < (((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length)) || DSSGSize < (((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length))) {
                DSSPSize = ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length);
                DSSQSize = ((parameters.Q == null)) ? (0) : (((System.Array)parameters.Q).Length);
                DSSGSize = ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length);
                DSSYSize = ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length);
                result = false;
            } else {
                SBUtils.__Global.Move(((System.Array)(object)(parameters.P)), 0, ((System.Array)(object)(DSSP)), 0, ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.Q)), 0, ((System.Array)(object)(DSSQ)), 0, ((parameters.Q == null)) ? (0) : (((System.Array)parameters.Q).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.G)), 0, ((System.Array)(object)(DSSG)), 0, ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.Y)), 0, ((System.Array)(object)(DSSY)), 0, ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length));
                DSSPSize = ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length);
                DSSQSize = ((parameters.Q == null)) ? (0) : (((System.Array)parameters.Q).Length);
                DSSGSize = ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length);
                DSSYSize = ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Does for P, G and Y what GetDSSParams does, and throws if the subject key parameters are
        /// not DH.
        /// </summary>
        public bool GetDHParams(ref byte[] DHP, ref int DHPSize, ref byte[] DHG, ref int DHGSize, ref byte[] DHY, ref int DHYSize) {
            if (!(FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters is TElDHEncryptionParameters)) {
                throw new SBX509Ext.EElCertificateException("Certificate algorithm mismatch");
            }
            TElDHEncryptionParameters parameters = FtbsCertificate.FSubjectPublicKeyInfo.EncryptionParameters as TElDHEncryptionParameters;
            bool result;
            if (DHPSize < (((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length)) || DHGSize < (((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length)) || DHYSize < (((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length))) {
                DHPSize = ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length);
                DHGSize = ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length);
                DHYSize = ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length);
                result = false;
            } else {
                SBUtils.__Global.Move(((System.Array)(object)(parameters.P)), 0, ((System.Array)(object)(DHP)), 0, ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.G)), 0, ((System.Array)(object)(DHG)), 0, ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length));
                SBUtils.__Global.Move(((System.Array)(object)(parameters.Y)), 0, ((System.Array)(object)(DHY)), 0, ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length));
                DHPSize = ((parameters.P == null)) ? (0) : (((System.Array)parameters.P).Length);
                DHGSize = ((parameters.G == null)) ? (0) : (((System.Array)parameters.G).Length);
                DHYSize = ((parameters.Y == null)) ? (0) : (((System.Array)parameters.Y).Length);
                result = true;
            }
            return result;
        }

        /// <summary>
        /// Unlike the other exporters, this sets Size to the blob length on success and on failure
        /// alike. A null blob counts as length 0 and fits any non-negative Size.
        /// </summary>
        public bool GetPublicKeyBlob(ref byte[] Buffer, ref int Size) {
            bool result;
            if ((((FPublicKeyBlob == null)) ? (0) : (((System.Array)FPublicKeyBlob).Length)) > Size)
                result = false;
            else {
                SBUtils.__Global.Move(((System.Array)(object)(FPublicKeyBlob)), 0, ((System.Array)(object)(Buffer)), 0, ((FPublicKeyBlob == null)) ? (0) : (((System.Array)FPublicKeyBlob).Length));
                result = true;
            }
            Size = ((FPublicKeyBlob == null)) ? (0) : (((System.Array)FPublicKeyBlob).Length);
            return result;
        }

        /// <summary>
        /// Runs the two-call sequence, then CloneBuffer takes size bytes from offset 0, so Buffer
        /// holds the blob's length and is empty when there is no blob.
        /// </summary>
        public void GetPublicKeyBlob(out byte[] Buffer) {
            int size = 0;
            byte[] blob = null;
            GetPublicKeyBlob(ref blob, ref size);
            SBUtils.__Global.SetLength(ref blob, size);
            GetPublicKeyBlob(ref blob, ref size);
            Buffer = SBUtils.__Global.CloneBuffer(blob, 0, size);
        }

        public bool Sign(byte[] InBuffer, ref byte[] OutBuffer, ref int OutSize, bool Detached = false, bool IncludeCertificates = true) {
            bool result;
            // The temporary memory storage holds this certificate as its only entry and is the
            // signer's only certificate source.
            SBCustomCertStorage.TElMemoryCertStorage storage = new SBCustomCertStorage.TElMemoryCertStorage(null);
            SBMessages.TElMessageSigner signer = new SBMessages.TElMessageSigner(null);
            try {
                storage.Add(this, true);
                signer.CertStorage = storage;
                // The hash code is fixed at 28929, whatever the key type.
                signer.HashAlgorithm = 28929;
                signer.IncludeCertificates = IncludeCertificates;
                // The result is true only when the signer returns 0. OutBuffer and OutSize go
                // straight to TElMessageSigner.Sign, so its sizing rules apply to them.
                result = signer.Sign(InBuffer, ref OutBuffer, ref OutSize, Detached) == 0;
            } finally {
                // The signer is freed before the storage it refers to.
                object obj = signer;
                SBUtils.__Global.FreeAndNil(ref obj);
                signer = obj as SBMessages.TElMessageSigner;
                obj = storage;
                SBUtils.__Global.FreeAndNil(ref obj);
                storage = obj as SBCustomCertStorage.TElMemoryCertStorage;
            }
            return result;
        }

        /// <summary>
        /// Signs InCount bytes from InBuffer at InStartIndex into OutBuffer at OutStartIndex. The
        /// sizing call signs an input of InCount bytes that is allocated but not yet filled; the
        /// real bytes are copied in only after the size check. If the measured size is larger than
        /// OutCount, OutCount becomes that size and false is returned before any copy.
        /// </summary>
        public bool Sign(byte[] InBuffer, int InStartIndex, int InCount, byte[] OutBuffer, int OutStartIndex, ref int OutCount, bool Detached = false, bool IncludeCertificates = true) {
            bool result;
            byte[] input = null;
            SBUtils.__Global.SetLength(ref input, InCount);
            int size = 0;
            byte[] output = null;
            Sign(input, ref output, ref size, Detached, IncludeCertificates);
            if (size > OutCount) {
                OutCount = size;
                result = false;
                return result;
            }
            SBUtils.__Global.Move(((System.Array)(object)(InBuffer)), InStartIndex, ((System.Array)(object)(input)), 0, InCount);
            // output is sized to the measured length before the second Sign fills it. OutCount and
            // OutBuffer change only when that call succeeds.
            SBUtils.__Global.SetLength(ref output, size);
            result = Sign(input, ref output, ref size, Detached, IncludeCertificates);
            if (result) {
                SBUtils.__Global.Move(((System.Array)(object)(output)), 0, ((System.Array)(object)(OutBuffer)), OutStartIndex, size);
                OutCount = size;
            }
            return result;
        }
    }
}

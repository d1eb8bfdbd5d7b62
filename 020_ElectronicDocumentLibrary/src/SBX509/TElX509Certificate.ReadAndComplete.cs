/*
 * Reads a certificate that has already been parsed into an ASN.1 tag tree and fills this object's
 * fields from it. It also finishes asynchronous RSA and DSA key generation, and provides small
 * random-key and RC4 helpers. ReadTBSCertificate walks the to-be-signed fields in their fixed
 * order and hands the public key part to ReadSubjectPublicKeyInfo. Both write into the shared
 * FtbsCertificate record, and the key reader also fills FPublicKeyBlob and the PSS/OAEP parameter
 * objects. The nested MetaClass guesses the format of a key or certificate file. It copies the
 * input into memory and tries each loader in turn on a throwaway certificate.
 */
namespace SBX509 {
    using System;
    using System.Runtime.InteropServices;
    using System.ComponentModel;
    using System.IO;
    using System.Security;
    using SBHexBinEncoding;
    using System.IO.Compression;

    public partial class TElX509Certificate : global::System.ComponentModel.Component {
        /// <summary>
        /// Values stored in FSubjectPublicKeyInfo.FPublicKeyAlgorithm and FSignatureAlgorithmInt.
        /// AlgorithmInvalid marks a key or signature algorithm that ReadSubjectPublicKeyInfo or
        /// ReadSignatureAlgorithm could not map to a known parameter type.
        /// </summary>
        private const int PublicKeyAlgorithmRsa = 0;
        private const int PublicKeyAlgorithmDsa = 4;
        private const int PublicKeyAlgorithmDh = 6;
        private const int PublicKeyAlgorithmRsaPss = 11;
        private const int PublicKeyAlgorithmRsaOaep = 12;
        private const int AlgorithmInvalid = 65535;

        /// <summary>
        /// Expects exactly two children: an algorithm identifier SEQUENCE (tag 48) and a BIT STRING
        /// (tag 3) that holds the key. Any other shape, and any exception raised while reading,
        /// ends in the same EElCertificateException, because the outer catch replaces the original
        /// error.
        /// </summary>
        private void ReadSubjectPublicKeyInfo(global::SBASN1Tree.TElASN1ConstrainedTag Tag) {
            if ((Tag.Count == 2) && Tag.GetField(0).CheckType(48, true) && Tag.GetField(1).CheckType(3, false)) {
                try { 
                    // ReadAlgorithmIdentifier fills FEncryptionParameters with a parameter object,
                    // and the algorithm number is then chosen from that object's runtime type. The
                    // checks run in the order written and the first match wins, so PSS and OAEP
                    // are tested before plain RSA.
                    __Global.ReadAlgorithmIdentifier((Tag.GetField(0) as global::SBASN1Tree.TElASN1ConstrainedTag), ref FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters);
                    if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters is TElRSAPSSSignParameters) {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = PublicKeyAlgorithmRsaPss;
                        // PSS and OAEP keys also copy their parameters into the certificate-level
                        // FPSSParams or FOAEPParams, so callers can see them without going through
                        // FSubjectPublicKeyInfo.
                        FPSSParams.Assign(FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters);
                    } else
                    if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters is TElRSAOAEPEncryptionParameters) {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = PublicKeyAlgorithmRsaOaep;
                        FOAEPParams.Assign(FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters);
                    } else
                    if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters is TElRSAEncryptionParameters) {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = PublicKeyAlgorithmRsa;
                    } else
                    if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters is TElDSAEncryptionParameters) {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = PublicKeyAlgorithmDsa;
                    } else
                    if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters is TElDHEncryptionParameters) {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = PublicKeyAlgorithmDh;
                    } else {
                        FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = AlgorithmInvalid;
                    }

                    byte[] Content = (Tag.GetField(1) as global::SBASN1Tree.TElASN1SimpleTag).Content;

                    // The first byte of BIT STRING content is the count of unused trailing bits,
                    // and only a whole-byte key (count 0) is accepted. An empty or null content is
                    // rejected here, before the indexing below.
                    if (!(Content != null && (Content).Length >= 1) || (Content[0] != 0))
                        throw new SBX509Ext.EElCertificateException("Invalid certificate data");                    
                    // FRawData keeps the full content, including the leading unused-bits byte. The
                    // working copy then drops that byte; for example, content 00 30 82 ... becomes
                    // 30 82 ... .
                    FtbsCertificate.FSubjectPublicKeyInfo.FRawData = Content;
                    Content = SBUtils.__Global.CloneBuffer(Content, 1, (Content != null ? (Content).Length : 0) - 1);

                    global::SBASN1Tree.TElASN1ConstrainedTag PublicKey = new global::SBASN1Tree.TElASN1ConstrainedTag();
                    try {
                        // A key body that does not parse as ASN.1 is an error only when the
                        // algorithm was recognised. For an unrecognised algorithm, reading goes
                        // on, and the raw bytes are still kept in FPublicKeyBlob.
                        if (!PublicKey.LoadFromBuffer(Content) && (FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm != AlgorithmInvalid)) {
                            throw new SBX509Ext.EElCertificateException("Invalid certificate data");
                        }
                        // FPublicKeyBlob is resized to the stripped content length and filled from
                        // it, so it holds the key bytes without the unused-bits prefix.
                        SBUtils.__Global.SetLength(ref FPublicKeyBlob, (Content != null ? (Content).Length : 0));                        
                        SBUtils.__Global.Move(Content, 0, FPublicKeyBlob, 0, (FPublicKeyBlob != null ? (FPublicKeyBlob).Length : 0));

                        if (FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters != null) {
                            FtbsCertificate.FSubjectPublicKeyInfo.FEncryptionParameters.LoadPublicKey(PublicKey);
                        }
                    } finally {
                        // The temporary tree is released through an object-typed variable because
                        // FreeAndNil takes a ref to object. The finally block frees it even when
                        // LoadPublicKey throws.
                        global::System.Object tmpObject = PublicKey;
                        SBUtils.__Global.FreeAndNil(ref tmpObject);
                        PublicKey = (tmpObject as global::SBASN1Tree.TElASN1ConstrainedTag);
                    }
                } catch {
                    throw new SBX509Ext.EElCertificateException("Invalid certificate data");
                }
            } else {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
        }
        /// <summary>
        /// Consumes the TBS children in their fixed order, using i as a cursor: optional version,
        /// serial, signature algorithm, issuer, validity, subject and public key info. After those
        /// come the unique IDs and extensions, which depend on the version. Every required field is
        /// checked for presence and tag before it is read, and any mismatch throws the generic
        /// certificate exception.
        /// </summary>
        private void ReadTBSCertificate(global::SBASN1Tree.TElASN1ConstrainedTag Tag) {
            byte[] bf;

            // Clears earlier contents first, so that loading again does not mix fields from two
            // certificates.
            FtbsCertificate.Clear();
            int i = 0;                                    
            
            // Offset and size of the TBS tag within the source buffer, taken from the tag tree.
            FCertificateOffset = (int) Tag.TagOffset;
            FCertificateSize = (int) Tag.TagSize;
            // The version is an explicit context tag [0] (128|32) wrapping one INTEGER. It is
            // optional, and when it is missing the certificate is treated as version 1 and i stays
            // at 0.
            if ((Tag.GetField(i).CheckType(128 | 32, true)) && ((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).Count == 1) && ((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0).CheckType(2, false))) {
                bf = ((((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0) as global::SBASN1Tree.TElASN1SimpleTag)).Content);
                if ((bf != null ? (bf).Length : 0) > 0) {
                    // The encoded value is one less than the version number: an encoded 2 gives
                    // FVersion 3, and an empty integer gives 1.
                    FtbsCertificate.FVersion = ((byte) ((bf[0] + 1)));
                } else {
                    FtbsCertificate.FVersion = ((byte) 1);
                }
                i++;
            } else {
                FtbsCertificate.FVersion = ((byte) 1);
            }
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(2, false)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            bf = ((((Tag.GetField(i) as global::SBASN1Tree.TElASN1SimpleTag)).Content));
            FtbsCertificate.FSerialNumber = bf;
            FNegativeSerial = false;
            // An empty serial is stored as a single zero byte, so the check below always has a
            // byte at index 0.
            if ((FtbsCertificate.FSerialNumber != null ? (FtbsCertificate.FSerialNumber).Length : 0) < 1) {
                SBUtils.__Global.SetLength(ref FtbsCertificate.FSerialNumber, 1);                
                FtbsCertificate.FSerialNumber[0] = 0;
            }
            // When the top bit of the first byte is set, a zero byte is added in front and
            // FNegativeSerial records that fact. For example, 80 01 becomes 00 80 01. The array is
            // grown first, then the original bytes are shifted right by one.
            if (FtbsCertificate.FSerialNumber[0] >= 128) {
                SBUtils.__Global.SetLength(ref FtbsCertificate.FSerialNumber, (FtbsCertificate.FSerialNumber != null ? (FtbsCertificate.FSerialNumber).Length : 0) + 1);                
                SBUtils.__Global.Move(FtbsCertificate.FSerialNumber, 0, FtbsCertificate.FSerialNumber, 1, (FtbsCertificate.FSerialNumber != null ? (FtbsCertificate.FSerialNumber).Length : 0) - 1);
                FtbsCertificate.FSerialNumber[0] = 0;
                FNegativeSerial = true;
            }
            i++;
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(48, true)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            __Global.ReadAlgorithmIdentifier((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag), ref FtbsCertificate.FSignature);
            i++;
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(48, true)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            // vj fills FIssuerRDN from the Name SEQUENCE. Each attribute is then added to
            // FIssuerName by OID, keeping its tag and value in the same order.
            vj((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag), FIssuerRDN);            
            for (int ij = 0; ij < FIssuerRDN.Count; ij++) {
                AddFieldByOID(ref this.FIssuerName, FIssuerRDN.get_OIDs(ij), FIssuerRDN.get_Tags(ij), FIssuerRDN[ij]);
            }
            i++;
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(48, true)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            // Validity must hold exactly two times. vk decodes each one, the first into NotBefore
            // and the second into NotAfter.
            if ((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).Count != 2) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            FtbsCertificate.Validity.NotBefore = vk((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0));
            FtbsCertificate.Validity.NotAfter = vk((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(1));
            i++;
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(48, true)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            vj((Tag.GetField(i)) as global::SBASN1Tree.TElASN1ConstrainedTag, FSubjectRDN);
            for (int ij = 0; ij < FSubjectRDN.Count; ij++) {
                    AddFieldByOID(ref FSubjectName, FSubjectRDN.get_OIDs(ij), FSubjectRDN.get_Tags(ij), FSubjectRDN[ij]);
            }
            i++;
            if (i >= Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (!Tag.GetField(i).CheckType(48, true)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            ReadSubjectPublicKeyInfo(((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag)));            
            i++;
            // Version 1 certificates must end right after the public key info, so any extra field
            // throws.
            if ((FtbsCertificate.FVersion <= 1) && (i < Tag.Count)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            // Unique IDs and extensions are all optional, so the read can stop cleanly at each of
            // these points.
            if (i >= Tag.Count) {
                return;
            }
            // Issuer unique ID is implicit context tag [1] (128|1) holding BIT STRING content.
            // When its first byte is 0, the stored value is replaced by SBUtils Copy from position
            // 2.
            if (Tag.GetField(i).CheckType(128 | 1, false)) {
                FtbsCertificate.FIssuerUniqueID = ((Tag.GetField(i) as global::SBASN1Tree.TElASN1SimpleTag).Content);
                if (((FtbsCertificate.FIssuerUniqueID != null ? (FtbsCertificate.FIssuerUniqueID).Length : 0) > 0) && (FtbsCertificate.FIssuerUniqueID[0] == 0)) {
                    FtbsCertificate.FIssuerUniqueID = SBUtils.__Global.Copy(FtbsCertificate.FIssuerUniqueID, 2, ((FtbsCertificate.FIssuerUniqueID != null ? (FtbsCertificate.FIssuerUniqueID).Length : 0) - 1));
                }
                i++;
            }
            if (i >= Tag.Count) {
                return;
            }
            // Subject unique ID works the same way, with tag [2] (128|2).
            if (Tag.GetField(i).CheckType(128 | 2, false)) {
                FtbsCertificate.FSubjectUniqueID = ((Tag.GetField(i) as global::SBASN1Tree.TElASN1SimpleTag).Content);
                if (((FtbsCertificate.FSubjectUniqueID != null ? (FtbsCertificate.FSubjectUniqueID).Length : 0) > 0) && (FtbsCertificate.FSubjectUniqueID[0] == 0)) {
                    FtbsCertificate.FSubjectUniqueID = SBUtils.__Global.Copy(FtbsCertificate.FSubjectUniqueID, 2, ((FtbsCertificate.FSubjectUniqueID != null ? (FtbsCertificate.FSubjectUniqueID).Length : 0) - 1));
                }
                i++;
            }
            // Only version 3 and above may carry anything after the unique IDs.
            if ((FtbsCertificate.FVersion <= 2) && (i < Tag.Count)) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            if (i >= Tag.Count) {
                return;
            }
            // Extensions must be explicit tag [3] (128|32|3) wrapping exactly one SEQUENCE. If
            // anything remains at this point without that shape, the certificate is rejected
            // rather than skipped.
            if (Tag.GetField(i).CheckType(128 | 32 | 3, true)) {
                if (((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).Count == 1) && (Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0).CheckType(48, true)) {
                    // The reader adds parsed extensions to FCertificateExtensions, and FStrictMode
                    // is passed through to govern how strictly they are handled. The reader is
                    // freed in the finally block even if an extension fails.
                    SBX509Ext.TElExtensionReader Reader = new SBX509Ext.TElExtensionReader(FCertificateExtensions, FStrictMode);
                    try {
                        for (int ij = 0; ij < ((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0) as global::SBASN1Tree.TElASN1ConstrainedTag).Count; ij ++) {
                            if (!((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(ij).CheckType(48, true))
                                throw new SBX509Ext.EElCertificateException("Invalid certificate data");

                            int index = 0;
                            global::SBASN1Tree.TElASN1ConstrainedTag ext = ((((Tag.GetField(i) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(0) as global::SBASN1Tree.TElASN1ConstrainedTag).GetField(ij)) as global::SBASN1Tree.TElASN1ConstrainedTag);
                            byte[] extension_id;
                            // The first element of each extension SEQUENCE must be the OID (tag
                            // 6).
                            if ((index < ext.Count) && ext.GetField(index).CheckType(6, false))
                                extension_id = (ext.GetField(index) as global::SBASN1Tree.TElASN1SimpleTag).Content;
                            else
                                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
                                                                                                                                                        
                            index++;
                            bool critical;
                            // The critical flag is an optional BOOLEAN (tag 1). It counts as true
                            // only when its content is exactly one byte equal to 255. Any other
                            // content, or no BOOLEAN at all, gives false.
                            if ((index < ext.Count) && ext.GetField(index).CheckType(1, false)) {
                                global::SBASN1Tree.TElASN1SimpleTag asn1_critical = (ext.GetField(index) as global::SBASN1Tree.TElASN1SimpleTag);
                                critical = (((asn1_critical.Content != null ? (asn1_critical.Content).Length : 0) == 1) && (asn1_critical.Content[0] == 255));
                                index++;
                            } else
                                critical = false;
                            
                            // The extension value must be an OCTET STRING (tag 4). Elements after
                            // it in the same extension are not examined.
                            if ((index < ext.Count) && ext.GetField(index).CheckType(4, false))
                                bf = ((ext.GetField(index) as global::SBASN1Tree.TElASN1SimpleTag).Content);
                            else
                                throw new SBX509Ext.EElCertificateException("Invalid certificate data");

                            Reader.ParseExtension(extension_id, critical, bf);
                        }
                    } finally {
                        global::System.Object tmpObject = Reader;
                        SBUtils.__Global.FreeAndNil(ref tmpObject);
                        Reader = (tmpObject as SBX509Ext.TElExtensionReader);
                    }
                } else {
                    throw new SBX509Ext.EElCertificateException("Invalid certificate data");
                }
            } else {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
            i++;
            // The extensions tag has to be the last child; anything after it is rejected.
            if (i < Tag.Count) {
                throw new SBX509Ext.EElCertificateException("Invalid certificate data");
            }
        }
        /// <summary>
        /// Frees any earlier signature algorithm object first, so calling this again replaces it
        /// rather than leaking it. FSignatureAlgorithmInt is then set from the new object's
        /// Algorithm, or to AlgorithmInvalid when ReadAlgorithmIdentifier produced no object.
        /// </summary>
        private void ReadSignatureAlgorithm(global::SBASN1Tree.TElASN1ConstrainedTag Tag) {
            if (FSignatureAlgorithm != null) {
                global::System.Object tmpObject = FSignatureAlgorithm;
                SBUtils.__Global.FreeAndNil(ref tmpObject);
                FSignatureAlgorithm = (tmpObject as TElEncryptionParameters);
            }
            __Global.ReadAlgorithmIdentifier(Tag, ref FSignatureAlgorithm);
            if (FSignatureAlgorithm != null) {
                FSignatureAlgorithmInt = FSignatureAlgorithm.Algorithm;
            } else {
                FSignatureAlgorithmInt = AlgorithmInvalid;
            }
        }
        /// <summary>
        /// The async calculator is called twice with FGenerationToken. The first call, with an
        /// empty buffer, is used only for the length it writes into l. That length sizes bf, and
        /// the second call fills it. A false result from the second call throws.
        /// </summary>
        private void CompleteRSAGeneration() {
            int l = default;
            l = 0;
            byte[] bf = default(byte[]);
            SBPKIAsync.__Global.GetGlobalAsyncCalculator().EndRSAGeneration(FGenerationToken, bf, 0, ref l);
            SBUtils.__Global.SetLength(ref bf, l);            
            if (!SBPKIAsync.__Global.GetGlobalAsyncCalculator().EndRSAGeneration(FGenerationToken, bf, 0, ref l)) {
                throw new SBX509Ext.EElCertificateException("Internal Error. Please contact MivaZo support for details.");
            }
            // The key material is loaded from the l bytes produced. The algorithm numbers saved
            // when generation started are then applied to the public key info and the signature
            // algorithm.
            FKeyMaterial.LoadSecret(bf, 0, l);
            FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = FGenEncryptAlgorithm;
            FSignatureAlgorithmInt = FGenSignatureAlgorithm;
        }
        /// <summary>
        /// Same two-call size-then-fill pattern as CompleteRSAGeneration, using the DSA end call.
        /// </summary>
        private void CompleteDSAGeneration() {
            int l;
            l = 0;
            byte[] bf = default(byte[]);
            SBPKIAsync.__Global.GetGlobalAsyncCalculator().EndDSAGeneration(FGenerationToken, bf, 0, ref l);
            SBUtils.__Global.SetLength(ref bf, l);            
            if (!SBPKIAsync.__Global.GetGlobalAsyncCalculator().EndDSAGeneration(FGenerationToken, bf, 0, ref l)) {
                throw new SBX509Ext.EElCertificateException("Internal Error. Please contact MivaZo support for details.");
            }
            FKeyMaterial.LoadSecret(bf, 0, l);
            FtbsCertificate.FSubjectPublicKeyInfo.FPublicKeyAlgorithm = FGenEncryptAlgorithm;
            FSignatureAlgorithmInt = FGenSignatureAlgorithm;
        }
        /// <summary>
        /// Returns a fresh 16-byte buffer filled by SBRndGenerate.
        /// </summary>
        private byte[] GenerateRandomKey() {
            byte[] b = default(byte[]);
            SBUtils.__Global.SetLength(ref b, 16);            
            SBUtils.__Global.SBRndGenerate(ref b, (b != null ? (b).Length : 0));
            return b;
        }
        /// <summary>
        /// RC4 is a stream cipher, so this one routine both encrypts and decrypts. The result is
        /// copied back over Buffer, leaving its length unchanged; a null or empty Buffer gives a
        /// zero-length operation.
        /// </summary>
        private void RC4Transform(byte[] Key, ref byte[] Buffer) {
            SBRC4.TRC4Context ctx = default(SBRC4.TRC4Context);
            SBRC4.__Global.Initialize(ref ctx, Key);
            byte[] b = Buffer;
            uint l = ((uint)(Buffer != null ? (Buffer).Length : 0));
            byte[] o = default(byte[]);
            SBRC4.__Global.Encrypt(ref ctx, b, ref o, l);
            SBUtils.__Global.Move(o, 0, Buffer, 0, (Buffer != null ? (Buffer).Length : 0));
        }
        [global::System.Runtime.InteropServices.StructLayout(LayoutKind.Auto, CharSet = global::System.Runtime.InteropServices.CharSet.Auto)]
        public class MetaClass : global::System.MarshalByRefObject {
            /// <summary>
            /// Codes returned by the detectors; 0 means no format was recognised. The error codes
            /// below are results that loaders return for a wrong password or passphrase.
            /// </summary>
            private const int KeyFileFormatDer = 1;
            private const int KeyFileFormatPem = 2;
            private const int KeyFileFormatPfx = 3;
            private const int KeyFileFormatPvk = 4;
            private const int KeyFileFormatNet = 5;
            private const int CertFileFormatDer = 1;
            private const int CertFileFormatPem = 2;
            private const int CertFileFormatPfx = 3;
            private const int CertFileFormatSpc = 4;
            private const int PemErrorInvalidPassphrase = 7426;
            private const int PvkErrorInvalidPassword = 20482;
            private const int Pkcs12ErrorInvalidPassword = 7955;
            private const int Pkcs8ErrorInvalidPassword = 8964;

            internal static readonly MetaClass instance = new MetaClass();
            protected internal MetaClass() {
            }
            public static MetaClass Instance {
                get {
                    return instance;
                }
            }
            public virtual global::System.Type ActualType {
                get {
                    return typeof(TElX509Certificate);
                }
            }
            /// <summary>
            /// Probes in the order PEM, PVK, PFX, .NET/PKCS8, then DER, and returns the first
            /// format that matches, or 0. A wrong-password result counts as a match, because the
            /// format was recognised even though the key could not be opened.
            /// </summary>
            public int DetectKeyFileFormat(global::System.IO.Stream Stream, string Password) {
                int result = default;
                result = 0;
                Stream inStream = default(Stream);
                inStream = new System.IO.MemoryStream();
                {
                    Stream b = default(Stream);
                    b = inStream;
                    try {
                        int l = default;
                        l = ((int) Stream.Position);
                        // Copies the rest of the caller's stream into memory and then restores the
                        // original position. This lets each probe rewind the copy freely while
                        // leaving the caller's stream where it was.
                        SBUtils.__Global.CopyStream(Stream, b, (long)Stream.Length - Stream.Position);
                        b.Position =(long) 0;
                        Stream.Position = (long)l;
                        TElX509Certificate x509 = default(TElX509Certificate);
                        // One ownerless scratch certificate serves every probe and is freed in the
                        // finally block.
                        x509 = new TElX509Certificate((global::System.ComponentModel.Component) null);
                        try {
                            int r;
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadKeyFromStreamPEM(b, Password, 0);
                                // Any exception inside a probe, including one raised after a
                                // non-password error code, falls into the empty catch, and the
                                // next format is tried.
                                if ((r != 0) && (r != PemErrorInvalidPassphrase)) {
                                    SBPEM.__Global.RaisePEMError(r);
                                }
                                // A clean load counts as PEM only if it actually produced a
                                // private key.
                                if ((r == PemErrorInvalidPassphrase) || x509.PrivateKeyExists) {
                                    result = KeyFileFormatPem;
                                    return result;
                                }
                            } catch {
                            }
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadKeyFromStreamPVK(b, Password, 0);
                                if ((r != 0) && (r != PvkErrorInvalidPassword)) {
                                    __Global.RaiseX509Error(r);
                                }
                                if ((r == PvkErrorInvalidPassword) || x509.PrivateKeyExists) {
                                    result = KeyFileFormatPvk;
                                    return result;
                                }
                            } catch {
                            }
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadFromStreamPFX(b, Password, 0);
                                if ((r != 0) && (r != Pkcs12ErrorInvalidPassword)) {
                                    SBPKCS12.__Global.RaisePKCS12Error(r);
                                }
                                if ((r == Pkcs12ErrorInvalidPassword) || x509.PrivateKeyExists) {
                                    result = KeyFileFormatPfx;
                                    return result;
                                }
                            } catch {
                            }
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadKeyFromStreamNET(b, Password, 0);
                                if ((r != 0) && (r != Pkcs8ErrorInvalidPassword)) {
                                    SBPKCS8.__Global.RaisePKCS8Error(r);
                                }
                                if ((r == Pkcs8ErrorInvalidPassword) || x509.PrivateKeyExists) {
                                    result = KeyFileFormatNet;
                                    return result;
                                }
                            } catch {
                            }
                            // DER is the fallback, and the probe rewinds b first like the others. This is
                            // also the only probe that reports a match on nothing more than the
                            // absence of an exception.
                            try {
                                b.Position = (long) 0;
                                x509.LoadKeyFromStream(b, 0);
                                result = KeyFileFormatDer;
                                return result;
                            } catch {
                            }
                        } finally {
                            global::System.Object tmpObject = x509;
                            SBUtils.__Global.FreeAndNil(ref tmpObject);
                            x509 = (tmpObject as TElX509Certificate);
                        }
                    } finally {
                        b.Close();
                    }
                }
                return result;
            }
            
            /// <summary>
            /// Opens the file read-only while allowing other readers. Any failure, including a
            /// missing file, is swallowed and gives 0.
            /// </summary>
            public int DetectKeyFileFormat(string FileName, string Password) {
                int result = default;
                result = 0;
                try {
                    FileStream fs = default(FileStream);
                    fs = new global::System.IO.FileStream(FileName, global::System.IO.FileMode.Open, global::System.IO.FileAccess.Read, global::System.IO.FileShare.Read);
                    try {
                        result = DetectKeyFileFormat(fs, Password);
                    } finally {
                        fs.Close();
                    }
                } catch {
                }
                return result;
            }
            /// <summary>
            /// Probes in the order DER, PEM, PFX, then SPC, and returns the first match or 0. A
            /// probe succeeds when CertificateSize ends up positive, or when the load reports a
            /// wrong password. PEM and PFX are tried with an empty password, so an encrypted file
            /// is detected only through the password error code.
            /// </summary>
            public int DetectCertFileFormat(global::System.IO.Stream Stream) {
                int result = default;
                result = 0;
                Stream inStream = default(Stream);
                inStream = new System.IO.MemoryStream();
                {
                    Stream b = default(Stream);
                    b = inStream;
                    try {
                        int l = default;
                        l = ((int) Stream.Position);
                        // As in the key detector, the remaining input is copied to memory and the
                        // caller's position is restored.
                        SBUtils.__Global.CopyStream(Stream, b, (long) Stream.Length - Stream.Position);
                        b.Position = (long) 0;
                        Stream.Position = (long)l;
                        TElX509Certificate x509 = default(TElX509Certificate);
                        x509 = new TElX509Certificate((global::System.ComponentModel.Component) null);
                        try {
                            try {
                                // The DER probe needs no rewind, because the copy was already
                                // positioned at 0 above.
                                x509.LoadFromStream(b, 0);
                                if (x509.CertificateSize > 0) {
                                    result = CertFileFormatDer;
                                    return result;
                                }
                            } catch {
                            }
                            int r;
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadFromStreamPEM(b, "", 0);
                                if ((r != 0) && (r != PemErrorInvalidPassphrase)) {
                                    SBPEM.__Global.RaisePEMError(r);
                                }
                                if ((r == PemErrorInvalidPassphrase) || (x509.CertificateSize > 0)) {
                                    result = CertFileFormatPem;
                                    return result;
                                }
                            } catch {
                            }
                            try {
                                b.Position = (long) 0;
                                r = x509.LoadFromStreamPFX(b, "", 0);
                                if ((r != 0) && (r != Pkcs12ErrorInvalidPassword)) {
                                    SBPKCS12.__Global.RaisePKCS12Error(r);
                                }
                                if ((r == Pkcs12ErrorInvalidPassword) || (x509.CertificateSize > 0)) {
                                    result = CertFileFormatPfx;
                                    return result;
                                }
                            } catch {
                            }
                            try {
                                b.Position = (long) 0;
                                // SPC has no password case here: any nonzero result is treated as
                                // failure, and a match depends only on a certificate having been
                                // loaded.
                                r = x509.LoadFromStreamSPC(b, 0);
                                if (r != 0) {
                                    SBPKCS7.__Global.RaisePKCS7Error(r);
                                }
                                if (x509.CertificateSize > 0) {
                                    result = CertFileFormatSpc;
                                    return result;
                                }
                            } catch {
                            }
                        } finally {
                            global::System.Object tmpObject = x509;
                            SBUtils.__Global.FreeAndNil(ref tmpObject);
                            x509 = (tmpObject as TElX509Certificate);
                        }
                    } finally {
                        b.Close();
                    }
                }
                return result;
            }
            /// <summary>
            /// File wrapper with the same handling as the key variant: shared read-only access, and
            /// 0 on any error.
            /// </summary>
            public int DetectCertFileFormat(string FileName) {
                int result = 0;                
                try {
                    global::System.IO.FileStream fs = new global::System.IO.FileStream(FileName, global::System.IO.FileMode.Open, global::System.IO.FileAccess.Read, global::System.IO.FileShare.Read);
                    try {
                        result = DetectCertFileFormat(fs);
                    } finally {
                        fs.Close();
                    }
                } catch {
                }
                return result;
            }
            /// <summary>
            /// Factory used through the metaclass. This overload creates a certificate with no
            /// owner.
            /// </summary>
            public object @new() {
                return new TElX509Certificate();
            }
            /// <summary>
            /// Creates a certificate owned by the given component.
            /// </summary>
            public object @new(global::System.ComponentModel.Component Owner) {
                return new TElX509Certificate(Owner);
            }
        }
    }
}

/*
 * Wraps one CMS signer info as an editable object that can be parsed, signed, saved and validated.
 * Each signature is bound to a subject (a signed message, a signature it countersigns, or a
 * timestamp), and the code walks that subject chain upward to reach the message, its signed data,
 * its certificates and its content. Parsing splits the wrapped signer's attributes into typed
 * fields and custom lists (AdjustSignerInfo). Signing rebuilds the signed attributes from those
 * fields (AdjustAttributes) and then computes the signature (SignSubject). Saving first rebuilds
 * the unsigned attributes (BeforeSave) and then encodes (Save). Validation checks the digest and
 * signature value; the advanced form also walks the certificate chain, revocation data,
 * countersignatures and timestamps through temporary certificate stores held in fields.
 */
using System;
using System.Runtime.InteropServices;

namespace SBCMS
{
    /// <summary>
    /// Holds one signer in two forms: FPKCS7Signer carries the encoded attribute lists, and the
    /// typed objects and lists are the editable view. AdjustSignerInfo copies from the signer into
    /// the fields. AdjustAttributes and BeforeSave copy back, so edits to the fields reach the
    /// output only through those two steps.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class TElCMSSignature : SBUtils.TSBDisposableBase
    {
        /// <summary>
        /// Underlying signer info. Every constructor either leaves it non-null or throws, and all
        /// digest, signing, saving and validation code reads or writes it directly.
        /// </summary>
        protected internal SBPKCS7.TElPKCS7Signer FPKCS7Signer;
        /// <summary>
        /// Decides whether Dispose frees FPKCS7Signer; every constructor sets it true because each
        /// creates its own signer instance.
        /// </summary>
        protected internal bool FDestroyPKCS7Signer;

        /// <summary>
        /// Countersignatures of this signature, each a TElCMSSignature whose subject is this
        /// object. AdjustSignerInfo or AddCountersignature fills the list, and BeforeSave writes
        /// each entry back as its own countersignature attribute.
        /// </summary>
        protected internal System.Collections.ArrayList FCountersignatures;
        /// <summary>
        /// Timestamps over this signature's value, kept as TElCMSTimestamp objects; BeforeSave
        /// writes each token to its own timestamp-token attribute.
        /// </summary>
        protected internal System.Collections.ArrayList FTimestamps;
        /// <summary>
        /// Timestamps of the ESC, certificates-and-CRLs and archive kinds in one list; the kind
        /// lives in each entry's FTimestampType and selects the attribute OID when saving and the
        /// grouping when hashing an archive imprint.
        /// </summary>
        protected internal System.Collections.ArrayList FValidationTimestamps;

        /// <summary>
        /// Signed attributes AdjustSignerInfo did not turn into typed fields, plus any the caller
        /// adds; AdjustAttributes appends them after the built-in signed attributes.
        /// </summary>
        protected internal SBPKCS7Utils.TElPKCS7Attributes FCustomSignedAttributes;
        /// <summary>
        /// Unsigned attributes AdjustSignerInfo could not turn into objects, plus any the caller
        /// adds; BeforeSave writes them first, ahead of the generated unsigned attributes.
        /// </summary>
        protected internal SBPKCS7Utils.TElPKCS7Attributes FCustomUnsignedAttributes;

        /// <summary>
        /// The signed item: a TElSignedCMSMessage, a TElCMSSignature when this is a
        /// countersignature, or a TElCMSTimestamp. Digest calculation and every upward search
        /// branch on its runtime type.
        /// </summary>
        protected internal object FSubject;
        /// <summary>
        /// cssUnsigned until Sign finishes or an existing signer is loaded; AddTimestamp,
        /// AddValidationTimestamp and InternalValidate refuse to work while the state is unsigned.
        /// </summary>
        protected internal TSBCMSSignatureState FState;
        /// <summary>
        /// Public key algorithm used when signing. The value 32767, set by the constructor for new
        /// signatures, makes SignSubject take the algorithm from the signing certificate instead.
        /// </summary>
        protected internal int FPublicKeyAlgorithm;
        /// <summary>
        /// Bit set read by AdjustAttributes, SignSubject and Sign; the SigningOptions property
        /// lists what each bit does.
        /// </summary>
        protected internal int FSigningOptions;

        /// <summary>
        /// Content-type OID bytes; an empty value makes AdjustAttributes write the signed-data OID
        /// instead.
        /// </summary>
        protected internal byte[] FContentType;
        /// <summary>
        /// Signing time. FromOADate(0) stands for unset: parsing resets to it, and validation tests
        /// ToOADate() != 0 before using the time.
        /// </summary>
        protected internal System.DateTime FSigningTime;

        /// <summary>
        /// Typed signed attributes. Each carries an Included flag that decides whether
        /// AdjustAttributes writes it; when parsed from the signed list, most of them also get
        /// Signed set.
        /// </summary>
        protected internal TElCMSSignaturePolicy FSignaturePolicy;
        protected internal TElCMSSigningCertificate FSigningCertificate;
        protected internal TElCMSContentHints FContentHints;
        /// <summary>
        /// Content identifier kept without its octet-string wrapper; there is no Included flag, so
        /// any non-empty value is written as an attribute.
        /// </summary>
        protected internal byte[] FContentIdentifier;
        protected internal TElCMSContentReference FContentReference;
        protected internal TElCMSCommitmentTypeIndication FCommitmentTypeIndication;
        protected internal TElCMSSignerLocation FSignerLocation;

        /// <summary>
        /// Long-term validation data held in unsigned attributes: references to certificates and
        /// revocation information, and the certificates and revocation values themselves.
        /// AdjustSignerInfo or AddCompleteValidationData fills them, and they feed both BeforeSave
        /// and the validation-timestamp imprint.
        /// </summary>
        protected internal TElCMSCertificateRefs FCertificateRefs;
        protected internal SBCustomCertStorage.TElMemoryCertStorage FCertificateValues;
        protected internal TElCMSRevocationRefs FRevocationRefs;
        protected internal TElCMSRevocationValues FRevocationValues;

        /// <summary>
        /// Caller callbacks. OnBeforeSign and OnBeforeVerify receive the configured crypto object
        /// just before it runs; the rest supply missing certificates, CRLs and OCSP responses,
        /// decide trust, report progress with a cancel flag, or may override the validity of each
        /// checked item.
        /// </summary>
        protected internal TSBCMSBeforeSignEvent FOnBeforeSign;
        protected internal TSBCMSBeforeVerifyEvent FOnBeforeVerify;
        protected internal SBCMSUtils.TSBCMSCertificateNeededEvent FOnCertificateNeeded;
        protected internal TSBCMSCertificateTrustedEvent FOnIsCertificateTrusted;
        protected internal SBUtils.TSBProgressEvent FOnProgress;
        protected internal TSBCMSCRLNeededEvent FOnCRLNeeded;
        protected internal TSBCMSOCSPResponseNeededEvent FOnOCSPResponseNeeded;
        protected internal TSBCMSItemValidatedEvent FOnItemValidated;

        /// <summary>
        /// With this set and an RSA crypto object, SignSubject switches to PSS and
        /// SetSignatureValue records the PSS OID and parameters.
        /// </summary>
        protected internal bool FUsePSS;
        /// <summary>
        /// With this set, the content digest is read from and stored into the message's
        /// FContentHash per digest algorithm, so several signers over one content can share a
        /// single hash pass.
        /// </summary>
        protected internal bool FUseCachedDigests;

        /// <summary>
        /// Hash algorithm for the certificate ID in the signing-certificate attribute; 28929, the
        /// default, selects the ESS certificate ID form, and any other value the
        /// other-certificate-ID form.
        /// </summary>
        protected internal int FFingerprintAlgorithm;

        /// <summary>
        /// Outcome of the last advanced validation; it stays casvUnknown until the advanced
        /// InternalValidate runs on this object.
        /// </summary>
        protected internal SBPKICommon.TSBCMSAdvancedSignatureValidity FLastValidationResult;

        /// <summary>
        /// Stores that exist only during advanced validation. Validate(short) creates and frees
        /// them; InternalValidate swaps them in and restores the previous values; the lookup
        /// helpers, the Handle* methods and ValidateChain read them. Outside validation both are
        /// null.
        /// </summary>
        protected internal SBCustomCertStorage.TElMemoryCertStorage FInternalCertStorage;
        protected internal SBCustomCertStorage.TElMemoryCertStorage FInternalTrustedCertStorage;

        /// <summary>
        /// An index out of range throws ArgumentOutOfRangeException from ArrayList; the same holds
        /// for the other indexed getters below.
        /// </summary>
        protected internal TElCMSSignature GetCountersignature(int Index) { return FCountersignatures[Index] as TElCMSSignature; }
        protected internal int GetCountersignatureCount() { return FCountersignatures.Count; }

        protected internal TElCMSTimestamp GetTimestamp(int Index) { return FTimestamps[Index] as TElCMSTimestamp; }
        protected internal int GetTimestampCount() { return FTimestamps.Count; }

        protected internal TElCMSTimestamp GetValidationTimestamp(int Index) { return FValidationTimestamps[Index] as TElCMSTimestamp; }
        protected internal int GetValidationTimestampCount() { return FValidationTimestamps.Count; }
        
        /// <summary>
        /// Issuer name and serial number of the signing certificate as stored in the signer;
        /// AdjustIssuerFields fills them after signing and the validation lookups search by them.
        /// </summary>
        protected internal SBPKCS7.TElPKCS7Issuer GetSigner() { return FPKCS7Signer.Issuer; }
        
        /// <summary>
        /// The signer keeps the digest algorithm as an OID; these two convert between that OID and
        /// the library's integer algorithm constants on every access.
        /// </summary>
        protected internal int GetDigestAlgorithm() { return SBUtils.__Global.GetHashAlgorithmByOID(FPKCS7Signer.DigestAlgorithm); }
        protected internal void SetDigestAlgorithm(int Value) { FPKCS7Signer.DigestAlgorithm = SBUtils.__Global.GetOIDByHashAlgorithm(Value); }
        
        /// <summary>
        /// Derived from the signature OID on each read, so it reflects whatever SetSignatureValue
        /// wrote or parsing loaded.
        /// </summary>
        protected internal int GetSignatureAlgorithm() { return SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestEncryptionAlgorithm, false); }
        
        /// <summary>
        /// Rebuilds the typed view from FPKCS7Signer. The unsigned attributes are scanned first:
        /// countersignatures, timestamps, certificate and revocation refs and values, and the three
        /// validation-timestamp kinds become objects, and an attribute none of whose values could
        /// be parsed goes to FCustomUnsignedAttributes. The signed attributes are then scanned the
        /// same way into the typed fields and FCustomSignedAttributes. Parse errors are caught per
        /// value or per attribute, so one bad value does not stop the scan.
        /// </summary>
        protected internal void AdjustSignerInfo()
        {
            // Countersignatures, timestamps, certificate refs and values, and validation
            // timestamps are emptied first, so those collections reflect only what the scan below
            // finds.
            ClearCountersignatures();
            ClearTimestamps();

            FCertificateRefs.Clear();
            FCertificateValues.Clear();

            ClearValidationTimestamps();

            // Count holds the last index here and becomes the loop bound after Count++; the
            // do-while then runs once per attribute and is skipped entirely for an empty list.
            // Every loop in this class follows the same shape.
            int Count = FPKCS7Signer.UnauthenticatedAttributes.Count-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    // Found stays false only when no value of this attribute became a typed
                    // object; such an attribute is copied verbatim into the custom list after the
                    // branches.
                    bool Found = false;
                    // Attribute types are matched by comparing the raw OID bytes.
                    if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_COUNTER_SIGNATURE))
                    {
                        // Every value of a countersignature attribute is tried, so one attribute
                        // can yield several countersignatures.
                        int Count1 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J = 0;
                        if (J <= Count1)
                        {
                            Count1++;
                            do
                            {
                                // Each value goes through the byte-array constructor, which throws
                                // for input it cannot parse. A failing value is skipped here, so a
                                // multi-valued attribute keeps only the values that parse, and it
                                // falls to the custom list only when none do.
                                byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J] as byte[];
                                try
                                {
                                    TElCMSSignature Signature = new TElCMSSignature(this, TmpVal);
                                    FCountersignatures.Add(Signature);
                                    Found = true;
                                }
                                catch
                                {
                                }
                                J++;
                            }
                            while (J != Count1);
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_TIMESTAMP_TOKEN))
                    {
                        // Each timestamp-token value becomes its own TElCMSTimestamp; a token the
                        // timestamp constructor rejects is skipped the same way as a bad
                        // countersignature.
                        int Count1 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J = 0;
                        if (J <= Count1)
                        {
                            Count1++;
                            do
                            {
                                byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J] as byte[];
                                try
                                {
                                    // The timestamp gets this signature as its subject, which is
                                    // how its validation and upward searches reach back to this
                                    // object.
                                    TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TmpVal);
                                    FTimestamps.Add(FTimestamp);
                                    Found = true;
                                }
                                catch
                                {
                                }
                                J++;
                            }
                            while (J != Count1);
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_CERTIFICATE_REFS))
                    {
                        // If SetValue throws, Included is not set and Found stays false, so the
                        // attribute is kept as custom.
                        try
                        {
                            // Only the first value is read; any further values of the attribute
                            // are ignored.
                            byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[0] as byte[];
                            FCertificateRefs.SetValue(TmpVal);
                            FCertificateRefs.Included = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_CERTIFICATE_VALUES))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[0] as byte[];
                            // The value is expected to hold one element of tag 48 whose children
                            // are encoded certificates; each child is re-encoded on its own and
                            // loaded as a certificate.
                            SBASN1Tree.TElASN1ConstrainedTag Container = new SBASN1Tree.TElASN1ConstrainedTag();
                            try
                            {
                                if (Container.LoadFromBuffer(TmpVal))
                                {
                                    // Exactly one top-level element of that tag is required; any
                                    // other layout loads nothing, yet no exception is raised, so
                                    // the attribute is still marked found below.
                                    if ((Container.Count == 1) && Container.GetField(0).CheckType(48, true))
                                    {
                                        SBASN1Tree.TElASN1ConstrainedTag Sequence = Container.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
                                        int Count1 = Sequence.Count-1;
                                        int J = 0;
                                        if (J <= Count1)
                                        {
                                            Count1++;
                                            do
                                            {
                                                int Tmp;
                                                Tmp = 0;
                                                // SaveToBuffer runs twice with Tmp starting at 0:
                                                // TmpVal is resized to Tmp after the first call and
                                                // trimmed to Tmp after the second, which writes the
                                                // element's encoding.
                                                Sequence.GetField(J).SaveToBuffer(ref TmpVal, ref Tmp);
                                                SBUtils.__Global.SetLength(ref TmpVal, Tmp);
                                                Sequence.GetField(J).SaveToBuffer(ref TmpVal, ref Tmp);
                                                SBUtils.__Global.SetLength(ref TmpVal, Tmp);
                                                // A certificate that fails to load is skipped
                                                // without stopping the loop, and the temporary
                                                // object is freed in finally either way.
                                                SBX509.TElX509Certificate Cert = new SBX509.TElX509Certificate(null);
                                                try
                                                {
                                                    Cert.LoadFromBuffer(TmpVal);
                                                    FCertificateValues.Add(Cert, true);
                                                }
                                                catch
                                                {
                                                }
                                                finally
                                                {
                                                    object TempObj = Cert;
                                                    SBUtils.__Global.FreeAndNil(ref TempObj);
                                                    Cert = TempObj as SBX509.TElX509Certificate;
                                                }
                                                J++;
                                            }
                                            while (J != Count1);
                                        }
                                    }
                                }
                            }
                            finally
                            {
                                object TempObj = Container;
                                SBUtils.__Global.FreeAndNil(ref TempObj);
                                Container = TempObj as SBASN1Tree.TElASN1ConstrainedTag;
                            }

                            // Set after the container is freed, so the attribute counts as
                            // recognized even when the value had the wrong layout and nothing was
                            // loaded; only an exception leaves it custom.
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_REVOCATION_REFS))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[0] as byte[];
                            // Parsed from the first value and marked Included so BeforeSave writes
                            // it back when it holds at least one reference.
                            FRevocationRefs.SetValue(TmpVal);
                            FRevocationRefs.Included = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_REVOCATION_VALUES))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[0] as byte[];
                            // Revocation values are parsed from the first value and marked
                            // Included, which BeforeSave requires before writing them again.
                            FRevocationValues.SetValue(TmpVal);
                            FRevocationValues.Included = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_ESCTIMESTAMP))
                    {
                        int Count1 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J = 0;
                        if (J <= Count1)
                        {
                            Count1++;
                            do
                            {
                                byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J] as byte[];
                                try
                                {
                                    TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TmpVal);
                                    // ESC, certificates-and-CRLs and archive timestamps all go
                                    // into FValidationTimestamps; the type recorded here is what
                                    // BeforeSave uses to choose the attribute OID again and what
                                    // the archive imprint uses to group them.
                                    FTimestamp.FTimestampType = TSBCMSTimestampType.cvtESC;
                                    FValidationTimestamps.Add(FTimestamp);
                                    Found = true;
                                }
                                catch
                                {
                                }
                                J++;
                            }
                            while (J != Count1);
                        }
                    }
                    else if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_CERTCRLTIMESTAMP))
                    {
                        // Same handling as the ESC branch, with the certificates-and-CRLs type
                        // recorded.
                        int Count2 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J1 = 0;
                        if (J1 <= Count2)
                        {
                            Count2++;
                            do
                            {
                                byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J1] as byte[];
                                try
                                {
                                    TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TmpVal);
                                    FTimestamp.FTimestampType = TSBCMSTimestampType.cvtCertsAndCRLs;
                                    FValidationTimestamps.Add(FTimestamp);
                                    Found = true;
                                }
                                catch
                                {
                                }
                                J1++;
                            }
                            while (J1 != Count2);
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.UnauthenticatedAttributes[I], SBConstants.__Global.SB_OID_ARCHIVETIMESTAMP))
                    {
                        // Same handling again, with the archive type recorded; the order within
                        // FValidationTimestamps follows the order of the attributes and values.
                        int Count3 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J2 = 0;
                        if (J2 <= Count3)
                        {
                            Count3++;
                            do
                            {
                                byte[] TmpVal = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J2] as byte[];
                                try
                                {
                                    TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TmpVal);
                                    FTimestamp.FTimestampType = TSBCMSTimestampType.cvtArchive;
                                    FValidationTimestamps.Add(FTimestamp);
                                    Found = true;
                                }
                                catch
                                {
                                }
                                J2++;
                            }
                            while (J2 != Count3);
                        }
                    }

                    // The unrecognized attribute is appended to the end of the custom list with
                    // all of its values in their original order.
                    if (!Found)
                    {
                        FCustomUnsignedAttributes.Count = FCustomUnsignedAttributes.Count + 1;
                        int NewI = FCustomUnsignedAttributes.Count-1;
                        FCustomUnsignedAttributes[NewI] = FPKCS7Signer.UnauthenticatedAttributes[I];
                        FCustomUnsignedAttributes.get_Values(NewI).Clear();
                        int Count4 = FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Count-1;
                        int J3 = 0;
                        if (J3 <= Count4)
                        {
                            Count4++;
                            do
                            {
                                FCustomUnsignedAttributes.get_Values(NewI).Add(FPKCS7Signer.UnauthenticatedAttributes.get_Values(I)[J3]);
                                J3++;
                            }
                            while (J3 != Count4);
                        }
                    }

                    I++;
                }
                while (I != Count);
            }

            // These signed-attribute fields go back to their empty states before the scan, so an
            // attribute missing from the signer leaves its field empty rather than stale.
            FSigningCertificate.Clear();
            FSigningTime = System.DateTime.FromOADate(0);
            FContentType = SBUtils.__Global.EmptyBuffer;
            FContentHints.Included = false;
            FContentReference.Included = false;
            FContentIdentifier = SBUtils.__Global.EmptyBuffer;
            FCommitmentTypeIndication.Clear();
            FSignerLocation.Clear();

            // The signed attributes are scanned after the unsigned ones, with the same Found rule
            // and the same fallback to a custom list.
            int Count5 = FPKCS7Signer.AuthenticatedAttributes.Count-1;
            I = 0;
            // Tag receives the ASN.1 tag of each simple value read and is reused from one
            // attribute to the next.
            int Tag = 0;
            if (I <= Count5)
            {
                Count5++;
                do
                {
                    bool Found = false;
                    if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_CONTENT_TYPE))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            TmpVal = SBASN1Tree.__Global.ASN1ReadSimpleValue(TmpVal, ref Tag);
                            // The content type is taken only when the value carries tag 6; any
                            // other tag leaves Found false and the attribute custom.
                            if (Tag == 6)
                            {
                                FContentType = TmpVal;
                                Found = true;
                            }
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_SIGNING_TIME))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            // Tag 23 is parsed as UTCTime and tag 24 as GeneralizedTime. Any other
                            // tag still marks the attribute found but leaves the signing time at
                            // its unset value.
                            TmpVal = SBASN1Tree.__Global.ASN1ReadSimpleValue(TmpVal, ref Tag);
                            if (Tag == 23)
                            {
                                FSigningTime = SBUtils.__Global.UTCTimeToDateTime(SBUtils.__Global.StringOfBytes(TmpVal));
                            }
                            else if (Tag == 24)
                            {
                                FSigningTime = SBUtils.__Global.GeneralizedTimeToDateTime(SBUtils.__Global.StringOfBytes(TmpVal));
                            }

                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_SIGNING_CERTIFICATE))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            FSigningCertificate.SetValue(TmpVal);
                            FSigningCertificate.Included = true;
                            Found = true;
                        }
                        catch
                        {
                            // A value that fails to parse clears the signing-certificate object,
                            // and the attribute is then kept as custom.
                            FSigningCertificate.Clear();
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_CONTENT_HINTS))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            // Content hints, content reference, signature policy, commitment type
                            // and signer location are marked both Included and Signed when parsed
                            // from the signed list.
                            FContentHints.SetValue(TmpVal);
                            FContentHints.Included = true;
                            FContentHints.Signed = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_CONTENT_IDENTIFIER))
                    {
                        // This branch has no try, so an exception while reading the value leaves
                        // AdjustSignerInfo; a readable value with a tag other than 4 is kept as
                        // custom.
                        byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                        TmpVal = SBASN1Tree.__Global.ASN1ReadSimpleValue(TmpVal, ref Tag);
                        if (Tag == 4)
                        {
                            FContentIdentifier = TmpVal;
                            Found = true;
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_CONTENT_REFERENCE))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            FContentReference.SetValue(TmpVal);
                            FContentReference.Included = true;
                            FContentReference.Signed = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_SIGNATURE_POLICY))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            FSignaturePolicy.SetValue(TmpVal);
                            FSignaturePolicy.Included = true;
                            FSignaturePolicy.Signed = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_COMMITMENT_TYPE))
                    {
                        try
                        {
                            // Commitment type receives the whole value list rather than only the
                            // first value, because it can carry several indications.
                            FCommitmentTypeIndication.SetValues(FPKCS7Signer.AuthenticatedAttributes.get_Values(I));
                            FCommitmentTypeIndication.Included = true;
                            FCommitmentTypeIndication.Signed = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }
                    else
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_SIGNER_LOCATION))
                    {
                        try
                        {
                            byte[] TmpVal = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            FSignerLocation.SetValue(TmpVal);
                            FSignerLocation.Included = true;
                            FSignerLocation.Signed = true;
                            Found = true;
                        }
                        catch
                        {
                        }
                    }

                    // Unrecognized or unparseable signed attributes are copied with every value,
                    // so AdjustAttributes can write them back byte for byte.
                    if (!Found)
                    {
                        FCustomSignedAttributes.Count = FCustomSignedAttributes.Count + 1;
                        int NewI = FCustomSignedAttributes.Count-1;
                        FCustomSignedAttributes[NewI] = FPKCS7Signer.AuthenticatedAttributes[I];
                        FCustomSignedAttributes.get_Values(NewI).Clear();
                        int Count6 = FPKCS7Signer.AuthenticatedAttributes.get_Values(I).Count-1;
                        int J = 0;
                        if (J <= Count6)
                        {
                            Count6++;
                            do
                            {
                                FCustomSignedAttributes.get_Values(NewI).Add(FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[J]);
                                J++;
                            }
                            while (J != Count6);
                        }
                    }

                    I++;
                }
                while (I != Count5);
            }
        }
        /// <summary>
        /// Creates an unsigned signature over Subject with a fresh signer and default settings.
        /// SigningOptions 55 is 32+16+4+2+1, so by default signing writes the signing-time,
        /// content-type and signing-certificate attributes, adds the certificate to the signed data
        /// and always builds a signed-attribute set, while bit 8 (always GeneralizedTime) stays
        /// off. AdjustSignerInfo then runs on the empty signer and only resets the typed fields.
        /// </summary>
        public TElCMSSignature(object Subject)
        {
            FPKCS7Signer = new SBPKCS7.TElPKCS7Signer();
            // New signatures start with the SB_OID_SHA1 digest OID; DigestAlgorithm can change it
            // before Sign.
            FPKCS7Signer.DigestAlgorithm = SBConstants.__Global.SB_OID_SHA1;
            
            FSubject = Subject;
            FDestroyPKCS7Signer = true;
            FState = TSBCMSSignatureState.cssUnsigned;
            FPublicKeyAlgorithm = 32767;

            FSigningTime = System.DateTime.FromOADate(0);
            FContentType = SBUtils.__Global.EmptyBuffer;

            FSignaturePolicy = new TElCMSSignaturePolicy();
            FSigningCertificate = new TElCMSSigningCertificate();
            FContentHints = new TElCMSContentHints();
            FContentIdentifier = SBUtils.__Global.EmptyBuffer;
            FContentReference = new TElCMSContentReference();
            FCommitmentTypeIndication = new TElCMSCommitmentTypeIndication();
            FSignerLocation = new TElCMSSignerLocation();

            FCertificateRefs = new TElCMSCertificateRefs();
            FCertificateValues = new SBCustomCertStorage.TElMemoryCertStorage(null);
            FRevocationRefs = new TElCMSRevocationRefs();

            FCountersignatures = new System.Collections.ArrayList();
            FTimestamps = new System.Collections.ArrayList();
            FValidationTimestamps = new System.Collections.ArrayList();

            FCustomSignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();
            FCustomUnsignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();

            FRevocationValues = new TElCMSRevocationValues();

            FUsePSS = false;
            FUseCachedDigests = false;

            // With this default, AddSigningCertificateAttribute builds an ESS certificate ID.
            FFingerprintAlgorithm = 28929;

            FInternalCertStorage = null;
            FInternalTrustedCertStorage = null;

            FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvUnknown;

            FSigningOptions = 55;

            // AdjustSignerInfo clears and fills the objects created above, so it has to run after
            // all of them exist.
            AdjustSignerInfo();
        }

        /// <summary>
        /// Wraps an existing signer: a signer owned by this object is filled from PKCS7Signer, the
        /// state is set to signed, and the public key algorithm is derived from the signer's
        /// signature OID before the typed view is built.
        /// </summary>
        public TElCMSSignature(object Subject, SBPKCS7.TElPKCS7Signer PKCS7Signer)
        {
            // copy all
            FPKCS7Signer = new SBPKCS7.TElPKCS7Signer();
            FPKCS7Signer.Assign(PKCS7Signer);
            
            FSubject = Subject;
            FDestroyPKCS7Signer = true;
            FState = TSBCMSSignatureState.cssSigned;
            FPublicKeyAlgorithm = 32767;

            FSigningTime = System.DateTime.FromOADate(0);
            FContentType = SBUtils.__Global.EmptyBuffer;

            FSignaturePolicy = new TElCMSSignaturePolicy();
            FSigningCertificate = new TElCMSSigningCertificate();
            FContentHints = new TElCMSContentHints();
            FContentIdentifier = SBUtils.__Global.EmptyBuffer;
            FContentReference = new TElCMSContentReference();
            FCommitmentTypeIndication = new TElCMSCommitmentTypeIndication();
            FSignerLocation = new TElCMSSignerLocation();

            FCertificateRefs = new TElCMSCertificateRefs();
            FCertificateValues = new SBCustomCertStorage.TElMemoryCertStorage(null);
            FRevocationRefs = new TElCMSRevocationRefs();

            FCountersignatures = new System.Collections.ArrayList();
            FTimestamps = new System.Collections.ArrayList();
            FValidationTimestamps = new System.Collections.ArrayList();

            FCustomSignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();
            FCustomUnsignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();

            FRevocationValues = new TElCMSRevocationValues();

            FUsePSS = false;
            FUseCachedDigests = false;

            FFingerprintAlgorithm = 28929;

            FInternalCertStorage = null;
            FInternalTrustedCertStorage = null;

            FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvUnknown;

            FSigningOptions = 55;

            // Replaces the 32767 default set above, so a later SignSubject uses this algorithm
            // rather than the certificate's.
            FPublicKeyAlgorithm = SBUtils.__Global.GetPKAlgorithmByOID(FPKCS7Signer.DigestEncryptionAlgorithm);

            AdjustSignerInfo();
        }

        /// <summary>
        /// Parses a DER-encoded signer info, as found in a countersignature attribute value. All
        /// owned objects are created before parsing. Input that is not exactly one element of tag
        /// 48 that ProcessSignerInfo accepts (result 0) frees the partial signer and throws
        /// EElCMSError, which AdjustSignerInfo catches to skip the value.
        /// </summary>
        public TElCMSSignature(object Subject, byte[] Data)
        {
            FSigningTime = System.DateTime.FromOADate(0);
            FContentType = SBUtils.__Global.EmptyBuffer;

            FSignaturePolicy = new TElCMSSignaturePolicy();
            FSigningCertificate = new TElCMSSigningCertificate();
            FContentHints = new TElCMSContentHints();
            FContentIdentifier = SBUtils.__Global.EmptyBuffer;
            FContentReference = new TElCMSContentReference();
            FCommitmentTypeIndication = new TElCMSCommitmentTypeIndication();
            FSignerLocation = new TElCMSSignerLocation();

            FCertificateRefs = new TElCMSCertificateRefs();
            FCertificateValues = new SBCustomCertStorage.TElMemoryCertStorage(null);
            FRevocationRefs = new TElCMSRevocationRefs();

            FCountersignatures = new System.Collections.ArrayList();
            FTimestamps = new System.Collections.ArrayList();
            FValidationTimestamps = new System.Collections.ArrayList();

            FCustomSignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();
            FCustomUnsignedAttributes = new SBPKCS7Utils.TElPKCS7Attributes();

            FRevocationValues = new TElCMSRevocationValues();

            FUsePSS = false;
            FUseCachedDigests = false;

            FPKCS7Signer = null;

            FInternalCertStorage = null;
            FInternalTrustedCertStorage = null;

            FFingerprintAlgorithm = 28929;

            FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvUnknown;

            FSigningOptions = 55;

            bool Loaded = false;
            // The container is freed in finally whether or not parsing succeeds.
            SBASN1Tree.TElASN1ConstrainedTag Container = new SBASN1Tree.TElASN1ConstrainedTag();
            try
            {
                if (Container.LoadFromBuffer(Data))
                {
                    if ((Container.Count == 1) && Container.GetField(0).CheckType(48, true))
                    {
                        FPKCS7Signer = new SBPKCS7.TElPKCS7Signer();
                        // A result of 0 from ProcessSignerInfo is the only path that sets Loaded.
                        if (SBPKCS7.__Global.ProcessSignerInfo(Container.GetField(0), FPKCS7Signer) == 0) Loaded = true;
                    }
                }
            }
            finally
            {
                object TempObj = Container;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Container = TempObj as SBASN1Tree.TElASN1ConstrainedTag;
            }

            // Covers both a buffer that did not parse, where FPKCS7Signer is still null, and a
            // signer info ProcessSignerInfo rejected.
            if (!Loaded)
            {
                object TempObj = FPKCS7Signer;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                FPKCS7Signer = TempObj as SBPKCS7.TElPKCS7Signer;
                throw new EElCMSError("Invalid countersignature");
            }
            
            // Ownership and the signed state are set only after a successful parse.
            FDestroyPKCS7Signer = true;
            FState = TSBCMSSignatureState.cssSigned;
            FSubject = Subject;

            // The public key algorithm comes from the parsed signature OID, so re-signing uses it
            // instead of the certificate's algorithm.
            FPublicKeyAlgorithm = SBUtils.__Global.GetPKAlgorithmByOID(FPKCS7Signer.DigestEncryptionAlgorithm);

            AdjustSignerInfo();
        }

        /// <summary>
        /// Rebuilds the signed attribute list from the typed fields in a fixed order: signing time,
        /// content type, signing certificate, content hints, content identifier, content reference,
        /// signature policy, commitment type, signer location, then the custom signed attributes.
        /// The list is emptied first, so anything already there, including a message-digest
        /// attribute, is dropped; SignSubject adds that one afterwards.
        /// RecalculateAuthenticatedAttributes runs once the list is complete, as SignSubject does
        /// again after adding the digest.
        /// </summary>
        protected internal void AdjustAttributes()
        {
            FPKCS7Signer.AuthenticatedAttributes.Count = 0;
            byte[] TmpVal;
            int OldCount = 0;

            // Bit 2 writes the signing time. GeneralizedTime is used when bit 8 is set or the time
            // lies outside [FromOADate(18264), FromOADate(54789)); otherwise UTCTime. An unset
            // time, FromOADate(0), lies below that range and is therefore written as
            // GeneralizedTime.
            if ((2 & SigningOptions) == 2)
            {
                if ( ((8 & SigningOptions) == 8) ||
                    (SigningTime < System.DateTime.FromOADate(18264)) ||
                     (SigningTime >= System.DateTime.FromOADate(54789)) )
                {
                    TmpVal = QUABELIO.__Global.WritePrimitive(24, SBUtils.__Global.BytesOfString(SBUtils.__Global.DateTimeToGeneralizedTime(FSigningTime)));
                }
                else
                {
                    TmpVal = QUABELIO.__Global.WriteUTCTime(SBUtils.__Global.DateTimeToUTCTime(FSigningTime));
                }
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_SIGNING_TIME, TmpVal, ref OldCount);
            }

            // Bit 4 writes the content type, falling back to the signed-data OID when FContentType
            // is empty or null.
            if ((4 & SigningOptions) == 4)
            {
                if (FContentType != null && FContentType.Length > 0)
                    TmpVal = QUABELIO.__Global.WriteOID(FContentType);
                else
                    TmpVal = QUABELIO.__Global.WriteOID(SBPKCS7.__Global.SB_OID_PKCS7_SIGNED_DATA);
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_CONTENT_TYPE, TmpVal, ref OldCount);
            }

            // Each typed attribute is written only when Included, and its own GetValue supplies
            // the encoded value.
            if (FSigningCertificate.Included)
            {
                TmpVal = FSigningCertificate.GetValue();
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_SIGNING_CERTIFICATE, TmpVal, ref OldCount);
            }

            if (FContentHints.Included)
            {
                TmpVal = FContentHints.GetValue();
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_CONTENT_HINTS, TmpVal, ref OldCount);
            }

            // The identifier is kept unwrapped and gets its octet-string wrapper only here, when
            // written.
            if (FContentIdentifier != null && FContentIdentifier.Length > 0)
            {
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_CONTENT_IDENTIFIER, QUABELIO.__Global.WriteOctetString(FContentIdentifier), ref OldCount);
            }

            if (FContentReference.Included)
            {
                TmpVal = FContentReference.GetValue();
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_CONTENT_REFERENCE, TmpVal, ref OldCount);
            }

            if (FSignaturePolicy.Included)
            {
                TmpVal = FSignaturePolicy.GetValue();
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_SIGNATURE_POLICY, TmpVal, ref OldCount);
            }

            if (FCommitmentTypeIndication.Included)
            {
                // The commitment type can hold several values, so they are gathered into a
                // temporary string list and added as one multi-valued attribute; the list is freed
                // in finally.
                SBStringList.TElStringList TempValues = new SBStringList.TElStringList();
                try
                {
                    FCommitmentTypeIndication.GetValues(TempValues);
                    AddAuthenticatedAttributeValues(SBConstants.__Global.SB_OID_COMMITMENT_TYPE, TempValues, ref OldCount);
                }
                finally
                {
                    object TempObj = TempValues;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    TempValues = TempObj as SBStringList.TElStringList;
                }
            }

            if (FSignerLocation.Included)
            {
                TmpVal = FSignerLocation.GetValue();
                AddAuthenticatedAttribute(SBConstants.__Global.SB_OID_SIGNER_LOCATION, TmpVal, ref OldCount);
            }

            // The list is first grown by the number of custom attributes, and each new slot then
            // receives the custom attribute's OID and a copy of its value list, after the built-in
            // ones.
            OldCount = FPKCS7Signer.AuthenticatedAttributes.Count;
            FPKCS7Signer.AuthenticatedAttributes.Count = OldCount + FCustomSignedAttributes.Count;
            int Count = FCustomSignedAttributes.Count-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    FPKCS7Signer.AuthenticatedAttributes[OldCount + I] = FCustomSignedAttributes[I];
                    FPKCS7Signer.AuthenticatedAttributes.get_Values(OldCount + I).Clear();
                    int Count1 = FCustomSignedAttributes.get_Values(I).Count-1;
                    int J = 0;
                    if (J <= Count1)
                    {
                        Count1++;
                        do
                        {
                            FPKCS7Signer.AuthenticatedAttributes.get_Values(OldCount + I).Add(FCustomSignedAttributes.get_Values(I)[J]);
                            J++;
                        }
                        while (J != Count1);
                    }
                    I++;
                }
                while (I != Count);
            }

            // The signed-attribute list is complete at this point; SignSubject recalculates once
            // more after inserting the message digest.
            FPKCS7Signer.RecalculateAuthenticatedAttributes();

            OldCount = FPKCS7Signer.UnauthenticatedAttributes.Count;
        }

        /// <summary>
        /// Hashes a byte buffer with the signer's digest algorithm. Progress is reported as 0 of
        /// length before and length of length after; cancelling in either call throws EElCMSError.
        /// A null buffer hashes zero bytes with a total of 0.
        /// </summary>
        protected internal byte[] CalculateDigest(byte[] Data)
        {
            if (!DoProgress((Data != null) ? Data.Length : 0, 0))
                RaiseCancelledByUserException();

            SBHashFunction.TElHashFunction Func = new SBHashFunction.TElHashFunction(FPKCS7Signer.DigestAlgorithm, null);

            byte[] result;
            try
            {
                Func.Update(Data, 0, (Data != null) ? Data.Length : 0);
                result = Func.Finish();
            }
            finally
            {
                object TempObj = Func;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Func = TempObj as SBHashFunction.TElHashFunction;
            }

            if (!DoProgress((Data != null) ? Data.Length : 0, (Data != null) ? Data.Length : 0))
                RaiseCancelledByUserException();

            return result;
        }

        /// <summary>
        /// Hashes a content object in chunks read by position, reporting progress before, after
        /// each chunk and at the end; cancelling at any report throws. For a 150000-byte content
        /// whose reads return full chunks, progress reports 0, 65536, 131072, 150000 and finally
        /// 150000 again.
        /// </summary>
        protected internal byte[] CalculateDigest(TElCMSContent Data)
        {
            byte[] Buf = null;

            // One 65536-byte buffer is allocated and reused for every chunk.
            SBUtils.__Global.SetLength(ref Buf, 65536);

            if (!DoProgress(Data.Size, 0))
                RaiseCancelledByUserException();

            SBHashFunction.TElHashFunction Func = new SBHashFunction.TElHashFunction(FPKCS7Signer.DigestAlgorithm, null);

            int BytesRead;
            byte[] result;
            try
            {
                long Position = 0;
                // Size is read again on each pass, and the loop ends once Position reaches it.
                while (Position < Data.Size)
                {
                    // Read fills up to the buffer length starting at Position and returns the byte
                    // count, which both limits the hash update and advances Position.
                    BytesRead = Data.Read(ref Buf, 0, (Buf != null) ? Buf.Length : 0, Position);

                    Func.Update(Buf, 0, BytesRead);

                    Position += BytesRead;

                    if (!DoProgress(Data.Size, Position))
                        RaiseCancelledByUserException();
                }

                result = Func.Finish();
            }
            finally
            {
                object TempObj = Func;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Func = TempObj as SBHashFunction.TElHashFunction;
            }

            if (!DoProgress(Data.Size, Data.Size))
                RaiseCancelledByUserException();
            return result;
        }

        /// <summary>
        /// Feeds a content object into a hash owned by the caller in 64 KiB chunks, without
        /// finishing the hash or reporting progress, so the caller can append more data; the
        /// archive-timestamp imprint uses it this way.
        /// </summary>
        protected internal void AddToDigest(SBHashFunction.TElHashFunction HashFunc, TElCMSContent Data)
        {
            byte[] Buf = null;

            SBUtils.__Global.SetLength(ref Buf, 65536);

            long Position = 0;
            while (Position < Data.Size)
            {
                int BytesRead = Data.Read(ref Buf, 0, (Buf != null) ? Buf.Length : 0, Position);

                HashFunc.Update(Buf, 0, BytesRead);

                Position += BytesRead;
            }
        }

        /// <summary>
        /// Copies the certificate's serial number and issuer name into the signer identifier and
        /// sets version 1. Each issuer element is copied with its value, OID, tag and group, so the
        /// stored name has the same structure as the certificate's.
        /// </summary>
        protected internal void AdjustIssuerFields(SBX509.TElX509Certificate Cert)
        {
            FPKCS7Signer.Version = 1;
            FPKCS7Signer.Issuer.SerialNumber = SBUtils.__Global.CloneBuffer(Cert.SerialNumber);
            FPKCS7Signer.Issuer.Issuer.Count = Cert.IssuerRDN.Count;
            int Count = Cert.IssuerRDN.Count-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    FPKCS7Signer.Issuer.Issuer[I] = SBUtils.__Global.CloneBuffer(Cert.IssuerRDN[I]);
                    FPKCS7Signer.Issuer.Issuer.set_OIDs(I, SBUtils.__Global.CloneBuffer(Cert.IssuerRDN.get_OIDs(I)));
                    FPKCS7Signer.Issuer.Issuer.set_Tags(I, Cert.IssuerRDN.get_Tags(I));
                    FPKCS7Signer.Issuer.Issuer.set_Groups(I, Cert.IssuerRDN.get_Groups(I));
                    I++;
                }
                while (I != Count);
            }
        }

        /// <summary>
        /// Computes the subject digest and signs it with Cert's key. A countersignature hashes its
        /// parent's signature value; a message signer hashes the message content, reusing or
        /// storing it in FContentHash when UseCachedDigests is set. If signed attributes exist or
        /// bit 1 of SigningOptions is set, the digest goes into a message-digest attribute and the
        /// hash of the encoded attributes is what gets signed. SetSignatureValue stores the result
        /// and the issuer fields are filled last.
        /// </summary>
        protected internal void SignSubject(SBX509.TElX509Certificate Cert)
        {
            byte[] Digest = null;

            // The parent's signature value is what gets hashed, so the parent must already hold
            // one; Sign checks that the parent is signed.
            if (FSubject is SBCMS.TElCMSSignature)
            {
                Digest = CalculateDigest((FSubject as SBCMS.TElCMSSignature).FPKCS7Signer.EncryptedDigest);
            }
            else
            {
                if (FSubject is SBCMS.TElSignedCMSMessage)
                {
                    // With caching off the digest is forced empty, so the content is always hashed
                    // below. With caching on, a missing cache entry also falls through to hashing,
                    // and the new hash is stored for later signers.
                    if (FUseCachedDigests)
                        Digest = (FSubject as SBCMS.TElSignedCMSMessage).FContentHash.GetHash(SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false));
                    else
                        SBUtils.__Global.SetLength(ref Digest, 0);

                    if (Digest == null || Digest.Length == 0)
                    {
                        Digest = CalculateDigest((FSubject as SBCMS.TElSignedCMSMessage).FContent);
                        if (Digest != null && Digest.Length > 0)
                            (FSubject as SBCMS.TElSignedCMSMessage).FContentHash.SetHash(SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false), Digest);
                    }
                }
            }

            // A message-digest attribute already in the list, for example one carried in from the
            // custom attributes, is overwritten in place; otherwise one is appended, which after
            // AdjustAttributes is the usual case.
            if ((FPKCS7Signer.AuthenticatedAttributes.Count > 0) || ((1 & SigningOptions) == 1))
            {
                int Index2 = -1;
                int Count = FPKCS7Signer.AuthenticatedAttributes.Count-1;
                int I = 0;
                if (I <= Count)
                {
                    Count++;
                    do
                    {
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_MESSAGE_DIGEST))
                        {
                            Index2 = I;
                            break;
                        }
                        I++;
                    }
                    while (I != Count);
                }

                if (Index2 == -1)
                {
                    Index2 = FPKCS7Signer.AuthenticatedAttributes.Count;
                    // Growing the list by one creates the slot the message-digest attribute is
                    // written into below.
                    FPKCS7Signer.AuthenticatedAttributes.Count = Index2 + 1;
                }

                FPKCS7Signer.AuthenticatedAttributes[Index2] = SBConstants.__Global.SB_OID_MESSAGE_DIGEST;
                FPKCS7Signer.AuthenticatedAttributes.get_Values(Index2).Clear();
                // WrapOctetString prepends the two-byte header, so a 20-byte digest is stored as
                // 22 bytes starting 4, 20.
                FPKCS7Signer.AuthenticatedAttributes.get_Values(Index2).Add(WrapOctetString(Digest));
                FPKCS7Signer.RecalculateAuthenticatedAttributes();

                // From here Digest holds the hash of the encoded signed attributes, not the
                // content hash.
                Digest = CalculateDigest(FPKCS7Signer.AuthenticatedAttributesPlain);
            }

            SBPublicKeyCrypto.TElPublicKeyCryptoFactory Factory = new SBPublicKeyCrypto.TElPublicKeyCryptoFactory(null);
            try
            {
                int alg;
                // 32767 means no algorithm was chosen for this signature, so the certificate's own
                // public key algorithm decides which crypto object is created.
                if (FPublicKeyAlgorithm == 32767)
                    alg = Cert.PublicKeyAlgorithm;
                else
                    alg = FPublicKeyAlgorithm;

                // An algorithm the factory cannot create throws EElCMSError carrying its number.
                SBPublicKeyCrypto.TElPublicKeyCrypto Crypto = Factory.CreateInstance(alg);
                {                  
                //check for crypto module 
                    if (Crypto == null)
                    {

                        throw new SBCMS.EElCMSError(String.Format("Unsupported algorithm: {0}", SBUtils.__Global.IntToStr(alg)));
                    }

                }
                try
                {
                    // PSS is used only when UsePSS is set and the factory returned an RSA crypto
                    // object; for any other algorithm UsePSS has no effect.
                    bool UsePSSCrypto = (Crypto is SBPublicKeyCrypto.TElRSAPublicKeyCrypto) && FUsePSS;

                    // The certificate's key material supplies the private key; Sign checks
                    // PrivateKeyExists before calling here.
                    Crypto.KeyMaterial = Cert.KeyMaterial;
                    Crypto.InputIsHash = true;
                    Crypto.HashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false);

                    if (UsePSSCrypto)
                    {
                        (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).CryptoType = SBPublicKeyCrypto.TSBRSAPublicKeyCryptoType.rsapktPSS;

                        // A key stored in PSS format supplies salt size, mask generation and
                        // trailer field; otherwise the salt size still comes from the key
                        // material, and mask generation and trailer are set to 513 and 1.
                        if ((Crypto.KeyMaterial is SBPublicKeyCrypto.TElRSAKeyMaterial) && ((Crypto.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).KeyFormat == SBPublicKeyCrypto.TSBRSAKeyFormat.rsaPSS))
                        {
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).SaltSize = (Crypto.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).SaltSize;
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).MGFAlgorithm = (Crypto.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).MGFAlgorithm;
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).TrailerField = (Crypto.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).TrailerField;
                        }
                        else
                        {
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).SaltSize = (Crypto.KeyMaterial as SBPublicKeyCrypto.TElRSAKeyMaterial).SaltSize;
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).MGFAlgorithm = 513;
                            (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).TrailerField = 1;
                        }
                    }

                    // The callback receives the fully configured crypto object just before the
                    // signature is computed.
                    if (FOnBeforeSign != null) FOnBeforeSign(this, Crypto);

                    // SignDetached runs twice with BufLength starting at 0: Value is resized to
                    // BufLength after the first call and trimmed to it after the second, which
                    // writes the signature.
                    int BufLength = 0;
                    byte[] Value = null;
                    Crypto.SignDetached(Digest, 0, (Digest != null) ? Digest.Length : 0, ref Value, 0, ref BufLength);
                    SBUtils.__Global.SetLength(ref Value, BufLength);
                    Crypto.SignDetached(Digest, 0, (Digest != null) ? Digest.Length : 0, ref Value, 0, ref BufLength);
                    SBUtils.__Global.SetLength(ref Value, BufLength);

                    // Records the algorithm OID, the PSS parameters when PSS was used, and the
                    // signature value in the signer.
                    SetSignatureValue(Crypto, UsePSSCrypto, Value);
                }
                finally
                {
                    object TempObj = Crypto;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    Crypto = TempObj as SBPublicKeyCrypto.TElPublicKeyCrypto;
                }
                // Fills the signer identifier from Cert so that validation can find the
                // certificate by issuer name and serial number.
                AdjustIssuerFields(Cert);
            }
            finally
            {
                object TempObj = Factory;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Factory = TempObj as SBPublicKeyCrypto.TElPublicKeyCryptoFactory;
            }
        }

        /// <summary>
        /// Finds the certificate matching the signer's issuer and serial by walking up the subject
        /// chain. At each signature level its CertificateValues is checked and then this object's
        /// temporary validation store; a timestamp checks its Certificates; the message checks its
        /// Certificates and then its CertStorage, which ends the walk. If nothing matches,
        /// CertNeededHandler receives an issuer-and-serial lookup, and whatever it returns,
        /// possibly null, is the result.
        /// </summary>
        protected internal SBX509.TElX509Certificate FindSigningCertificate(SBCMSUtils.TSBCMSCertificateNeededEvent CertNeededHandler)
        {
            SBX509.TElX509Certificate result = null;

            object CurObj = this;
            while (true)
            {
                if (CurObj is SBCMS.TElCMSSignature)
                {
                    result = FindSignerCertificate((CurObj as SBCMS.TElCMSSignature).CertificateValues);
                    if (result != null)
                        break;

                    // FInternalCertStorage is non-null only during advanced validation, so outside
                    // it this step is skipped.
                    if (FInternalCertStorage != null)
                    {
                        result = FindSignerCertificate(FInternalCertStorage);
                        if (result != null)
                            break;
                    }

                    // Moving to the subject climbs one level, so a countersignature's parent is
                    // searched next.
                    CurObj = (CurObj as SBCMS.TElCMSSignature).FSubject;
                    continue;
                }
                else
                    if (CurObj is SBCMS.TElCMSTimestamp)
                {
                    result = FindSignerCertificate((CurObj as SBCMS.TElCMSTimestamp).Certificates);
                    if (result != null)
                        break;

                    CurObj = (CurObj as SBCMS.TElCMSTimestamp).FSubject;
                    continue;
                }
                else
                    if (CurObj is SBCMS.TElSignedCMSMessage)
                {
                    // The message is the top of the chain, so the walk ends here whether or not a
                    // certificate was found.
                    result = FindSignerCertificate((CurObj as SBCMS.TElSignedCMSMessage).Certificates);
                    if (result == null)
                        result = FindSignerCertificate((CurObj as SBCMS.TElSignedCMSMessage).CertStorage);
                    break;
                }
            }

            // The handler receives the same issuer name and serial that FindSignerCertificate
            // searches for, with options 2 and criteria 1025 as used by every such lookup in this
            // class.
            if (result == null && CertNeededHandler != null)
            {
                SBCustomCertStorage.TElCertificateLookup Lookup = new SBCustomCertStorage.TElCertificateLookup(null);
                try
                {
                    Lookup.Options = 2;
                    Lookup.Criteria = 1025;
                    Lookup.IssuerRDN.Assign(FPKCS7Signer.Issuer.Issuer);
                    Lookup.SerialNumber = FPKCS7Signer.Issuer.SerialNumber;

                    CertNeededHandler(this, Lookup, ref result);
                }
                finally
                {
                    object TempObj = Lookup;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    Lookup = TempObj as SBCustomCertStorage.TElCertificateLookup;
                }
            }

            return result;
        }

        /// <summary>
        /// Walks up through countersignature subjects to the message and returns its signed data,
        /// or null when the message has no FMessage.
        /// </summary>
        protected internal SBPKCS7.TElPKCS7SignedData GetSignedData()
        {
            SBPKCS7.TElPKCS7SignedData result = null;

            object CurObj = FSubject;
            while (true)
            {
                if (CurObj is SBCMS.TElCMSSignature)
                {
                    CurObj = (CurObj as SBCMS.TElCMSSignature).FSubject;
                    continue;
                }
                else
                    if (CurObj is SBCMS.TElSignedCMSMessage)
                {
                    // Sign adds certificates to the signed data only when this result is non-null.
                    if ((CurObj as SBCMS.TElSignedCMSMessage).FMessage != null)
                        result = (CurObj as SBCMS.TElSignedCMSMessage).FMessage.SignedData;
                    break;
                }
            }

            return result;
        }

        /// <summary>
        /// Walks up through signatures and timestamps to the owning message. Any other subject,
        /// including null, throws EElCMSError.
        /// </summary>
        protected internal SBCMS.TElSignedCMSMessage GetMessage()
        {
            SBCMS.TElSignedCMSMessage result = null;

            object CurObj = FSubject;
            while (true)
            {
                if (CurObj is SBCMS.TElCMSSignature)
                {
                    CurObj = (CurObj as SBCMS.TElCMSSignature).FSubject;
                }
                else
                {
                    if (CurObj is SBCMS.TElSignedCMSMessage)
                    {
                        result = CurObj as SBCMS.TElSignedCMSMessage;
                        break;
                    }
                    else
                    {
                        if (CurObj is SBCMS.TElCMSTimestamp)
                        {
                            CurObj = (CurObj as SBCMS.TElCMSTimestamp).FSubject;
                        }
                        else
                        {
                            // Reached for a null subject as well, because a null reference matches
                            // none of the type checks above.
                            throw new SBCMS.EElCMSError("Unknown element in signature chain");
                        }
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Rebuilds the unsigned attribute list from the objects just before encoding, in this
        /// order: custom unsigned attributes, countersignatures, timestamps, certificate refs,
        /// certificate values, revocation refs, revocation values, validation timestamps. Each
        /// countersignature and timestamp gets its own single-valued attribute. Count tracks the
        /// next free index as the list grows one entry at a time.
        /// </summary>
        protected internal void BeforeSave()
        {
            int Count = 0;

            // Sizing the list to the custom count drops every previously generated attribute, so
            // repeated calls do not duplicate entries.
            FPKCS7Signer.UnauthenticatedAttributes.Count = FCustomUnsignedAttributes.Count;
            int Count1 = FCustomUnsignedAttributes.Count-1;
            int I = 0;
            if (I <= Count1)
            {
                Count1++;
                do
                {
                    FPKCS7Signer.UnauthenticatedAttributes[I] = FCustomUnsignedAttributes[I];
                    FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Clear();
                    int Count2 = FCustomUnsignedAttributes.get_Values(I).Count-1;
                    int J = 0;
                    if (J <= Count2)
                    {
                        Count2++;
                        do
                        {
                            FPKCS7Signer.UnauthenticatedAttributes.get_Values(I).Add(FCustomUnsignedAttributes.get_Values(I)[J]);
                            J++;
                        }
                        while (J != Count2);
                    }
                    I++;
                }
                while (I != Count1);
            }
            // Count now points just past the custom attributes, where the generated ones begin.
            Count = FPKCS7Signer.UnauthenticatedAttributes.Count;

            int Count3 = CountersignatureCount-1;
            I = 0;
            if (I <= Count3)
            {
                Count3++;
                do
                {
                    // The nested signature's own unsigned attributes are rebuilt before it is
                    // encoded, so its countersignatures and timestamps are included recursively at
                    // any depth.
                    this[I].BeforeSave();

                    byte[] TmpVal = this[I].Save();
                    // Each generated attribute grows the list by one and receives exactly one
                    // value.
                    FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                    FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_COUNTER_SIGNATURE;
                    FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                    Count++;

                    I++;
                }
                while (I != Count3);
            }

            int Count4 = TimestampCount-1;
            I = 0;
            if (I <= Count4)
            {
                Count4++;
                do
                {
                    get_Timestamps(I).BeforeSave();

                    byte[] TmpVal = get_Timestamps(I).Save();
                    FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                    FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_TIMESTAMP_TOKEN;
                    FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                    Count++;

                    I++;
                }
                while (I != Count4);
            }

            // Certificate refs are written only when Included and holding at least one certificate
            // ID.
            if (FCertificateRefs.Included && (FCertificateRefs.CertIDCount > 0))
            {
                byte[] TmpVal = FCertificateRefs.GetValue();
                FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_CERTIFICATE_REFS;
                FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                Count++;
            }

            // Certificate values have no Included flag; any non-empty store is written.
            if (FCertificateValues.Count > 0)
            {
                byte[] TmpVal = SaveCertValuesAttribute(FCertificateValues);
                FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_CERTIFICATE_VALUES;
                FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                Count++;
            }

            if (FRevocationRefs.Included && (FRevocationRefs.RefCount > 0))
            {
                byte[] TmpVal = FRevocationRefs.GetValue();
                FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_REVOCATION_REFS;
                FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                Count++;
            }

            // Revocation values need Included plus at least one CRL, one OCSP response or
            // non-empty other-revocation data.
            if (FRevocationValues.Included && 
                ((FRevocationValues.GetCRLCount() > 0) ||
                 (FRevocationValues.GetOCSPResponseCount() > 0) ||
                 (FRevocationValues.FOtherRevType != null && FRevocationValues.FOtherRevType.Length > 0)))
            {
                byte[] TmpVal = FRevocationValues.GetValue();
                FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_REVOCATION_VALUES;
                FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                Count++;
            }

            int Count5 = ValidationTimestampCount-1;
            I = 0;
            if (I <= Count5)
            {
                Count5++;
                do
                {
                    get_ValidationTimestamps(I).BeforeSave();

                    byte[] TmpVal = get_ValidationTimestamps(I).Save();
                    FPKCS7Signer.UnauthenticatedAttributes.Count = Count + 1;
                    // The stored timestamp type selects the attribute OID, the same OIDs
                    // AdjustSignerInfo recognizes when parsing.
                    switch (get_ValidationTimestamps(I).TimestampType)
                    {
                        case TSBCMSTimestampType.cvtESC:
                            FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_ESCTIMESTAMP;
                            break;
                        case TSBCMSTimestampType.cvtCertsAndCRLs:
                            FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_CERTCRLTIMESTAMP;
                            break;
                        case TSBCMSTimestampType.cvtArchive:
                            FPKCS7Signer.UnauthenticatedAttributes[Count] = SBConstants.__Global.SB_OID_ARCHIVETIMESTAMP;
                            break;
                    }
                    FPKCS7Signer.UnauthenticatedAttributes.get_Values(Count).Add(TmpVal);
                    Count++;

                    I++;
                }
                while (I != Count5);
            }
        }

        /// <summary>
        /// Encodes FPKCS7Signer as a DER signer info. The unsigned attributes are encoded as they
        /// stand, so BeforeSave has to run first for changes to the objects to appear.
        /// </summary>
        protected internal byte[] Save()
        {
            SBASN1Tree.TElASN1ConstrainedTag Container = new SBASN1Tree.TElASN1ConstrainedTag();

            int BufferSize;
            byte[] result = null;

            try
            {
                // SaveSignerInfo builds the ASN.1 tree of the signer into the container.
                SBPKCS7.__Global.SaveSignerInfo(Container, FPKCS7Signer);

                BufferSize = 0;
                // Same two-pass pattern as elsewhere: the first call with BufferSize 0 gives the
                // size, the buffer is resized, the second call writes, and the result is trimmed
                // to the final size.
                Container.SaveToBuffer(ref result, ref BufferSize);
                SBUtils.__Global.SetLength(ref result, BufferSize);
                Container.SaveToBuffer(ref result, ref BufferSize);
                SBUtils.__Global.SetLength(ref result, BufferSize);
            }
            finally
            {
                object TempObj = Container;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Container = TempObj as SBASN1Tree.TElASN1ConstrainedTag;
            }

            return result;
        }

        /// <summary>
        /// Adds an empty, unsigned countersignature whose subject is this signature and returns its
        /// index; Sign on it requires this signature to be signed already.
        /// </summary>
        public int AddCountersignature()
        {
            TElCMSSignature result = new TElCMSSignature(this);
            return FCountersignatures.Add(result);
        }

        /// <summary>
        /// RemoveAt throws for an index out of range; the removed signature is not disposed here.
        /// </summary>
        public void RemoveCountersignature(int Index)
        {
            FCountersignatures.RemoveAt(Index);
        }

        /// <summary>
        /// Requests a timestamp over this signature: the signature value is hashed with the TSP
        /// client's algorithm and that hash is sent as the imprint. A nonzero client error throws
        /// EElCMSError; an empty token returns -1 and adds nothing. The new timestamp reaches the
        /// attributes only at the next BeforeSave.
        /// </summary>
        public int AddTimestamp(SBTSPClient.TElCustomTSPClient TSPClient)
        {
            if (State != TSBCMSSignatureState.cssSigned)
                throw new EElCMSError("No signed data found");

            int result = -1;

            byte[] Digest = null;

            // The hash algorithm is the TSP client's, independent of this signer's digest
            // algorithm.
            SBHashFunction.TElHashFunction HashFunc = new SBHashFunction.TElHashFunction(TSPClient.HashAlgorithm, null);
            try
            {
                Digest = FPKCS7Signer.EncryptedDigest;
                HashFunc.Update(Digest, 0, (Digest != null) ? Digest.Length : 0);
                Digest = HashFunc.Finish();
            }
            finally
            {
                object TempObj = HashFunc;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                HashFunc = TempObj as SBHashFunction.TElHashFunction;
            }

            int FResultCode;
            int FStatusFailureInfo;
            byte[] TimeStamp;
            // TimeStamp receives the token bytes; the result code and failure info are not
            // inspected here.
            int TSPError = TSPClient.Timestamp(Digest, out FResultCode, out FStatusFailureInfo, out TimeStamp);
            if (TSPError != 0)
            {
                throw new EElCMSError(String.Format("Failed to timestamp signature (error {0})", TSPError));
            }
            // A successful call that returns no token is not treated as an error; the method then
            // returns -1.
            if ((TimeStamp != null) && (TimeStamp.Length > 0))
            {
                // The timestamp's subject is this signature, so its own validation and searches
                // can reach this object.
                TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TimeStamp);
                result = FTimestamps.Add(FTimestamp);
            }

            return result;
        }

        /// <summary>
        /// As with countersignatures, the removed object is not disposed here.
        /// </summary>
        public void RemoveTimestamp(int Index)
        {
            FTimestamps.RemoveAt(Index);
        }

        public void RemoveValidationTimestamp(int Index)
        {
            FValidationTimestamps.RemoveAt(Index);
        }

        /// <summary>
        /// These only empty the lists; the objects they held are not disposed.
        /// </summary>
        public void ClearCountersignatures()
        {
            FCountersignatures.Clear();
        }

        public void ClearTimestamps()
        {
            FTimestamps.Clear();
        }

        public void ClearValidationTimestamps()
        {
            FValidationTimestamps.Clear();
        }

        /// <summary>
        /// Requests a validation timestamp of the given kind. The imprint comes from
        /// CalculateValidationTimestampImprint with Index -1, so a new archive timestamp covers
        /// every existing archive timestamp. Client errors and empty tokens behave as in
        /// AddTimestamp.
        /// </summary>
        public int AddValidationTimestamp(SBTSPClient.TElCustomTSPClient TSPClient, TSBCMSTimestampType TimestampType)
        {
            if (State != TSBCMSSignatureState.cssSigned)
                throw new EElCMSError("No signed data found");

            // The generic kind has no attribute OID to save under, so it is rejected before any
            // request is made.
            if (TimestampType == TSBCMSTimestampType.cvtGeneric)
                throw new EElCMSError("Invalid timestamp type");

            // The imprint uses the TSP client's hash algorithm, like AddTimestamp.
            byte[] Digest = CalculateValidationTimestampImprint(TimestampType, TSPClient.HashAlgorithm, -1);

            int result = -1;
            int FResultCode, FStatusFailureInfo;
            byte[] TimeStamp;
            int TSPError = TSPClient.Timestamp(Digest, out FResultCode, out FStatusFailureInfo, out TimeStamp);
            if (TSPError != 0)
            {
                throw new EElCMSError(String.Format("Failed to timestamp signature (error {0})", TSPError));
            }
            if ((TimeStamp != null) && (TimeStamp.Length > 0))
            {
                TElCMSTimestamp FTimestamp = new TElCMSTimestamp(this, TimeStamp);
                FTimestamp.FTimestampType = TimestampType;
                result = FValidationTimestamps.Add(FTimestamp);
            }

            return result;
        }

        /// <summary>
        /// Encodes the certificate-values attribute: a container of tag 48 holding each certificate
        /// of FCertificateValues as a simple tag written without its own header, so the
        /// certificate's encoding is embedded unchanged. BeforeSave and the archive imprint both
        /// use the result.
        /// </summary>
        protected internal byte[] SaveCertValuesAttribute(SBCustomCertStorage.TElMemoryCertStorage Storage)
        {
            byte[] result = null;

            int I;
            int BufferSize;

            SBASN1Tree.TElASN1ConstrainedTag Container = new SBASN1Tree.TElASN1ConstrainedTag();
            try
            {
                Container.TagId = 48;

                int Count = FCertificateValues.Count-1;
                I = 0;
                if (I <= Count)
                {
                    Count++;
                    do
                    {
                        BufferSize = 0;
                        FCertificateValues[I].SaveToBuffer(ref result, ref BufferSize);
                        SBUtils.__Global.SetLength(ref result, BufferSize);
                        FCertificateValues[I].SaveToBuffer(ref result, ref BufferSize);
                        SBUtils.__Global.SetLength(ref result, BufferSize);

                        SBASN1Tree.TElASN1SimpleTag AddTag = Container.GetField(Container.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
                        // With WriteHeader false the tag emits Content as it is, and that content
                        // already carries the certificate's own tag and length.
                        AddTag.WriteHeader = false;
                        AddTag.Content = result;

                        I++;
                    }
                    while (I != Count);
                }

                BufferSize = 0;
                Container.SaveToBuffer(ref result, ref BufferSize);
                SBUtils.__Global.SetLength(ref result, BufferSize);
                Container.SaveToBuffer(ref result, ref BufferSize);
                SBUtils.__Global.SetLength(ref result, BufferSize);
            }
            finally
            {
                object TempObj = Container;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Container = TempObj as SBASN1Tree.TElASN1ConstrainedTag;
            }

            return result;
        }

        /// <summary>
        /// Adds one certificate ID to the signing-certificate attribute: the serial number, the
        /// hash of the certificate's full encoding under FFingerprintAlgorithm, and the issuer name
        /// as a directory-name general name.
        /// </summary>
        protected internal void AddSigningCertificateAttribute(SBX509.TElX509Certificate Cert)
        {
            int Index = FSigningCertificate.AddCertID();
            TElCMSSignerIdentifier CertID = FSigningCertificate[Index];
            CertID.FSerialNumber = SBUtils.__Global.CloneBuffer(Cert.SerialNumber);
            CertID.FHash.HashAlgorithm = FFingerprintAlgorithm;

            // Only 28929 gives the ESS certificate ID form; every other algorithm gives the
            // other-certificate-ID form.
            if (FFingerprintAlgorithm == 28929)
            {
                CertID.SignerIdentifierType = TSBCMSSignerIdentifierType.sitESSCertID;
            }
            else
            {
                CertID.SignerIdentifierType = TSBCMSSignerIdentifierType.sitOtherCertID;
            }

            int BufferSize = 0;
            byte[] TmpBuf = null;
            // Two-pass encoding of the certificate: size with BufferSize 0, resize, write, trim.
            Cert.SaveToBuffer(ref TmpBuf, ref BufferSize);
            SBUtils.__Global.SetLength(ref TmpBuf, BufferSize);
            Cert.SaveToBuffer(ref TmpBuf, ref BufferSize);
            SBUtils.__Global.SetLength(ref TmpBuf, BufferSize);

            // The hash covers exactly BufferSize bytes, the full certificate encoding.
            SBHashFunction.TElHashFunction HashFunc = new SBHashFunction.TElHashFunction(CertID.FHash.HashAlgorithm, null);
            byte[] HashResult;
            try
            {
                HashFunc.Update(TmpBuf, 0, BufferSize);
                HashResult = HashFunc.Finish();
            }
            finally
            {
                object TempObj = HashFunc;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                HashFunc = TempObj as SBHashFunction.TElHashFunction;
            }

            CertID.FHash.FHashValue = HashResult;

            CertID.FIssuer.Add();
            CertID.FIssuer[0].NameType = SBX509Ext.TSBGeneralName.gnDirectoryName;
            CertID.FIssuer[0].DirectoryName.Assign(Cert.IssuerRDN);
        }

        /// <summary>
        /// Computes the imprint for a validation timestamp. ESC covers the signature value, every
        /// timestamp token, and the certificate and revocation refs; certificates-and-CRLs covers
        /// only the two refs. Archive covers the content, encoded signed attributes, signature
        /// value, timestamps, refs, certificate values, revocation values, then ESC and
        /// certificates-and-CRLs validation timestamps and archive ones before Index. Any other
        /// kind hashes nothing and returns the hash of empty input.
        /// </summary>
        protected internal byte[] CalculateValidationTimestampImprint(TSBCMSTimestampType TimestampType, int HashAlgorithm, int Index)
        {
            SBHashFunction.TElHashFunction HashFunc = new SBHashFunction.TElHashFunction(HashAlgorithm, null);
            try
            {
                byte[] TmpVal;
                int Count, I;
                if (TimestampType == TSBCMSTimestampType.cvtESC)
                {
                    // The signature value comes first, followed by each timestamp token encoded
                    // through Save.
                    TmpVal = FPKCS7Signer.EncryptedDigest;
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                    Count = TimestampCount-1;
                    I = 0;
                    if (I <= Count)
                    {
                        Count++;
                        do
                        {
                            TmpVal = get_Timestamps(I).Save();
                            HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                            I++;
                        }
                        while (I != Count);
                    }

                    // The refs are hashed whether or not they are Included, using GetValue's
                    // output as it is.
                    TmpVal = CertificateRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                    TmpVal = RevocationRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                }
                else if (TimestampType == TSBCMSTimestampType.cvtCertsAndCRLs)
                {
                    TmpVal = CertificateRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                    TmpVal = RevocationRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                }
                else if (TimestampType == TSBCMSTimestampType.cvtArchive)
                {
                    // Climbs through countersignature subjects to the message that owns the
                    // content; a null subject ends the walk and throws EElCMSError.
                    object CurObj = FSubject;
                    while (true)
                    {
                        if (CurObj is SBCMS.TElSignedCMSMessage)
                            break;

                        if (CurObj is SBCMS.TElCMSSignature)
                            CurObj = (CurObj as SBCMS.TElCMSSignature).FSubject;

                        if (CurObj == null)
                            break;
                    }

                    if (CurObj == null)
                        throw new EElCMSError("No signed data found");

                    // The whole content is streamed into the same hash ahead of the signer's own
                    // fields.
                    AddToDigest(HashFunc, (CurObj as SBCMS.TElSignedCMSMessage).FContent);

                    // AuthenticatedAttributesPlain is the encoded signed attribute set, the same
                    // bytes SignSubject hashes when signing.
                    TmpVal = FPKCS7Signer.AuthenticatedAttributesPlain;
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                    TmpVal = FPKCS7Signer.EncryptedDigest;
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                    Count = TimestampCount-1;
                    I = 0;
                    if (I <= Count)
                    {
                        Count++;
                        do
                        {
                            TmpVal = get_Timestamps(I).Save();
                            HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                            I++;
                        }
                        while (I != Count);
                    }

                    TmpVal = CertificateRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                    TmpVal = RevocationRefs.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                    TmpVal = SaveCertValuesAttribute(CertificateValues);
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                    TmpVal = RevocationValues.GetValue();
                    HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);

                    // Validation timestamps are grouped by kind, ESC first, then
                    // certificates-and-CRLs, then archive, regardless of their positions in the
                    // list.
                    int Count1 = ValidationTimestampCount-1;
                    I = 0;
                    if (I <= Count1)
                    {
                        Count1++;
                        do
                        {
                            if (get_ValidationTimestamps(I).TimestampType == TSBCMSTimestampType.cvtESC)
                            {
                                TmpVal = get_ValidationTimestamps(I).Save();
                                HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                            }
                            I++;
                        }
                        while (I != Count1);
                    }

                    int Count2 = ValidationTimestampCount-1;
                    I = 0;
                    if (I <= Count2)
                    {
                        Count2++;
                        do
                        {
                            if (get_ValidationTimestamps(I).TimestampType == TSBCMSTimestampType.cvtCertsAndCRLs)
                            {
                                TmpVal = get_ValidationTimestamps(I).Save();
                                HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                            }
                            I++;
                        }
                        while (I != Count2);
                    }

                    // Index limits archive timestamps to those stored before it, so recomputing
                    // the imprint for the archive timestamp at position k leaves out that one and
                    // all later ones. With validation timestamps [ESC, archive, archive] and Index
                    // 2, the ESC one is hashed in the first pass and only position 1 here; with
                    // Index -1 both archive ones are hashed.
                    int Count3 = ValidationTimestampCount-1;
                    I = 0;
                    if (I <= Count3)
                    {
                        Count3++;
                        do
                        {
                            if (Index != -1 && I >= Index)
                            {
                                break;
                            }

                            if (get_ValidationTimestamps(I).TimestampType == TSBCMSTimestampType.cvtArchive)
                            {
                                TmpVal = get_ValidationTimestamps(I).Save();
                                HashFunc.Update(TmpVal, 0, (TmpVal != null) ? TmpVal.Length : 0);
                            }
                            I++;
                        }
                        while (I != Count3);
                    }
                }

                // The hash object is freed in finally after Finish has produced the imprint.
                return HashFunc.Finish();
            }
            finally
            {
                object TempObj = HashFunc;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                HashFunc = TempObj as SBHashFunction.TElHashFunction;
            }
        }

        /// <summary>
        /// Fills certificate and revocation refs, and unless ReferencesOnly is set also certificate
        /// and revocation values, from a caller-supplied chain and revocation data. The chain is
        /// walked from the certificate whose subject equals the signer's issuer name up to a
        /// self-signed certificate, collecting per level the CRLs and OCSP responses that cover it.
        /// A chain without that starting certificate, or with an issuer missing before a
        /// self-signed one, throws EElCMSError.
        /// </summary>
        public void AddCompleteValidationData(SBCustomCertStorage.TElMemoryCertStorage Chain, SBCRL.TElMemoryCRLStorage CRLs, System.Collections.ArrayList OCSPResponses, [DefaultParameterValueAttribute(true)] bool ReferencesOnly)
        {
            int Index, I;

            // Revocation refs and values are cleared and marked not included first, so an
            // exception below leaves them empty.
            FRevocationRefs.Clear();
            FRevocationValues.Clear();

            FRevocationRefs.Included = false;
            FRevocationValues.Included = false;

            System.Collections.ArrayList CertChain = new System.Collections.ArrayList();
            System.Collections.ArrayList ChainCRLs = new System.Collections.ArrayList();
            System.Collections.ArrayList ChainOCSPResponses = new System.Collections.ArrayList();
            try
            {
                SBCustomCertStorage.TElCertificateLookup TempLookup = new SBCustomCertStorage.TElCertificateLookup(null);
                try
                {
                    TempLookup.Options = 2;
                    // The chain certificate whose subject equals the issuer name in the signer
                    // identifier is the CA directly above the signing certificate.
                    TempLookup.SubjectRDN.Assign(Signer.Issuer);
                    TempLookup.Criteria = 2;
                    Index = Chain.FindFirst(TempLookup);
                }
                finally
                {
                    object TempObj = TempLookup;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    TempLookup = TempObj as SBCustomCertStorage.TElCertificateLookup;
                }

                // Without that CA no chain can be built, so the method stops before touching the
                // certificate refs or values.
                if (Index < 0)
                {
                    throw new EElCMSError("Certificate chain is not complete");
                }

                //we only need the CRLs that are issued by cert issuer
                System.Collections.ArrayList FilteredCRLs = new System.Collections.ArrayList();
                // ChainCRLs[0] and ChainOCSPResponses[0] cover the signing certificate: CRLs
                // issued under the signer's issuer name, and OCSP responses that answer for the
                // signer with Chain[Index] as issuer.
                int Count = CRLs.Count-1;
                I = 0;
                if (I <= Count)
                {
                    Count++;
                    do
                    {
                        if (SBMessages.__Global.CompareRDN(CRLs[I].Issuer, Signer.Issuer))
                            FilteredCRLs.Add(CRLs[I]);
                        I++;
                    }
                    while (I != Count);
                }
                ChainCRLs.Add(FilteredCRLs);

                //we only need the OCSPResponses signed by cert issuer
                FilteredCRLs = new System.Collections.ArrayList();
                int Count1 = OCSPResponses.Count-1;
                I = 0;
                if (I <= Count1)
                {
                    Count1++;
                    do
                    {
                        // FindResponse gives the index of a single response for the given
                        // certificate and issuer, or a negative value when the response has none.
                        int Respindex = (OCSPResponses[I] as SBOCSPClient.TElOCSPResponse).FindResponse(Signer, Chain[Index]);
                        if (Respindex >= 0)
                        {
                            FilteredCRLs.Add(OCSPResponses[I]);
                        }
                        I++;
                    }
                    while (I != Count1);
                }
                ChainOCSPResponses.Add(FilteredCRLs);

                //Create CertChain
                int IssuerIndex;
                // Each pass appends the current CA to CertChain and adds, at the next position of
                // ChainCRLs and ChainOCSPResponses, the revocation data covering that CA. For a
                // chain CA1 then Root, CertChain becomes [CA1, Root] and both lists hold three
                // entries, for the signer, CA1 and Root.
                do
                {
                    if (Index < 0)
                    {
                        throw new EElCMSError("Certificate chain is not complete");
                    }

                    CertChain.Add(Chain[Index]);
                    //we only need the CRLs that are issued by cert issuer
                    FilteredCRLs = new System.Collections.ArrayList();
                    int Count2 = CRLs.Count-1;
                    I = 0;
                    if (I <= Count2)
                    {
                        Count2++;
                        do
                        {
                            // A CA level takes the CRLs whose issuer equals that CA's issuer name.
                            if (SBMessages.__Global.CompareRDN(CRLs[I].Issuer, Chain[Index].IssuerRDN))
                                FilteredCRLs.Add(CRLs[I]);
                            I++;
                        }
                        while (I != Count2);
                    }
                    ChainCRLs.Add(FilteredCRLs);

                    // A missing issuer gives -1, which the check at the top of the next pass turns
                    // into an exception; for the self-signed certificate the loop breaks before
                    // that check.
                    IssuerIndex = Chain.GetIssuerCertificate(Chain[Index]);

                    SBX509.TElX509Certificate IssuerCert;
                    if (IssuerIndex >= 0)
                        IssuerCert = Chain[IssuerIndex];
                    else
                        IssuerCert = null;

                    //we only need the OCSPResponses signed by cert issuer
                    FilteredCRLs = new System.Collections.ArrayList();
                    int Count3 = OCSPResponses.Count-1;
                    I = 0;
                    if (I <= Count3)
                    {
                        Count3++;
                        do
                        {
                            // IssuerCert is null when the chain has no issuer for this
                            // certificate; FindResponse is still asked with it.
                            int Respindex = (OCSPResponses[I] as SBOCSPClient.TElOCSPResponse).FindResponse(Chain[Index], IssuerCert);
                            if (Respindex >= 0)
                            {
                                FilteredCRLs.Add(OCSPResponses[I]);
                            }
                            I++;
                        }
                        while (I != Count3);
                    }
                    ChainOCSPResponses.Add(FilteredCRLs);

                    // The self-signed certificate is the last one added, so the walk stops only at
                    // a root.
                    if (Chain[Index].SelfSigned)
                    {
                        break;
                    }
                    Index = IssuerIndex;
                }
                while (true);

                // Both ref sets are marked included before being filled; the values are marked
                // only when ReferencesOnly is false.
                FCertificateRefs.Included = true;
                FRevocationRefs.Included = true;

                // Revocation ref 0 belongs to the signing certificate and ref i+1 to CertChain[i].
                // This matches ValidateChain, which reads RevocationRefs[i] at chain level i,
                // starting with level 0 at the signer certificate.
                Index = FRevocationRefs.Add();
                FRevocationRefs[Index].Import(ChainCRLs[0] as System.Collections.ArrayList, ChainOCSPResponses[0] as System.Collections.ArrayList);

                int Count4 = CertChain.Count-1;
                I = 0;
                if (I <= Count4)
                {
                    Count4++;
                    do
                    {
                        Index = FCertificateRefs.Add();
                        // Each chain certificate gets a certificate ref using hash algorithm
                        // 28929; the signing certificate itself gets no certificate ref here.
                        FCertificateRefs[Index].Import(CertChain[I] as SBX509.TElX509Certificate, 28929);
                        Index = FRevocationRefs.Add();
                        FRevocationRefs[Index].Import(ChainCRLs[I + 1] as System.Collections.ArrayList, ChainOCSPResponses[I + 1] as System.Collections.ArrayList);

                        I++;
                    }
                    while (I != Count4);
                }

                // With values requested, every chain certificate is stored along with the CRLs and
                // OCSP responses found at the same position of the collected lists.
                if (!ReferencesOnly)
                {
                    FRevocationValues.Included = true;

                    int Count5 = CertChain.Count-1;
                    I = 0;
                    if (I <= Count5)
                    {
                        Count5++;
                        do
                        {
                            // Certificates go into the certificate-values store; CRLs and
                            // responses are added as new entries of the revocation values and
                            // filled by Assign.
                            FCertificateValues.Add(CertChain[I] as SBX509.TElX509Certificate, true);
                            System.Collections.ArrayList TmpList = ChainCRLs[I] as System.Collections.ArrayList;
                            int Count6 = TmpList.Count-1;
                            int J = 0;
                            if (J <= Count6)
                            {
                                Count6++;
                                do
                                {
                                    Index = FRevocationValues.AddCRL();
                                    FRevocationValues[Index].Assign(TmpList[J] as SBCRL.TElCertificateRevocationList);
                                    J++;
                                }
                                while (J != Count6);
                            }

                            TmpList = ChainOCSPResponses[I] as System.Collections.ArrayList;
                            int Count7 = TmpList.Count-1;
                            int K = 0;
                            if (K <= Count7)
                            {
                                Count7++;
                                do
                                {
                                    Index = FRevocationValues.AddOCSPResponse();
                                    FRevocationValues.get_OCSPResponses(Index).Assign(TmpList[K] as SBOCSPClient.TElOCSPResponse);
                                    K++;
                                }
                                while (K != Count7);
                            }

                            I++;
                        }
                        while (I != Count5);
                    }
                }
            }
            finally
            {
                // The helper lists are released in finally; the certificates, CRLs and responses
                // they referred to stay with the caller's stores.
                object TempObj = CertChain;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                CertChain = TempObj as System.Collections.ArrayList;
                TempObj = ChainCRLs;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                ChainCRLs = TempObj as System.Collections.ArrayList;
                TempObj = ChainOCSPResponses;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                ChainOCSPResponses = TempObj as System.Collections.ArrayList;
            }
        }

        // returns false when canceled
        protected internal bool DoProgress(long Total, long Current)
        {
            // With no handler the operation can never be cancelled.
            if (FOnProgress == null)
                return true;
            else
            {
                bool Canceled = false;
                // The handler sets Canceled to stop; callers turn the false result into an
                // exception through RaiseCancelledByUserException.
                FOnProgress(this, Total, Current, ref Canceled);
                return !Canceled;
            }
        }

        /// <summary>
        /// Used by the digest methods whenever a progress handler cancels.
        /// </summary>
        protected internal void RaiseCancelledByUserException()
        {
            throw new EElCMSError("Cancelled by user");
        }

        /// <summary>
        /// Checks only the digest and the signature value, with OnCertificateNeeded as the fallback
        /// for finding the signer certificate; no chain, revocation or timestamp checks are made.
        /// </summary>
        public SBPKICommon.TSBCMSSignatureValidity Validate()
        {
            return InternalValidate(FOnCertificateNeeded);
        }

        /// <summary>
        /// Verifies the signature value. The subject digest is computed as in signing; when signed
        /// attributes exist it is compared with the message-digest attribute and the hash of the
        /// encoded attributes is what gets verified. A mismatch gives csvInvalid and a missing
        /// certificate csvSignerNotFound; an unsupported algorithm throws EElCMSError.
        /// </summary>
        protected internal SBPKICommon.TSBCMSSignatureValidity InternalValidate(SBCMSUtils.TSBCMSCertificateNeededEvent CertNeededHandler)
        {
            SBPKICommon.TSBCMSSignatureValidity result;

            result = SBPKICommon.TSBCMSSignatureValidity.csvGeneralFailure;
            // An unsigned signature has nothing to verify and reports general failure.
            if (FState != TSBCMSSignatureState.cssSigned)
                return result;

            byte[] Sd = null;

            // A countersignature hashes its parent's signature value, as SignSubject did when
            // signing.
            if (FSubject is SBCMS.TElCMSSignature)
            {
                Sd = CalculateDigest((FSubject as SBCMS.TElCMSSignature).FPKCS7Signer.EncryptedDigest);
            }
            else if (FSubject is SBCMS.TElCMSTimestamp)
            {
                // For a timestamp subject the TSTInfo bytes are the signed content.
                Sd = CalculateDigest((FSubject as SBCMS.TElCMSTimestamp).FTSTInfo);
            }
            else if (FSubject is SBCMS.TElSignedCMSMessage)
            {
                if (FUseCachedDigests)
                    Sd = (FSubject as SBCMS.TElSignedCMSMessage).FContentHash.GetHash(SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false));
                else
                    SBUtils.__Global.SetLength(ref Sd, 0);

                if (Sd == null || Sd.Length == 0)
                {
                    Sd = CalculateDigest((FSubject as SBCMS.TElSignedCMSMessage).FContent);
                    if (Sd != null && Sd.Length > 0)
                        (FSubject as SBCMS.TElSignedCMSMessage).FContentHash.SetHash(SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false), Sd);
                }
            }

            byte[] Digest = null;
            // With no signed attributes the subject digest itself is what the signature covers.
            if (FPKCS7Signer.AuthenticatedAttributes.Count > 0)
            {
                int Count = FPKCS7Signer.AuthenticatedAttributes.Count-1;
                int I = 0;
                if (I <= Count)
                {
                    Count++;
                    do
                    {
                        if (SBUtils.__Global.CompareContent(FPKCS7Signer.AuthenticatedAttributes[I], SBConstants.__Global.SB_OID_MESSAGE_DIGEST))
                        {
                            // A message-digest attribute with no values compares as empty; if no
                            // such attribute exists, Digest stays null.
                            if (FPKCS7Signer.AuthenticatedAttributes.get_Values(I).Count > 0)
                                Digest = FPKCS7Signer.AuthenticatedAttributes.get_Values(I)[0] as byte[];
                            else
                                Digest = SBUtils.__Global.EmptyBuffer;
                            break;
                        }
                        I++;
                    }
                    while (I != Count);
                }

                // The stored value may or may not carry the octet-string header;
                // StripOctetStringHeader removes it only when it matches the value's length, so
                // both forms compare against Sd.
                if (!SBUtils.__Global.CompareContent(StripOctetStringHeader(Digest), Sd))
                {
                    result = SBPKICommon.TSBCMSSignatureValidity.csvInvalid;
                    return result;
                }

                // The signature covers the encoded signed attributes, so their hash replaces the
                // content digest for the check below.
                Digest = CalculateDigest(FPKCS7Signer.AuthenticatedAttributesPlain);
            }
            else
            {
                // Without signed attributes the content digest is verified directly.
                Digest = Sd;
            }

            // The certificate search walks the subject chain and the handler as described for
            // FindSigningCertificate.
            SBX509.TElX509Certificate Cert = FindSigningCertificate(CertNeededHandler);
            if (Cert == null)
            {
                result = SBPKICommon.TSBCMSSignatureValidity.csvSignerNotFound;
                return result;
            }

            SBPublicKeyCrypto.TElPublicKeyCryptoFactory Factory = new SBPublicKeyCrypto.TElPublicKeyCryptoFactory(null);
            try
            {
                // The crypto object is picked by the signature OID stored in the signer, not by
                // FPublicKeyAlgorithm.
                SBPublicKeyCrypto.TElPublicKeyCrypto Crypto = Factory.CreateInstance(FPKCS7Signer.DigestEncryptionAlgorithm);
                {
                    //check for crypto module 
                    if (Crypto == null)
                    {

                        throw new SBCMS.EElCMSError(String.Format("Unsupported algorithm: {0}", SBUtils.__Global.OIDToStr(FPKCS7Signer.DigestEncryptionAlgorithm)));
                    }

                }
                try
                {
                    Crypto.KeyMaterial = Cert.KeyMaterial;
                    Crypto.InputIsHash = true;
                    Crypto.HashAlgorithm = SBUtils.__Global.GetAlgorithmByOID(FPKCS7Signer.DigestAlgorithm, false);
                    if (FOnBeforeVerify != null)
                        FOnBeforeVerify(this, Crypto);
                    byte[] EncDigest = FPKCS7Signer.EncryptedDigest;
                    // The four signature results map onto validity values; any other result leaves
                    // the general-failure default.
                    switch (Crypto.VerifyDetached(Digest, 0, (Digest != null) ? Digest.Length : 0, EncDigest, 0, (EncDigest != null) ? EncDigest.Length : 0))
                    {
                        case SBPublicKeyCrypto.TSBSignatureResult.srValid:
                            result = SBPKICommon.TSBCMSSignatureValidity.csvValid;
                            break;
                        case SBPublicKeyCrypto.TSBSignatureResult.srInvalid:
                            result = SBPKICommon.TSBCMSSignatureValidity.csvInvalid;
                            break;
                        case SBPublicKeyCrypto.TSBSignatureResult.srSignerNotFound:
                            result = SBPKICommon.TSBCMSSignatureValidity.csvSignerNotFound;
                            break;
                        case SBPublicKeyCrypto.TSBSignatureResult.srGeneralError:
                            result = SBPKICommon.TSBCMSSignatureValidity.csvGeneralFailure;
                            break;
                    }
                }
                finally
                {
                    object TempObj = Crypto;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    Crypto = TempObj as SBPublicKeyCrypto.TElPublicKeyCrypto;
                }
            }
            finally
            {
                object TempObj = Factory;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Factory = TempObj as SBPublicKeyCrypto.TElPublicKeyCryptoFactory;
            }
            return result;
        }

        /// <summary>
        /// Removes a two-byte header when the first byte is 4 and the second equals the remaining
        /// length: a 22-byte value starting 4, 20 yields its last 20 bytes. Anything else,
        /// including null, shorter values, or values too long for the length to fit in one byte, is
        /// returned unchanged.
        /// </summary>
        private byte[] StripOctetStringHeader(byte[] Value)
        {
            byte[] result;

            if ((((Value != null) ? Value.Length : 0) >= 2) && (Value[0] == 4) && (Value[1] == (((Value != null) ? Value.Length : 0) - 2)))
            {
                result = SBUtils.__Global.CloneBuffer(Value, 2, (((Value != null) ? Value.Length : 0) - 2));
            }
            else
                result = Value;

            return result;
        }

        /// <summary>
        /// Prepends a 4 and the length as one byte: a 32-byte digest becomes 34 bytes starting 4,
        /// 32, and a null value yields just the two header bytes 4, 0.
        /// </summary>
        private byte[] WrapOctetString(byte[] Value)
        {
            int Len = (Value != null) ? Value.Length : 0;
            byte[] result = null;

            SBUtils.__Global.SetLength(ref result, Len + 2);
            result[0] = 4;
            result[1] = (byte)Len;
            SBUtils.__Global.Move(Value, 0, result, 2, Len);

            return result;
        }

        /// <summary>
        /// Records the signature algorithm for the value just produced: RSA with PSS writes
        /// SB_OID_RSAPSS with parameters built from the digest algorithm and the crypto settings,
        /// plain RSA writes SB_OID_RSAENCRYPTION, DSA writes the DSA OID, and other algorithms keep
        /// whatever OID was already stored.
        /// </summary>
        private void SetSignatureValue(SBPublicKeyCrypto.TElPublicKeyCrypto Crypto, bool ForcePSS, byte[] EncDigest)
        {
            // Parameters are reset first so that only the PSS branch leaves any behind.
            FPKCS7Signer.DigestEncryptionAlgorithmParams = SBUtils.__Global.EmptyBuffer;

            if (Crypto is SBPublicKeyCrypto.TElRSAPublicKeyCrypto)
            {
                if (ForcePSS)
                {
                    FPKCS7Signer.DigestEncryptionAlgorithm = SBConstants.__Global.SB_OID_RSAPSS;
                    FPKCS7Signer.DigestEncryptionAlgorithmParams = SBPublicKeyCrypto.TElRSAKeyMaterial.WritePSSParams(DigestAlgorithm,
                        (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).SaltSize,
                        (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).MGFAlgorithm,
                        (Crypto as SBPublicKeyCrypto.TElRSAPublicKeyCrypto).TrailerField);
                }
                else
                {
                    FPKCS7Signer.DigestEncryptionAlgorithm = SBConstants.__Global.SB_OID_RSAENCRYPTION;
                }
            }
            else if (Crypto is SBPublicKeyCrypto.TElDSAPublicKeyCrypto)
            {
                FPKCS7Signer.DigestEncryptionAlgorithm = SBUtils.__Global.SB_CERT_OID_DSA;
            }

            FPKCS7Signer.EncryptedDigest = EncDigest;
        }

        /// <summary>
        /// Appends an attribute with one value and reports through OldCount the index it occupies.
        /// </summary>
        private void AddAuthenticatedAttribute(byte[] OID, byte[] Value, ref int OldCount)
        {
            OldCount = FPKCS7Signer.AuthenticatedAttributes.Count;
            FPKCS7Signer.AuthenticatedAttributes.Count = OldCount + 1;
            FPKCS7Signer.AuthenticatedAttributes[OldCount] = OID;
            FPKCS7Signer.AuthenticatedAttributes.get_Values(OldCount).Add(Value);
        }

        /// <summary>
        /// Like AddAuthenticatedAttribute, but every list item becomes one value of the single new
        /// attribute.
        /// </summary>
        private void AddAuthenticatedAttributeValues(byte[] OID, System.Collections.ArrayList Values, ref int OldCount)
        {
            OldCount = FPKCS7Signer.AuthenticatedAttributes.Count;
            FPKCS7Signer.AuthenticatedAttributes.Count = OldCount + 1;
            FPKCS7Signer.AuthenticatedAttributes[OldCount] = OID;
            int Count = Values.Count-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    FPKCS7Signer.AuthenticatedAttributes.get_Values(OldCount).Add(Values[I]);
                    I++;
                }
                while (I != Count);
            }
        }

        /// <summary>
        /// Looks up the certificate named by the signer identifier's issuer and serial in one
        /// store; a null store or no match gives null.
        /// </summary>
        private SBX509.TElX509Certificate FindSignerCertificate(SBCustomCertStorage.TElCustomCertStorage Storage)
        {
            SBX509.TElX509Certificate result = null;

            if (Storage == null)
                return result;

            SBCustomCertStorage.TElCertificateLookup Lookup = new SBCustomCertStorage.TElCertificateLookup(null);
            try
            {
                Lookup.Options = 2;
                Lookup.IssuerRDN.Assign(FPKCS7Signer.Issuer.Issuer);
                Lookup.SerialNumber = FPKCS7Signer.Issuer.SerialNumber;
                Lookup.Criteria = 1025;
                int Index = Storage.FindFirst(Lookup);
                if (Index >= 0)
                    result = Storage[Index];
            }
            finally
            {
                object TempObj = Lookup;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                Lookup = TempObj as SBCustomCertStorage.TElCertificateLookup;
            }

            return result;
        }

        /// <summary>
        /// Full validation with Options bits: 1 also checks countersignatures and timestamps, 2 the
        /// certificate chain, 4 validity periods, 8 revocation, 16 requires a timestamp, 32 ignores
        /// the signing time when choosing the chain check time, 64 consults trust at each level and
        /// at the root. The owning message's certificates are extracted into a temporary store, and
        /// the Handle* methods route lookups, trust decisions and callbacks of nested items through
        /// this object and its events.
        /// </summary>
        public SBPKICommon.TSBCMSAdvancedSignatureValidity Validate(short Options)
        {
            SBCMS.TElSignedCMSMessage Message;

            Message = GetMessage();
            // A signature whose subject chain does not end in a message cannot be validated this
            // way.
            if (Message == null)
                throw new EElCMSError("No signed message found");

            SBCustomCertStorage.TElMemoryCertStorage TempCerts = new SBCustomCertStorage.TElMemoryCertStorage(null);
            SBCustomCertStorage.TElMemoryCertStorage TrustedStorage;
            SBPKICommon.TSBCMSAdvancedSignatureValidity result;
            try
            {
                TrustedStorage = new SBCustomCertStorage.TElMemoryCertStorage(null);
                try
                {
                    // The fields are set before extraction and validation so the handler methods
                    // bound below find the stores.
                    FInternalCertStorage = TempCerts;
                    FInternalTrustedCertStorage = TrustedStorage;

                    Message.ExtractAllCertificates(TempCerts);

                    // The handlers are bound to this object, so countersignatures and timestamp
                    // signatures validated further down share its stores and its events.
                    result = InternalValidate(TempCerts, TrustedStorage, 
                        new SBCMSUtils.TSBCMSCertificateNeededEvent(HandleChildrenCertificateNeeded), 
                        new TSBCMSCertificateTrustedEvent(HandleChildrenIsCertificateTrusted), 
                        new SBCMS.TSBCMSCRLNeededEvent(HandleChildrenCRLNeeded), 
                        new SBCMS.TSBCMSOCSPResponseNeededEvent(HandleChildrenOCSPResponseNeeded), 
                        new SBCMS.TSBCMSItemValidatedEvent(HandleChildrenItemValidated),
                        Options);
                }
                finally
                {
                    // Each store is freed and its field reset to null in its own finally, so the
                    // fields never point at freed stores after return.
                    object TempObj = TrustedStorage;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    TrustedStorage = TempObj as SBCustomCertStorage.TElMemoryCertStorage;
                    FInternalTrustedCertStorage = null;
                }
            }
            finally
            {
                object TempObj = TempCerts;
                SBUtils.__Global.FreeAndNil(ref TempObj);
                TempCerts = TempObj as SBCustomCertStorage.TElMemoryCertStorage;
                FInternalCertStorage = null;
            }

            return result;
        }

        /// <summary>
        /// Serves as the certificate-needed handler for this signature and everything nested under
        /// it. The temporary store is searched first, then OnCertificateNeeded is asked, and a
        /// returned certificate is added to the store so that later lookups, including the signer
        /// search in InternalValidate, find it.
        /// </summary>
        protected internal void HandleChildrenCertificateNeeded(object Sender, SBCustomCertStorage.TElCertificateLookup Lookup, ref SBX509.TElX509Certificate Cert)
        {
            Cert = null;
            int Index = FInternalCertStorage.FindFirst(Lookup);
            if (Index >= 0)
                Cert = FInternalCertStorage[Index];

            if (Cert == null)
            {
                if (FOnCertificateNeeded != null)
                    FOnCertificateNeeded(this, Lookup, ref Cert);

                // The certificate is added only when it is not already in the store.
                if (Cert != null && FInternalCertStorage != null && FInternalCertStorage.IndexOf(Cert) < 0)
                    FInternalCertStorage.Add(Cert, true);
            }
        }

        /// <summary>
        /// Trusted arrives with the caller's starting value. A certificate the handler marks
        /// trusted is added to the temporary trusted store, so ValidateChain's IndexOf check
        /// accepts it later without asking again.
        /// </summary>
        protected internal void HandleChildrenIsCertificateTrusted(object Sender, SBX509.TElX509Certificate Cert, ref bool Trusted)
        {
            if (FOnIsCertificateTrusted != null)
                FOnIsCertificateTrusted(this, Cert, ref Trusted);

            if (Trusted && FInternalTrustedCertStorage.IndexOf(Cert) < 0)
                FInternalTrustedCertStorage.Add(Cert, true);
        }

        /// <summary>
        /// This and the next two handlers forward to this object's events with this object as
        /// sender, so nested items report through the top-level signature.
        /// </summary>
        protected internal void HandleChildrenCRLNeeded(object Sender, TElCMSCRLValidatedID ID, SBX509.TElX509Certificate Cert, ref SBCRL.TElCertificateRevocationList Crl)
        {
            if (FOnCRLNeeded != null)
                FOnCRLNeeded(this, ID, Cert, ref Crl);
        }

        protected internal void HandleChildrenOCSPResponseNeeded(object Sender, TElCMSOCSPResponsesID ID, SBX509.TElX509Certificate Cert, ref SBOCSPClient.TElOCSPResponse Ocsp)
        {
            if (FOnOCSPResponseNeeded != null)
                FOnOCSPResponseNeeded(this, ID, Cert, ref Ocsp);
        }

        protected internal void HandleChildrenItemValidated(object Sender, TSBCMSItemType ItemType, object Item, ref bool Valid)
        {
            if (FOnItemValidated != null)
                FOnItemValidated(this, ItemType, Item, ref Valid);
        }

        /// <summary>
        /// Advanced validation against given stores and handlers. The basic signature check sets
        /// the starting result; the signer certificate is then looked up in the store for the
        /// signing-time and chain checks; bit 16 with no timestamp overrides the result; with bit 1
        /// countersignatures, timestamps and their signatures are validated recursively. Most later
        /// checks only replace the result while it is still valid, so the first failure is
        /// reported, yet every nested item is still validated.
        /// </summary>
        protected internal SBPKICommon.TSBCMSAdvancedSignatureValidity InternalValidate(SBCustomCertStorage.TElMemoryCertStorage AvailCerts, 
            SBCustomCertStorage.TElMemoryCertStorage TrustedCerts, SBCMSUtils.TSBCMSCertificateNeededEvent CertNeededHandler, 
            SBCMS.TSBCMSCertificateTrustedEvent CertTrustHandler, SBCMS.TSBCMSCRLNeededEvent CRLNeededHandler,
            SBCMS.TSBCMSOCSPResponseNeededEvent OCSPResponseNeededHandler,
            SBCMS.TSBCMSItemValidatedEvent ItemValidatedHandler, short Options)
        {
            SBPKICommon.TSBCMSAdvancedSignatureValidity result;
            int Index;
            SBPKICommon.TSBCMSSignatureValidity SignatureValidity;
            int I;
            bool Valid;
            TElCMSSignature Signature;
            TElCMSTimestamp Timestamp;
            // The previous store fields are saved and restored in finally, so a countersignature
            // validated from its parent returns to holding no stores afterwards.
            SBCustomCertStorage.TElMemoryCertStorage PrevStorage= FInternalCertStorage;
            SBCustomCertStorage.TElMemoryCertStorage TrustedStorage = FInternalTrustedCertStorage;
            
            FInternalCertStorage = AvailCerts;
            FInternalTrustedCertStorage = TrustedCerts;

            try
            {
                result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid;
                // The basic check uses the handler passed in, which during Validate(short) adds
                // any certificate it finds to the store, so the store lookup below can see it.
                SignatureValidity = InternalValidate(CertNeededHandler);
                switch (SignatureValidity)
                {
                    case SBPKICommon.TSBCMSSignatureValidity.csvValid:
                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid;
                        break;
                    case SBPKICommon.TSBCMSSignatureValidity.csvInvalid:
                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvSignatureCorrupted;
                        break;
                    case SBPKICommon.TSBCMSSignatureValidity.csvSignerNotFound:
                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvSignerNotFound;
                        break;
                    case SBPKICommon.TSBCMSSignatureValidity.csvGeneralFailure:
                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvFailure;
                        break;
                }
                
                // Only a failure changes result here; a valid basic check leaves result at
                // casvValid.
                if (FLastValidationResult != SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid)
                    result = FLastValidationResult;

                // The signer certificate is looked up directly in the store by issuer and serial,
                // without the handler.
                SBCustomCertStorage.TElCertificateLookup TempLookup = new SBCustomCertStorage.TElCertificateLookup(null);
                try
                {
                    TempLookup.Options = 2;
                    TempLookup.Criteria = 1025;
                    TempLookup.IssuerRDN.Assign(FPKCS7Signer.Issuer.Issuer);
                    TempLookup.SerialNumber = FPKCS7Signer.Issuer.SerialNumber;

                    Index = FInternalCertStorage.FindFirst(TempLookup);
                }
                finally
                {
                    object TempObj = TempLookup;
                    SBUtils.__Global.FreeAndNil(ref TempObj);
                    TempLookup = TempObj as SBCustomCertStorage.TElCertificateLookup;
                }

                if (Index >= 0)
                {
                    SBX509.TElX509Certificate EndEntityCert = FInternalCertStorage[Index];
                    // With bit 4 and a set signing time, the signing time must lie within the
                    // signer certificate's validity, bounds included. A signature otherwise valid
                    // whose signing time is after ValidTo gives casvCertificateExpired, and
                    // because result is then no longer valid the chain check is skipped.
                    if (SigningTime.ToOADate() != 0 && ((4 & Options) == 4) && (result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid))
                    {
                        if (!((SigningTime >= EndEntityCert.ValidFrom) && (SigningTime <= EndEntityCert.ValidTo)))
                        {
                            FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvCertificateExpired;
                            result = FLastValidationResult;
                        }
                    }

                    if (((2 & Options) == 2) && (result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid))
                    {
                        // The chain check starts at the signer certificate as a CMS signature
                        // chain and replaces the result outright.
                        FLastValidationResult = ValidateChain(EndEntityCert, true, -1, System.DateTime.FromOADate(0), Options, EndEntityCert, CertTrustHandler, CertNeededHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler);
                        result = FLastValidationResult;
                    }
                }
                else
                {
                    FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvSignerNotFound;
                    result = FLastValidationResult;
                }

                // This check overrides any earlier result, not only a valid one.
                if (((16 & Options) == 16) && (TimestampCount == 0))
                {
                    FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvTimestampInfoNotFound;
                    result = FLastValidationResult;
                }

                // Each countersignature runs the full check with the same stores, handlers and
                // options, and its own FLastValidationResult is set along the way.
                if ((1 & Options) == 1)
                {
                    int Count = CountersignatureCount-1;
                    I = 0;
                    if (I <= Count)
                    {
                        Count++;
                        do
                        {
                            Signature = this[I];
                            SBPKICommon.TSBCMSAdvancedSignatureValidity CountersignatureResult = Signature.InternalValidate(AvailCerts, TrustedCerts, CertNeededHandler, CertTrustHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler, Options);
                            // A failing countersignature turns this signature's result into
                            // casvBadCountersignature, but only while the result is still valid.
                            if ((result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid) && (CountersignatureResult != SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid))
                            {
                                FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvBadCountersignature;
                                result = FLastValidationResult;
                            }

                            I++;
                        }
                        while (I != Count);
                    }

                    int Count1 = TimestampCount-1;
                    I = 0;
                    if (I <= Count1)
                    {
                        Count1++;
                        do
                        {
                            Timestamp = get_Timestamps(I);

                            // The timestamp's own check result may be overridden by the
                            // item-validated handler before it is used.
                            Valid = Timestamp.Validate();
                            DoItemValidated(TSBCMSItemType.citTimestamp, Timestamp, ref Valid, ItemValidatedHandler);
                            if ((result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid) && !Valid)
                            {
                                FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvBadTimestamp;
                                result = FLastValidationResult;
                            }

                            int Count2 = Timestamp.SignatureCount-1;
                            int J = 0;
                            if (J <= Count2)
                            {
                                Count2++;
                                do
                                {
                                    // The timestamp's signatures are validated as full signatures,
                                    // and any failure is reported as casvBadTimestamp.
                                    SBPKICommon.TSBCMSAdvancedSignatureValidity countres = Timestamp[J].InternalValidate(AvailCerts, TrustedCerts, CertNeededHandler, CertTrustHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler, Options);
                                    if ((result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid) && (countres != SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid))
                                    {
                                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvBadTimestamp;
                                        result = FLastValidationResult;
                                    }
                                    J++;
                                }
                                while (J != Count2);
                            }

                            I++;
                        }
                        while (I != Count1);
                    }

                    // Validation timestamps go through the same two steps as ordinary timestamps,
                    // with failures also reported as casvBadTimestamp.
                    int Count3 = ValidationTimestampCount-1;
                    I = 0;
                    if (I <= Count3)
                    {
                        Count3++;
                        do
                        {
                            Timestamp = get_ValidationTimestamps(I);

                            Valid = Timestamp.Validate();
                            DoItemValidated(TSBCMSItemType.citTimestamp, Timestamp, ref Valid, ItemValidatedHandler);
                            if ((result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid) && !Valid)
                            {
                                FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvBadTimestamp;
                                result = FLastValidationResult;
                            }

                            int Count4 = Timestamp.SignatureCount-1;
                            int J = 0;
                            if (J <= Count4)
                            {
                                Count4++;
                                do
                                {
                                    SBPKICommon.TSBCMSAdvancedSignatureValidity countres = Timestamp[J].InternalValidate(AvailCerts, TrustedCerts, CertNeededHandler, CertTrustHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler, Options);
                                    if ((result == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid) && (countres != SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid))
                                    {
                                        FLastValidationResult = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvBadTimestamp;
                                        result = FLastValidationResult;
                                    }
                                    J++;
                                }
                                while (J != Count4);
                            }

                            I++;
                        }
                        while (I != Count3);
                    }
                }
            }
            finally
            {
                // Restores the fields even when validation throws.
                FInternalCertStorage = PrevStorage;
                FInternalTrustedCertStorage = TrustedStorage;
            }

            return result;
        }

        /// <summary>
        /// Lets the handler override Valid; with no handler the value passes through unchanged.
        /// </summary>
        private void DoItemValidated(TSBCMSItemType ItemType, object Item, ref bool Valid, TSBCMSItemValidatedEvent ItemValidatedHandler)
        {
            if (ItemValidatedHandler != null)
                ItemValidatedHandler(this, ItemType, Item, ref Valid);
        }

        /// <summary>
        /// Returns the first CRL in this signature's revocation values that matches the reference
        /// ID; otherwise asks the handler and discards an answer that does not match the ID.
        /// </summary>
        private SBCRL.TElCertificateRevocationList FindCRL(TElCMSCRLValidatedID ID, SBX509.TElX509Certificate CheckedCert, TSBCMSCRLNeededEvent CRLNeededHandler)
        {
            SBCRL.TElCertificateRevocationList result = null;

            int Count = RevocationValues.CRLCount-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    if (ID.CRLMatches(RevocationValues[I]))
                    {
                        result = RevocationValues[I];
                        break;
                    }
                    I++;
                }
                while (I != Count);
            }

            if (result == null && CRLNeededHandler != null)
            {
                CRLNeededHandler(this, ID, CheckedCert, ref result);
                // A CRL from the handler must still match the ID, so an unrelated CRL cannot stand
                // in for the referenced one.
                if ((result != null) && !ID.CRLMatches(result))
                    result = null;
            }

            return result;
        }

        /// <summary>
        /// Same search as FindCRL for OCSP responses: the stored revocation values first, then the
        /// handler, with a non-matching answer discarded.
        /// </summary>
        private SBOCSPClient.TElOCSPResponse FindOCSPResponse(TElCMSOCSPResponsesID ID, SBX509.TElX509Certificate CheckedCert, SBCMS.TSBCMSOCSPResponseNeededEvent OCSPResponseNeededHandler)
        {
            SBOCSPClient.TElOCSPResponse result = null;

            int Count = RevocationValues.OCSPResponseCount-1;
            int I = 0;
            if (I <= Count)
            {
                Count++;
                do
                {
                    if (ID.OCSPResponseMatches(RevocationValues.get_OCSPResponses(I)))
                    {
                        result = RevocationValues.get_OCSPResponses(I);
                        break;
                    }
                    I++;
                }
                while (I != Count);
            }

            if (result == null && OCSPResponseNeededHandler != null)
            {
                OCSPResponseNeededHandler(this, ID, CheckedCert, ref result);
                if ((result != null) && !ID.OCSPResponseMatches(result))
                    result = null;
            }

            return result;
        }

        /// <summary>
        /// Walks from EndEntityCert up to a self-signed certificate, checking at each level the
        /// validity period (bit 4), trust (bit 64), the issuer's signature and revocation (bit 8),
        /// and finally the root. For the CMS signature chain, revocation refs are indexed by level
        /// from 0 and the check time comes from the timestamps and signing time; for an OCSP
        /// responder chain, RevRefIndex and TimeToCheck hold for every level. Any failure ends the
        /// walk with its result.
        /// </summary>
        private SBPKICommon.TSBCMSAdvancedSignatureValidity ValidateChain(
            SBX509.TElX509Certificate EndEntityCert, bool CmsSignatureChain, int RevRefIndex, System.DateTime TimeToCheck, short Options, SBX509.TElX509Certificate Cert, TSBCMSCertificateTrustedEvent CertTrustHandler, SBCMSUtils.TSBCMSCertificateNeededEvent CertNeededHandler, SBCMS.TSBCMSCRLNeededEvent CRLNeededHandler, SBCMS.TSBCMSOCSPResponseNeededEvent OCSPResponseNeededHandler, SBCMS.TSBCMSItemValidatedEvent ItemValidatedHandler)
        {
            SBCustomCertStorage.TElCertificateLookup lissuer;
            SBX509.TElX509Certificate IssuerCert;
            bool revDone;
            bool cert_trusted;
            int index;
            SBOCSPClient.TElOCSPResponse ocspr;
            int i;
            SBPKICommon.TSBCMSAdvancedSignatureValidity result;
            SBX509.TElX509Certificate CurCert;
            bool signatureValid;
            bool done;
            System.DateTime SearchTime;
            result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid;
            done = false;
            CurCert = EndEntityCert;

            if (CmsSignatureChain)
            {
                // SearchTime starts at the fixed date FromOADate(182623), drops to the earliest
                // timestamp time, and then to the signing time when that is set, earlier, and bit
                // 32 is clear. With a timestamp at T1 and a signing time T0 before T1 the result
                // is T0; with bit 32 set it is T1; with neither it stays at the fixed date.
                SearchTime = System.DateTime.FromOADate(182623);
                int Count = TimestampCount-1;
                int T = 0;
                if (T <= Count)
                {
                    Count++;
                    do
                    {
                        if (get_Timestamps(T).FInfo.Time < SearchTime)
                            SearchTime = get_Timestamps(T).FInfo.Time;
                        T++;
                    }
                    while (T != Count);
                }
                // Bit 32 keeps the signing time from being used as the check time.
                if (((32 & Options) == 0) && (SigningTime.ToOADate() != 0) && (SigningTime < SearchTime))
                    SearchTime = SigningTime;
                i = 0;
            }
            else
            {
                i = RevRefIndex;
                SearchTime = TimeToCheck;
            }

            while (!CurCert.SelfSigned)
            {
                // Validity is checked against SearchTime, not the current time, and SearchTime may
                // have been moved forward by a CRL at a lower level.
                if ((4 & Options) == 4)
                {
                    if ((SearchTime < CurCert.ValidFrom) || (SearchTime > CurCert.ValidTo))
                    {
                        result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvCertificateExpired;
                        done = true;
                        break;
                    }
                }

                // A certificate already in the trusted store, or one the handler trusts, ends the
                // walk with casvValid, and the self-signed check below is then skipped.
                if ((64 & Options) == 64)
                {
                    cert_trusted = false;
                    if (FInternalTrustedCertStorage != null && FInternalTrustedCertStorage.IndexOf(CurCert) >= 0)
                        cert_trusted = true;
                    else if (CertTrustHandler != null)
                        CertTrustHandler(this, CurCert, ref cert_trusted);

                    if (cert_trusted)
                    {
                        done = true;
                        break;
                    }
                }

                // The issuer comes from the temporary store, or else from the handler through a
                // subject-name lookup built below.
                index = FInternalCertStorage.GetIssuerCertificate(CurCert);
                if (index < 0)
                {
                    IssuerCert = null;
                    if (CertNeededHandler != null)
                    {
                        lissuer = new SBCustomCertStorage.TElCertificateLookup(null);
                        try
                        {
                            lissuer.Options = 2;
                            lissuer.Criteria = 2;
                            lissuer.SubjectRDN.Assign(CurCert.IssuerRDN);
                            if ((1 & CurCert.Extensions.Included) == 1)
                            {
                                // When bit 1 of Extensions.Included is set, the lookup also
                                // matches the authority key identifier against the subject key
                                // identifier.
                                lissuer.Criteria = lissuer.Criteria + 128;
                                lissuer.SubjectKeyIdentifier = CurCert.Extensions.AuthorityKeyIdentifier.KeyIdentifier;
                            }
                            CertNeededHandler(this, lissuer, ref IssuerCert);
                        }
                        finally
                        {
                            object TempObj = lissuer;
                            SBUtils.__Global.FreeAndNil(ref TempObj);
                            lissuer = TempObj as SBCustomCertStorage.TElCertificateLookup;
                        }
                    }
                    
                }
                else
                {
                    IssuerCert = FInternalCertStorage[index];
                }

                if (IssuerCert != null)
                {
                    // The item-validated handler may override the result of checking the
                    // certificate against its issuer.
                    signatureValid = CurCert.ValidateWithCA(IssuerCert);
                    DoItemValidated(TSBCMSItemType.citCertificate, CurCert, ref signatureValid, ItemValidatedHandler);
                    if (!signatureValid)
                    {
                        result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvCertificateCorrupted;
                        done = true;
                        break;
                    }
                    else if ((8 & Options) == 8)
                    {
                        // retry is set by the check helpers when they find the certificate revoked
                        // at the check time; revDone when a source confirms it.
                        revDone = false;
                        bool retry = false;

                        // The refs for this level are searched when they exist, and the handlers
                        // are asked in either case. Without a ref, and with no result from the
                        // handlers, the outcome is casvRevInfoNotFound.
                        bool HasRefs = i < RevocationRefs.RefCount;
                        {
                            //revocation Info - CRL or OCSP..
                            int Count = HasRefs ? RevocationRefs[i].CRLIDCount-1 : -1;
                            int J = 0;
                            SBCRL.TElCertificateRevocationList Crl;
                            if (J <= Count)
                            {
                                Count++;
                                do
                                {
                                    // CRLs from the refs at this level are tried in order, and the
                                    // first one that confirms the certificate or shows it revoked
                                    // ends the search; SearchTime may advance in CheckCRL.
                                    Crl = FindCRL(RevocationRefs[i][J], CurCert, CRLNeededHandler);
                                    if (Crl != null)
                                        revDone = CheckCRL(CurCert, IssuerCert, Crl, ref SearchTime, ref retry, Options, ItemValidatedHandler);

                                    if (retry || revDone)
                                        break;
                                    J++;
                                }
                                while (J != Count);
                            }

                            // The handler is also asked once with a null ID, so a CRL can be
                            // supplied even for a level that has no refs.
                            if (!revDone && !retry && CRLNeededHandler != null)
                            {
                                Crl = null;
                                CRLNeededHandler(this, null, CurCert, ref Crl);
                                if ((Crl != null) && CheckCRL(CurCert, IssuerCert, Crl, ref SearchTime, ref retry, Options, ItemValidatedHandler))
                                    revDone = true;
                            }

                            // OCSP is consulted only when no CRL decided, first through the refs
                            // and then once more with a null ID.
                            if (!revDone && !retry)
                            {
                                int Count1 = HasRefs ? RevocationRefs[i].OCSPIDCount-1 : -1;
                                J = 0;
                                if (J <= Count1)
                                {
                                    Count1++;
                                    do
                                    {
                                        ocspr = FindOCSPResponse(RevocationRefs[i].get_OCSPIDs(J), CurCert, OCSPResponseNeededHandler);
                                        if (ocspr != null)
                                            revDone = CheckOCSPResponse(CurCert, IssuerCert, ocspr, i, ref SearchTime, ref retry, CertNeededHandler, Options, Cert, CertTrustHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler);

                                        if (revDone || retry)
                                            break;
                                        J++;
                                    }
                                    while (J != Count1);
                                }

                                if (!revDone && !retry && OCSPResponseNeededHandler != null)
                                {
                                    ocspr = null;
                                    OCSPResponseNeededHandler(this, null, CurCert, ref ocspr);
                                    if (ocspr != null)
                                        if (CheckOCSPResponse(CurCert, IssuerCert, ocspr, i, ref SearchTime, ref retry, CertNeededHandler, Options, Cert, CertTrustHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler))
                                            revDone = true;
                                }
                            }
                        }

                        // No source decided gives casvRevInfoNotFound; retry means a revocation
                        // dated at or before the check time, giving casvCertificateRevoked.
                        if (!revDone && !retry)
                        {
                            result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvRevInfoNotFound;
                            done = true;
                            break;
                        }
                        else if (retry)
                        {
                            result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvCertificateRevoked;
                            done = true;
                            break;
                        }
                    }

                    CurCert = IssuerCert;
                    // Only the CMS signature chain moves to the next revocation ref per level;
                    // responder chains keep RevRefIndex throughout.
                    if (CmsSignatureChain)
                        i++;
                    continue;
                }
                else
                {
                    // An issuer that neither the store nor the handler can supply ends the walk as
                    // an incomplete chain.
                    result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvIncompleteChain;
                    done = true;
                    break;
                }
            }

            // Reached only when the walk got to a self-signed certificate without a failure or a
            // trusted stop. Its self-signature is checked and, with bit 64, its trust; without bit
            // 64 the root counts as trusted. A self-signed EndEntityCert skips the loop and is
            // checked here directly.
            if (!done && CurCert != null && CurCert.SelfSigned)
            {
                signatureValid = CurCert.Validate();
                DoItemValidated(TSBCMSItemType.citCertificate, CurCert, ref signatureValid, ItemValidatedHandler);
                if (signatureValid)
                {
                    if ((64 & Options) == 64)
                    {
                        cert_trusted = false;
                        if (FInternalTrustedCertStorage != null && FInternalTrustedCertStorage.IndexOf(CurCert) >= 0)
                            cert_trusted = true;
                        else if (CertTrustHandler != null)
                            CertTrustHandler(this, CurCert, ref cert_trusted);
                    }
                    else
                        cert_trusted = true;

                    if (cert_trusted)
                        result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid;
                    else
                        result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvUntrustedCA;
                }
                else
                    result = SBPKICommon.TSBCMSAdvancedSignatureValidity.casvCertificateCorrupted;
            }

            return result;
        }

        /// <summary>
        /// Checks one CRL for CheckedCert. The CRL must validate against IssuerCert (result 0) and,
        /// with bit 4, have ThisUpdate strictly inside the issuer's validity; the item handler may
        /// override that. If the certificate is not listed and either bit 4 is clear or the CRL was
        /// issued after TimeToCheck, the CRL confirms the certificate and TimeToCheck moves to its
        /// ThisUpdate. A listed certificate returns false, with Revoked set when its revocation
        /// date is at or before TimeToCheck.
        /// </summary>
        private bool CheckCRL(SBX509.TElX509Certificate CheckedCert, SBX509.TElX509Certificate IssuerCert, SBCRL.TElCertificateRevocationList Crl, ref System.DateTime TimeToCheck, ref bool Revoked, 
        short Options, TSBCMSItemValidatedEvent ItemValidatedHandler)
        {
            bool result = false;
            Revoked = false;

            bool res = Crl.Validate(IssuerCert) == 0;
            if (res && ((4 & Options) == 4))
                res = Crl.ThisUpdate > IssuerCert.ValidFrom && Crl.ThisUpdate < IssuerCert.ValidTo;

            DoItemValidated(TSBCMSItemType.citCRL, Crl, ref res, ItemValidatedHandler);

            if (res)
            {
                // With TimeToCheck T0 and a CRL issued at T0 plus one day that does not list the
                // certificate, the result is true and TimeToCheck becomes T0 plus one day. With
                // bit 4 set, an unlisted certificate on a CRL issued at or before T0 returns
                // false.
                int IndexOfEntry = Crl.IndexOf(CheckedCert);
                if (((Crl.ThisUpdate > TimeToCheck) || ((4 & Options) == 0)) && (IndexOfEntry < 0))
                {
                    result = true;
                    TimeToCheck = Crl.ThisUpdate;
                }
                else if (IndexOfEntry >= 0)
                {
                    // A listed certificate revoked after TimeToCheck leaves Revoked false and the
                    // result false, so the caller goes on to other sources.
                    Revoked = Crl[IndexOfEntry].RevocationDate <= TimeToCheck;
                    TimeToCheck = Crl.ThisUpdate;
                }
            }

            return result;
        }

        /// <summary>
        /// Checks one OCSP response for CheckedCert. The response must validate, with bit 4 also
        /// requiring ProducedAt strictly inside the issuer's validity, and the item handler may
        /// override that. A good status must be current at TimeToCheck unless bit 4 is clear; any
        /// revoked status is accepted for the responder check. The responder certificate must be
        /// IssuerCert itself or have a chain that validates at ProducedAt. TimeToCheck is never
        /// changed here.
        /// </summary>
        private bool CheckOCSPResponse(SBX509.TElX509Certificate CheckedCert, SBX509.TElX509Certificate IssuerCert, SBOCSPClient.TElOCSPResponse Ocsp, int RevRefIndex, ref System.DateTime TimeToCheck, ref bool Revoked, SBCMSUtils.TSBCMSCertificateNeededEvent CertNeededHandler, short Options, SBX509.TElX509Certificate Cert, TSBCMSCertificateTrustedEvent CertTrustHandler, SBCMS.TSBCMSCRLNeededEvent CRLNeededHandler, SBCMS.TSBCMSOCSPResponseNeededEvent OCSPResponseNeededHandler, SBCMS.TSBCMSItemValidatedEvent ItemValidatedHandler)
        {
            bool result = false;
            Revoked = false;

            // The response's own certificate-needed event is swapped for the given handler during
            // its validation and restored in finally.
            SBCMSUtils.TSBCMSCertificateNeededEvent oldont = Ocsp.OnCertificateNeeded;

            try
            {
                Ocsp.OnCertificateNeeded = CertNeededHandler;
                bool res = Ocsp.Validate() == SBPKICommon.TSBCMSSignatureValidity.csvValid;
                if (res && ((4 & Options) == 4))
                    res = Ocsp.ProducedAt > IssuerCert.ValidFrom && Ocsp.ProducedAt < IssuerCert.ValidTo;

                DoItemValidated(TSBCMSItemType.citOCSPResponse, Ocsp, ref res, ItemValidatedHandler);

                if (res)
                {
                    int IndexOfEntry = Ocsp.FindResponse(CheckedCert, IssuerCert);
                    if (IndexOfEntry >= 0)
                    {
                        SBOCSPClient.TElOCSPSingleResponse Ocspsr = Ocsp[IndexOfEntry];

                        // Good status with ThisUpdate before and NextUpdate after TimeToCheck
                        // passes; good status with NextUpdate unset passes only when TimeToCheck
                        // is at or before ThisUpdate, or bit 4 is clear. A revoked status passes
                        // either way and is classified after the responder check. Any other status
                        // returns false.
                        if (((Ocspsr.CertStatus == SBOCSPClient.TSBOCSPCertStatus.ocspCertStatusGood) && 
                             ((TimeToCheck > Ocspsr.ThisUpdate && Ocspsr.NextUpdate != System.DateTime.FromOADate(0) && TimeToCheck < Ocspsr.NextUpdate || TimeToCheck <= Ocspsr.ThisUpdate) || 
                              ((4 & Options) == 0))) || ((Ocspsr.CertStatus == SBOCSPClient.TSBOCSPCertStatus.ocspCertStatusRevoked) && (Ocspsr.RevocationTime > TimeToCheck)) || 
                            ((Ocspsr.CertStatus == SBOCSPClient.TSBOCSPCertStatus.ocspCertStatusRevoked) && (Ocspsr.RevocationTime <= TimeToCheck)))
                        {
                            
                            SBCustomCertStorage.TElCertificateLookup lissuer = new SBCustomCertStorage.TElCertificateLookup(null);
                            SBX509.TElX509Certificate APIssuerCert;
                            try
                            {
                                // The responder is looked up by key hash (algorithm 28929), by
                                // name, or by both when both are present, first in the temporary
                                // store and then among the response's own certificates.
                                lissuer.Criteria = 0;
                                lissuer.Options = 2;

                                
                                if ((Ocsp.ResponderID.SHA1KeyHash != null) && (Ocsp.ResponderID.SHA1KeyHash.Length > 0))
                                {
                                    lissuer.Criteria = lissuer.Criteria | 2048;
                                    lissuer.PublicKeyHash = Ocsp.ResponderID.SHA1KeyHash;
                                    lissuer.PublicKeyHashAlgorithm = 28929;
                                }
   
                                if (Ocsp.ResponderID.Name.Count > 0)
                                {
                                    lissuer.Criteria = lissuer.Criteria | 2;
                                    lissuer.SubjectRDN.Assign(Ocsp.ResponderID.Name);
                                }

                                APIssuerCert = null;
                                IndexOfEntry = FInternalCertStorage.FindFirst(lissuer);
                                if (IndexOfEntry >= 0)
                                {
                                    APIssuerCert = FInternalCertStorage[IndexOfEntry];
                                }
                                else
                                {
                                    IndexOfEntry = Ocsp.Certificates.FindFirst(lissuer);
                                    if (IndexOfEntry >= 0)
                                    {
                                        APIssuerCert = Ocsp.Certificates[IndexOfEntry];
                                    }
                                }
                            }
                            finally
                            {
                                object TempObj = lissuer;
                                SBUtils.__Global.FreeAndNil(ref TempObj);
                                lissuer = TempObj as SBCustomCertStorage.TElCertificateLookup;
                            }
                            
                            if (APIssuerCert != null)
                            {
                                byte[] Hash1 = SBUtils.__Global.StructureToByteArray(APIssuerCert.GetHashSHA1());
                                byte[] Hash2 = SBUtils.__Global.StructureToByteArray(IssuerCert.GetHashSHA1());
                                
                                // A responder matching IssuerCert in size and GetHashSHA1 value is
                                // accepted directly; otherwise its own chain is validated as a
                                // non-CMS chain at ProducedAt using the same revocation ref index.
                                if (!((APIssuerCert.CertificateSize == IssuerCert.CertificateSize) && SBUtils.__Global.CompareContent(Hash1, Hash2)))
                                {
                                    result = ValidateChain(APIssuerCert, false, RevRefIndex, Ocsp.ProducedAt, Options, Cert, CertTrustHandler, CertNeededHandler, CRLNeededHandler, OCSPResponseNeededHandler, ItemValidatedHandler) == SBPKICommon.TSBCMSAdvancedSignatureValidity.casvValid;
                                }
                                else
                                    result = true;

                                // A revocation after TimeToCheck leaves Revoked false and still
                                // returns true, so the certificate counts as good at the check
                                // time.
                                if (result && (Ocspsr.CertStatus == SBOCSPClient.TSBOCSPCertStatus.ocspCertStatusRevoked) && 
                                    (Ocspsr.RevocationTime <= TimeToCheck))
                                {
                                    result = true;
                                    Revoked = true;
                                }
                            }
                        }
                    }
                }
            }
            finally
            {
                Ocsp.OnCertificateNeeded = oldont;
            }
            
            return result;
        }

        /// <summary>
        /// Signs this signature with Cert, which must have a private key; a countersignature also
        /// requires its parent to be signed. When the signed data is reachable, Cert (with bit 16)
        /// and the Chain certificates not yet present are added to it. The signing-certificate
        /// attribute is rebuilt when bit 32 is set, AdjustAttributes rebuilds the signed attributes
        /// and SignSubject signs; the state becomes signed only if both finish without throwing.
        /// </summary>
        public void Sign(SBX509.TElX509Certificate Cert, [DefaultParameterValueAttribute(null)] SBCustomCertStorage.TElMemoryCertStorage Chain)
        {
            int I;

            if (!Cert.PrivateKeyExists)
                throw new EElCMSError("Private key not found");

            // A countersignature hashes its parent's signature value, so the parent must be signed
            // first.
            if ((FSubject is SBCMS.TElCMSSignature) && ((FSubject as SBCMS.TElCMSSignature).FState != TSBCMSSignatureState.cssSigned))
                throw new EElCMSError("No signed data found");

            // For a detached signature with no reachable message this is null and the certificate
            // additions are skipped.
            SBPKCS7.TElPKCS7SignedData SignedData = GetSignedData();
            if (SignedData != null)
            {
                if (((16 & SigningOptions) == 16) && (SignedData.Certificates.IndexOf(Cert) < 0))
                    SignedData.Certificates.Add(Cert, true);

                if (Chain != null)
                {
                    int Count = Chain.Count-1;
                    I = 0;
                    if (I <= Count)
                    {
                        Count++;
                        do
                        {
                            if (SignedData.Certificates.IndexOf(Chain[I]) < 0)
                                SignedData.Certificates.Add(Chain[I], true);
                            I++;
                        }
                        while (I != Count);
                    }
                }
            }

            // Cleared before the optional rebuild, so at most the one certificate ID added below
            // is present.
            FSigningCertificate.Clear();

            if ((32 & SigningOptions) == 32)
            {
                FSigningCertificate.Clear();
                AddSigningCertificateAttribute(Cert);
            }

            // AdjustAttributes has to run before SignSubject, which adds the message digest to the
            // list AdjustAttributes builds and then hashes that list.
            AdjustAttributes();
            SignSubject(Cert);

            // Set last, so a failure anywhere above leaves the previous state.
            FState = TSBCMSSignatureState.cssSigned;
        }
        /// <summary>
        /// Read and written as an integer constant but stored in the signer as an OID; signing and
        /// both validation paths hash with it.
        /// </summary>
        public int DigestAlgorithm
        {
            get { return GetDigestAlgorithm(); }
            set { SetDigestAlgorithm(value); }
        }

        /// <summary>
        /// 32767, the default for new signatures, lets SignSubject use the certificate's algorithm.
        /// </summary>
        public int PublicKeyAlgorithm
        {
            get { return FPublicKeyAlgorithm; }
            set { FPublicKeyAlgorithm = value; }
        }

        /// <summary>
        /// Only 28929 yields an ESS certificate ID in the signing-certificate attribute.
        /// </summary>
        public int FingerprintAlgorithm
        {
            get { return FFingerprintAlgorithm; }
            set { FFingerprintAlgorithm = value; }
        }

        /// <summary>
        /// Written after the built-in signed attributes by AdjustAttributes; after parsing it holds
        /// the signed attributes that were not recognized.
        /// </summary>
        public SBPKCS7Utils.TElPKCS7Attributes CustomSignedAttributes
        {
            get { return FCustomSignedAttributes; }
        }

        /// <summary>
        /// Written first among the unsigned attributes by BeforeSave.
        /// </summary>
        public SBPKCS7Utils.TElPKCS7Attributes CustomUnsignedAttributes
        {
            get { return FCustomUnsignedAttributes; }
        }

        /// <summary>
        /// Filled from the signing certificate by Sign and used to locate that certificate during
        /// validation.
        /// </summary>
        public SBPKCS7.TElPKCS7Issuer Signer
        {
            get { return GetSigner(); }
        }

        public int SignatureAlgorithm
        {
            get { return GetSignatureAlgorithm(); }
        }

        /// <summary>
        /// Exposed under the indexer name Countersignatures; an index out of range throws.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Countersignatures")]
        public TElCMSSignature this[int Index]
        {
            get { return GetCountersignature(Index); }
        }

        public int CountersignatureCount
        {
            get { return GetCountersignatureCount(); }
        }

        public TElCMSTimestamp get_Timestamps(int Index)
        {
            return GetTimestamp(Index);
        }

        public int TimestampCount
        {
            get { return GetTimestampCount(); }
        }

        /// <summary>
        /// Set only by the advanced validation; casvUnknown before it has run.
        /// </summary>
        public SBPKICommon.TSBCMSAdvancedSignatureValidity LastValidationResult
        {
            get { return FLastValidationResult; }
        }

        /// <summary>
        /// An empty value makes signing write the signed-data OID when bit 4 is set.
        /// </summary>
        public byte[] ContentType
        {
            get { return FContentType; }
            set { FContentType = value; }
        }

        /// <summary>
        /// FromOADate(0) means unset; with bit 2 set, signing still writes an attribute for it,
        /// encoded as GeneralizedTime.
        /// </summary>
        public System.DateTime SigningTime
        {
            get { return FSigningTime; }
            set { FSigningTime = value; }
        }

        public TElCMSSignaturePolicy SignaturePolicy
        {
            get { return FSignaturePolicy; }
        }

        public TElCMSContentHints ContentHints
        {
            get { return FContentHints; }
        }


        /// <summary>
        /// Any non-empty value is signed as a content-identifier attribute.
        /// </summary>
        public byte[] ContentIdentifier
        {
            get { return FContentIdentifier; }
            set { FContentIdentifier = value; }
        }

        public TElCMSContentReference ContentReference
        {
            get { return FContentReference; }
        }

        /// <summary>
        /// The setter replaces the object that Dispose later frees.
        /// </summary>
        public TElCMSCommitmentTypeIndication CommitmentTypeIndication
        {
            get { return FCommitmentTypeIndication; }
            set { FCommitmentTypeIndication = value; }
        }

        public TElCMSSignerLocation SignerLocation
        {
            get { return FSignerLocation; }
        }

        public TElCMSSigningCertificate SigningCertificate
        {
            get { return FSigningCertificate; }
        }

        public TElCMSCertificateRefs CertificateRefs
        {
            get { return FCertificateRefs; }
        }

        public SBCustomCertStorage.TElMemoryCertStorage CertificateValues
        {
            get { return FCertificateValues; }
        }

        public TElCMSRevocationRefs RevocationRefs
        {
            get { return FRevocationRefs; }
        }

        public TElCMSRevocationValues RevocationValues
        {
            get { return FRevocationValues; }
        }

        public TElCMSTimestamp get_ValidationTimestamps(int Index)
        {
            return GetValidationTimestamp(Index);
        }

        public int ValidationTimestampCount
        {
            get { return GetValidationTimestampCount(); }
        }

        /// <summary>
        /// Changes only through Sign or the loading constructors.
        /// </summary>
        public TSBCMSSignatureState State
        {
            get { return FState; }
        }

        /// <summary>
        /// Bits: 1 forces a signed-attribute set with a message-digest attribute, 2 signing time, 4
        /// content type, 8 GeneralizedTime for every signing time, 16 adds the certificate to the
        /// signed data, 32 signing-certificate attribute. The default is 55.
        /// </summary>
        public int SigningOptions
        {
            get { return FSigningOptions; }
            set { FSigningOptions = value; }
        }

        /// <summary>
        /// Has an effect only when the signing crypto object is RSA.
        /// </summary>
        public bool UsePSS
        {
            get { return FUsePSS; }
            set { FUsePSS = value; }
        }

        /// <summary>
        /// Applies to message subjects only, both when signing and when validating.
        /// </summary>
        public bool UseCachedDigests
        {
            get { return FUseCachedDigests; }
            set { FUseCachedDigests = value; }
        }

        //events
        public TSBCMSBeforeSignEvent OnBeforeSign
        {
            get { return FOnBeforeSign; }
            set { FOnBeforeSign = value; }
        }

        public TSBCMSBeforeVerifyEvent OnBeforeVerify
        {
            get { return FOnBeforeVerify; }
            set { FOnBeforeVerify = value; }
        }

        public SBCMSUtils.TSBCMSCertificateNeededEvent OnCertificateNeeded
        {
            get { return FOnCertificateNeeded; }
            set { FOnCertificateNeeded = value; }
        }

        public TSBCMSCertificateTrustedEvent OnIsCertificateTrusted
        {
            get { return FOnIsCertificateTrusted; }
            set { FOnIsCertificateTrusted = value; }
        }

        public TSBCMSCRLNeededEvent OnCRLNeeded
        {
            get { return FOnCRLNeeded; }
            set { FOnCRLNeeded = value; }
        }

        public TSBCMSOCSPResponseNeededEvent OnOCSPResponseNeeded
        {
            get { return FOnOCSPResponseNeeded; }
            set { FOnOCSPResponseNeeded = value; }
        }

        public TSBCMSItemValidatedEvent OnItemValidated
        {
            get { return FOnItemValidated; }
            set { FOnItemValidated = value; }
        }

        public SBUtils.TSBProgressEvent OnProgress
        {
            get { return FOnProgress; }
            set { FOnProgress = value; }
        }

        /// <summary>
        /// When disposing, frees the owned objects: the signer only if owned, each attribute and
        /// reference object, and the three lists after emptying them. The base dispose runs in
        /// finally even if freeing fails. Countersignatures and timestamps are removed from the
        /// lists but not disposed here.
        /// </summary>
        protected override void Dispose(bool Disposing)
        {
            if (!fj)
            {
                try
                {
                    if (Disposing)
                    {
                        object TempObj;

                        // The signer is freed only when this object owns it, which every
                        // constructor sets.
                        if (FDestroyPKCS7Signer)
                        {
                            TempObj = FPKCS7Signer;
                            SBUtils.__Global.FreeAndNil(ref TempObj);
                            FPKCS7Signer = TempObj as SBPKCS7.TElPKCS7Signer;
                        }

                        TempObj = FSignaturePolicy;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FSignaturePolicy = TempObj as TElCMSSignaturePolicy;

                        TempObj = FSigningCertificate;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FSigningCertificate = TempObj as TElCMSSigningCertificate;

                        TempObj = FCustomSignedAttributes;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCustomSignedAttributes = TempObj as SBPKCS7Utils.TElPKCS7Attributes;

                        TempObj = FCustomUnsignedAttributes;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCustomUnsignedAttributes = TempObj as SBPKCS7Utils.TElPKCS7Attributes;

                        TempObj = FContentHints;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FContentHints = TempObj as TElCMSContentHints;

                        TempObj = FContentReference;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FContentReference = TempObj as TElCMSContentReference;

                        TempObj = FCommitmentTypeIndication;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCommitmentTypeIndication = TempObj as TElCMSCommitmentTypeIndication;

                        TempObj = FSignerLocation;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FSignerLocation = TempObj as TElCMSSignerLocation;

                        TempObj = FCertificateRefs;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCertificateRefs = TempObj as TElCMSCertificateRefs;

                        TempObj = FCertificateValues;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCertificateValues = TempObj as SBCustomCertStorage.TElMemoryCertStorage;

                        TempObj = FRevocationRefs;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FRevocationRefs = TempObj as TElCMSRevocationRefs;

                        TempObj = FRevocationValues;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FRevocationValues = TempObj as TElCMSRevocationValues;

                        // The lists are emptied before the list objects themselves are released.
                        ClearTimestamps();
                        ClearValidationTimestamps();
                        ClearCountersignatures();
                        
                        TempObj = FTimestamps;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FTimestamps = TempObj as System.Collections.ArrayList;

                        TempObj = FCountersignatures;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FCountersignatures = TempObj as System.Collections.ArrayList;

                        TempObj = FValidationTimestamps;
                        SBUtils.__Global.FreeAndNil(ref TempObj);
                        FValidationTimestamps = TempObj as System.Collections.ArrayList;
                    }
                }
                finally
                {
                    base.Dispose(Disposing);
                }
            }
        }
    }
}

/*
 * Maps one certificate extension, given as an OID, a critical flag and content, onto a
 * TElCertificateExtensions object. Each recognised OID selects that object's matching extension
 * property and ORs a distinct flag into Included. Any other OID gets a new TElCustomExtension,
 * which is added to the other list. The chosen extension then receives the critical flag, content
 * and OID. In strict mode, a critical flag on four of the recognised kinds raises an exception.
 */
namespace SBX509Ext {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElExtensionReader {
    private TElCertificateExtensions FCertificateExtensions;
    /// <summary>
    /// When true, ParseExtension rejects a critical flag on the authority and subject key
    /// identifier, policy mappings and authority information access extensions.
    /// </summary>
    private bool FStrictMode;

    public TElExtensionReader (TElCertificateExtensions Exts, bool StrictMode) {
        FCertificateExtensions = Exts;
        FStrictMode = StrictMode;
    }

    /// <summary>
    /// Call this once per extension. Included only gains flags, so earlier parse results are never
    /// unset here. A repeated recognised OID overwrites the values of the same property, while each
    /// unrecognised OID, repeated or not, adds another entry to FOtherList.
    /// </summary>
    public void ParseExtension (byte[] OID, bool Critical, byte[] Content) {
        TElCustomExtension ext;
        // Two OID encodings both select BasicConstraints; the authority key identifier branch
        // below also accepts two.
        if (SBUtils.__Global.CompareContent(OID, "U\u001D\u0013") || SBUtils.__Global.CompareContent(OID, "U\u001D\n")) {
            ext = FCertificateExtensions.BasicConstraints;
            // Every recognised branch sets a different single bit, from 1 up to 8388608, for 24
            // bits in all. Included therefore records each kind on its own.
            FCertificateExtensions.Included = FCertificateExtensions.Included | 256;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D#") || SBUtils.__Global.CompareContent(OID, "U\u001D\u0001")) {
            ext = FCertificateExtensions.AuthorityKeyIdentifier;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 1;
            // In strict mode the exception is raised after the Included flag is set but before the
            // extension receives any values.
            if (FStrictMode ? Critical : false) {
                throw (new EElCertificateException("Non-critical extension is marked as critical"));
            }

        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u000E")) {
            ext = FCertificateExtensions.SubjectKeyIdentifier;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 2;
            if (FStrictMode ? Critical : false) {
                throw (new EElCertificateException("Non-critical extension is marked as critical"));
            }

        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u000F")) {
            ext = FCertificateExtensions.KeyUsage;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 4;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u0010")) {
            ext = FCertificateExtensions.PrivateKeyUsagePeriod;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 8;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D ")) {
            ext = FCertificateExtensions.CertificatePolicies;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 16;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D!")) {
            ext = FCertificateExtensions.PolicyMappings;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 32;
            if (FStrictMode ? Critical : false) {
                throw (new EElCertificateException("Non-critical extension is marked as critical"));
            }

        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D$")) {
            ext = FCertificateExtensions.PolicyConstraints;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 1024;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D%")) {
            ext = FCertificateExtensions.ExtendedKeyUsage;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 2048;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0005\u0005\u0007\u0001\u0001")) {
            ext = FCertificateExtensions.AuthorityInformationAccess;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 8192;
            if (FStrictMode ? Critical : false) {
                throw (new EElCertificateException("Non-critical extension is marked as critical"));
            }

        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u001E")) {
            ext = FCertificateExtensions.NameConstraints;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 512;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u001F")) {
            ext = FCertificateExtensions.CRLDistributionPoints;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 4096;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u0012")) {
            ext = FCertificateExtensions.IssuerAlternativeName;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 128;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\u0011")) {
            ext = FCertificateExtensions.SubjectAlternativeName;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 64;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\u0001")) {
            ext = FCertificateExtensions.NetscapeCertType;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 16384;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\u0002")) {
            ext = FCertificateExtensions.NetscapeBaseURL;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 32768;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\u0003")) {
            ext = FCertificateExtensions.NetscapeRevokeURL;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 65536;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\u0004")) {
            ext = FCertificateExtensions.NetscapeCARevokeURL;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 131072;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\u0007")) {
            ext = FCertificateExtensions.NetscapeRenewalURL;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 262144;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\b")) {
            ext = FCertificateExtensions.NetscapeCAPolicy;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 524288;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\f")) {
            ext = FCertificateExtensions.NetscapeServerName;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 1048576;
        } else if (SBUtils.__Global.CompareContent(OID, "+\u0006\u0001\u0004\u0001\u0081z\u0001\r")) {
            ext = FCertificateExtensions.NetscapeComment;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 2097152;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u0004\u0003")) {
            ext = FCertificateExtensions.CommonName;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 4194304;
        } else if (SBUtils.__Global.CompareContent(OID, "U\u001D\t")) {
            ext = FCertificateExtensions.SubjectDirectoryAttributes;
            FCertificateExtensions.Included = FCertificateExtensions.Included | 8388608;
        } else {
            // Unrecognised OIDs are kept rather than rejected, whatever the strict mode or
            // critical flag.
            ext = new TElCustomExtension();
            FCertificateExtensions.FOtherList.Add((object)ext);
        }

        // Only a non-null extension receives the values. Critical, Content and OID are assigned as
        // given, so an unrecognised entry keeps the OID bytes passed in.
        if (ext != null) {
            ext.Critical = Critical;
            ext.Value = Content;
            ext.OID = OID;
        }
    }

    /// <summary>
    /// Returns the object passed to the constructor, so parse results are visible to any other code
    /// holding it.
    /// </summary>
    public TElCertificateExtensions Extensions {
        get {
            return FCertificateExtensions;
        }
    }

}
} // SBX509Ext

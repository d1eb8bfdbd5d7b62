/*
 * Represents a CMS property whose values are commitment type identifiers. The state is six boolean
 * flags, each tied to one standard identifier constant, plus a list of extra raw OID byte arrays.
 * GetValues turns that state into a list of encoded entries, each an ASN.1 SEQUENCE wrapping one
 * OBJECT IDENTIFIER, and SetValues parses such a list back into flags and custom identifiers after
 * clearing the state. EncodeIdentifier and DecodeIdentifier do the per-entry ASN.1 work for both
 * directions. The single-value accessors are not supported.
 */
namespace SBCMS {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElCMSCommitmentTypeIndication: TElCMSProperty {
    /// <summary>
    /// Each flag, when true, makes GetValues emit its matching standard identifier; SetValues sets
    /// it to true when that identifier appears in the input.
    /// </summary>
    protected internal bool FProofOfOrigin;
    protected internal bool FProofOfReceipt;
    protected internal bool FProofOfDelivery;
    protected internal bool FProofOfSender;
    protected internal bool FProofOfApproval;
    protected internal bool FProofOfCreation;
    /// <summary>
    /// Raw OID content bytes that match none of the six standard identifiers. The list is created
    /// in the constructor and exposed live through CustomIdentifiers, so its entries must be byte
    /// arrays for GetValues to encode them.
    /// </summary>
    protected internal System.Collections.ArrayList FCustomIdentifiers;

    /// <summary>
    /// Identifies this property by the commitment type OID constant.
    /// </summary>
    protected internal override byte[] GetObjectID () {
        return (byte[])SBConstants.__Global.SB_OID_COMMITMENT_TYPE;
    }

    /// <summary>
    /// The property holds several values, so both single-value accessors always throw; callers must
    /// use GetValues and SetValues instead.
    /// </summary>
    protected internal override byte[] GetValue () {
        throw (new EElCMSError("This method is not implemented. Use GetValues instead."));
    }

    protected internal override void SetValue (byte[] Value) {
        throw (new EElCMSError("This method is not implemented. Use SetValues instead."));
    }

    /// <summary>
    /// Appends to Values without clearing it, so any existing entries stay in front. The order is
    /// fixed: origin, receipt, delivery, sender, approval, creation, then the custom identifiers in
    /// list order. For example, with only ProofOfReceipt set and one custom OID, exactly two
    /// entries are added, receipt first.
    /// </summary>
    protected internal void GetValues (System.Collections.ArrayList Values) {
        if (FProofOfOrigin) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_ORIGIN));
        }

        if (FProofOfReceipt) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_RECEIPT));
        }

        if (FProofOfDelivery) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_DELIVERY));
        }

        if (FProofOfSender) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_SENDER));
        }

        if (FProofOfApproval) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_APPROVAL));
        }

        if (FProofOfCreation) {
            Values.Add((object)EncodeIdentifier((byte[]) __Global.SB_OID_CTI_PROOF_OF_CREATION));
        }

        // Runs i from 0 to Count - 1; the loop body is skipped entirely when the custom list is
        // empty.
        int last = FCustomIdentifiers.Count - 1;
        int i = 0;
        if (i <= last) {
            last++;
            do {
                Values.Add((object)EncodeIdentifier(FCustomIdentifiers[i] as byte[]));
                i++;
            } while (i != last);
        }
    }

    /// <summary>
    /// Replaces the whole state. Clear runs first, so any flag whose identifier is absent from
    /// Values ends up false and earlier custom identifiers are dropped.
    /// </summary>
    protected internal void SetValues (System.Collections.ArrayList Values) {
        Clear();
        int last = Values.Count - 1;
        int i = 0;
        if (i <= last) {
            last++;
            do {
                byte[] oid = DecodeIdentifier(Values[i] as byte[]);
                int oidLength;
                if (oid != null) {
                    oidLength = ((System.Array)(oid)).Length;
                } else {
                    oidLength = 0;
                }
                // An entry that DecodeIdentifier rejects comes back empty and is skipped here
                // without raising an error.
                if (oidLength == 0) {

                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_ORIGIN)) {
                    FProofOfOrigin = true;
                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_RECEIPT)) {
                    FProofOfReceipt = true;
                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_DELIVERY)) {
                    FProofOfDelivery = true;
                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_SENDER)) {
                    FProofOfSender = true;
                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_APPROVAL)) {
                    FProofOfApproval = true;
                } else if (SBUtils.__Global.CompareContent(oid, __Global.SB_OID_CTI_PROOF_OF_CREATION)) {
                    FProofOfCreation = true;
                } else {
                    FCustomIdentifiers.Add((object)oid);
                }

                i++;
            } while (i != last);
        }
    }

    /// <summary>
    /// Frees the custom list only on explicit disposal. base.Dispose runs in the finally block, so
    /// it still runs if freeing the list fails.
    /// </summary>
    protected override void Dispose (bool Disposing) {
        if (!fj) {
            try {
                if (Disposing) {
                    object obj = FCustomIdentifiers;
                    SBUtils.__Global.FreeAndNil(ref obj);
                    FCustomIdentifiers = obj as System.Collections.ArrayList;
                }

            } finally {
                base.Dispose(Disposing);
            }
        }
    }

    /// <summary>
    /// Creating the list here lets Clear, GetValues and SetValues use it without null checks.
    /// </summary>
    public TElCMSCommitmentTypeIndication (): base() {
        FCustomIdentifiers = new System.Collections.ArrayList();
    }

    public void Clear () {
        FCustomIdentifiers.Clear();
        FProofOfOrigin = false;
        FProofOfReceipt = false;
        FProofOfDelivery = false;
        FProofOfSender = false;
        FProofOfApproval = false;
        FProofOfCreation = false;
    }

    public bool ProofOfOrigin {
        get {
            return FProofOfOrigin;
        }
        set {
            FProofOfOrigin = value;
        }
    }

    public bool ProofOfReceipt {
        get {
            return FProofOfReceipt;
        }
        set {
            FProofOfReceipt = value;
        }
    }

    public bool ProofOfDelivery {
        get {
            return FProofOfDelivery;
        }
        set {
            FProofOfDelivery = value;
        }
    }

    public bool ProofOfSender {
        get {
            return FProofOfSender;
        }
        set {
            FProofOfSender = value;
        }
    }

    public bool ProofOfApproval {
        get {
            return FProofOfApproval;
        }
        set {
            FProofOfApproval = value;
        }
    }

    public bool ProofOfCreation {
        get {
            return FProofOfCreation;
        }
        set {
            FProofOfCreation = value;
        }
    }

    public System.Collections.ArrayList CustomIdentifiers {
        get {
            return FCustomIdentifiers;
        }
    }

    /// <summary>
    /// Wraps the OID content in a constructed SEQUENCE (tag 48) holding one primitive OBJECT
    /// IDENTIFIER (tag 6) and returns its encoding. The tree is freed in the finally block even if
    /// saving throws.
    /// </summary>
    private byte[] EncodeIdentifier (byte[] OID) {
        SBASN1Tree.TElASN1ConstrainedTag asn1 = new SBASN1Tree.TElASN1ConstrainedTag();
        SBASN1Tree.TElASN1SimpleTag tmp;
        int i;
        byte[] buf = default;
        try {
            asn1.TagId = 48;
            tmp = (asn1.GetField(asn1.AddField(false)) as SBASN1Tree.TElASN1SimpleTag);
            tmp.TagId = 6;
            tmp.Content = OID;
            i = 0;
            // The buffer is sized from the length the first call leaves in i. The second call then
            // fills it, and the last SetLength cuts it to the length that call reports.
            asn1.SaveToBuffer(ref buf, ref i);
            SBUtils.__Global.SetLength(ref buf, i);
            asn1.SaveToBuffer(ref buf, ref i);
            SBUtils.__Global.SetLength(ref buf, i);
        } finally {
            object obj = asn1;
            SBUtils.__Global.FreeAndNil(ref obj);
            asn1 = obj as SBASN1Tree.TElASN1ConstrainedTag;
        }

        return buf;
    }

    /// <summary>
    /// Returns the OID content only when Value parses to exactly one top-level element that is a
    /// constructed SEQUENCE whose first child is a primitive OBJECT IDENTIFIER. Children after the
    /// first are ignored, and any other shape yields EmptyBuffer.
    /// </summary>
    private byte[] DecodeIdentifier (byte[] Value) {
        byte[] oid = SBUtils.__Global.EmptyBuffer;
        SBASN1Tree.TElASN1ConstrainedTag asn11 = new SBASN1Tree.TElASN1ConstrainedTag();
        try {
            if (asn11.LoadFromBuffer(Value) && asn11.Count == 1 && asn11.GetField(0).CheckType(48, true)) {
                SBASN1Tree.TElASN1ConstrainedTag asn1 = (asn11.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag);
                if ((asn1.Count > 0 ? asn1.GetField(0).CheckType(6, false) : false)) {
                    oid = (asn1.GetField(0) as SBASN1Tree.TElASN1SimpleTag).Content;
                }
            }

        } finally {
            object obj = asn11;
            SBUtils.__Global.FreeAndNil(ref obj);
            asn11 = obj as SBASN1Tree.TElASN1ConstrainedTag;
        }

        return oid;
    }

}
} // SBCMS

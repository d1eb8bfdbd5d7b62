/*
 * Parses an ASN.1-encoded OCSP response into its responder identity, production time, single
 * responses, signature algorithm and embedded certificates, then verifies its signature. Load is
 * the entry point: it clears earlier state, keeps a copy of the raw bytes for Save and Assign, and
 * walks the tag tree to fill the fields that the read-only properties expose. Validate picks the
 * signing certificate from the embedded ones by responder key hash or name, falls back to the
 * OnCertificateNeeded event, and checks the stored signature over the saved signed bytes.
 * FindResponse searches the parsed single responses.
 */
using System;
using System.ComponentModel;
using System.Collections;
using SBUtils;
using SBPKCS7;
using SBCustomCertStorage;
using SBX509;
using SBASN1Tree;
using SBCMSUtils;
using SBOCSPCommon;
using SBPublicKeyCrypto;

namespace SBOCSPClient {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class TElOCSPResponse : TSBDisposableBase
{
	/// <summary>
	/// Algorithm code looked up from the signature OID in Load. Clear sets it to 32767, and FSigAlg
	/// mirrors it for Validate.
	/// </summary>
	int FSignatureAlgorithm;
	TElMemoryCertStorage FCertificates;
	TElOCSPResponderID FResponderID;
	System.DateTime FProducedAt;
	ArrayList FResponses;
	/// <summary>
	/// Copy of the Size bytes given to Load. Save writes it out and Assign reparses it.
	/// </summary>
	byte[] FData;
	
	/// <summary>
	/// Re-encoded first element of the inner sequence; Validate checks the signature against
	/// exactly these bytes.
	/// </summary>
	byte[] FTBS;
	byte[] FSig;
	int FSigAlg;
	/// <summary>
	/// OID from the signature algorithm identifier; Validate uses it to pick the verifier
	/// implementation.
	/// </summary>
	byte[] FSigAlgOID;

	TSBCMSCertificateNeededEvent FOnCertificateNeeded;

	/// <summary>
	/// Load only adds TElOCSPSingleResponse objects, so the cast does not yield null for stored
	/// items; an index out of range throws from the ArrayList.
	/// </summary>
	private TElOCSPSingleResponse GetResponse(int Index)
	{
		return (FResponses[Index] as TElOCSPSingleResponse);
	}

	private int GetResponseCount()
	{
		return FResponses.Count;
	}

	/// <summary>
	/// Empties the parsed state first, then frees the owned storage, responder ID and list;
	/// base.Dispose runs even if freeing throws.
	/// </summary>
	protected override void Dispose(bool Disposing)
	{
		if(fj)
			return;
		try{
		if (Disposing)
		{
			Clear();
			object TempObject;
			TempObject = FCertificates;
			SBUtils.__Global.FreeAndNil( ref TempObject );
			FCertificates = (TempObject as TElMemoryCertStorage);
			TempObject = FResponderID;
			SBUtils.__Global.FreeAndNil( ref TempObject );
			FResponderID = (TempObject as TElOCSPResponderID);
			TempObject = FResponses;
			SBUtils.__Global.FreeAndNil( ref TempObject );
			FResponses = (TempObject as System.Collections.ArrayList);
		}
		}finally { base.Dispose(Disposing); }
	}

	/// <summary>
	/// Collections are created here so Clear and Load work at once; scalar fields keep their
	/// defaults until the first Clear.
	/// </summary>
	public TElOCSPResponse() : base()
	{
		FCertificates = new TElMemoryCertStorage((System.ComponentModel.Component)null);
		FResponderID = new TElOCSPResponderID();
		FResponses = new System.Collections.ArrayList();
	}

	/// <summary>
	/// FData and FSigAlgOID are left as they are; Load replaces FData straight after calling this.
	/// </summary>
	public void  Clear()
	{
		FResponses.Clear();
		FCertificates.Clear();
		FSignatureAlgorithm = 32767;
		FResponderID.Clear();
		FProducedAt = System.DateTime.FromOADate(0);
		FTBS = SBUtils.__Global.EmptyArray;
		FSig = SBUtils.__Global.EmptyArray;
		FSigAlg = 32767;
	}

	/// <summary>
	/// Copies by reparsing a clone of Source's raw bytes, so this object builds its own parsed
	/// objects; Source's OnCertificateNeeded handler is not copied.
	/// </summary>
	public void  Assign(TElOCSPResponse Source)
	{
		byte[] ODataClone = (byte[])(SBUtils.__Global.CloneArray(Source.FData));
		Load(ODataClone, 0, ODataClone != null ? ODataClone.Length : 0);
	}

	/// <summary>
	/// Expects one SEQUENCE holding three or four elements: signed data, algorithm identifier, a
	/// signature BIT STRING and an optional [0] certificate block. Any structural mismatch throws
	/// EElOCSPError, leaving the fields partly filled after the Clear.
	/// </summary>
	public void  Load(byte[] Buffer, int StartIndex, int Size)
	{
		Clear();
		// FData receives a copy of the input, but the parsing below reads from Buffer itself.
		SBUtils.__Global.SetLength(ref FData, Size);
		SBUtils.__Global.Move(Buffer, StartIndex, FData, 0, (FData != null) ? FData.Length : 0);
		TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
		TElASN1ConstrainedTag InnerSeq = default(TElASN1ConstrainedTag);
		int i = 0;
		TElASN1ConstrainedTag AlgTag = default(TElASN1ConstrainedTag);
		TElOCSPSingleResponse SingleResp = default(TElOCSPSingleResponse);
		object TempObject;
		byte[] AlgOID = new byte[0]; byte[] AlgParams = new byte[0];
		int j = 0;
		byte[] EncCert = default(byte[]);
        try{
		if (!Tag.LoadFromBuffer(Buffer, StartIndex, Size))
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		if ((Tag.Count != 1) || (!Tag.GetField(0).CheckType((byte)(QUABELIO.__Global.SB_ASN1_SEQUENCE), true)))
		{
			throw new EElOCSPError("Invalid OCSP response");
		}

		InnerSeq = ((TElASN1ConstrainedTag)(Tag.GetField(0)));
		if ((InnerSeq.Count < 3) || (InnerSeq.Count > 4))
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		if ((!InnerSeq.GetField(0).CheckType((byte)(QUABELIO.__Global.SB_ASN1_SEQUENCE), true)) || 
			(!(InnerSeq.GetField(1).CheckType((byte)(QUABELIO.__Global.SB_ASN1_SEQUENCE), true))) || 
			(!(InnerSeq.GetField(2).CheckType(QUABELIO.__Global.SB_ASN1_BITSTRING, false))))
		{
			throw new EElOCSPError("Invalid OCSP response");
		}

		// Despite its name, AlgTag holds the signed-data sequence at this point; it is reused for
		// other tags later.
		AlgTag = ((TElASN1ConstrainedTag)(InnerSeq.GetField(0)));
		i = 0;
		// Two-pass encoding: the first call with i = 0 only reports the needed size in i,
		// SetLength allocates it, and the second call writes, so FTBS ends with exactly the
		// encoded bytes.
		AlgTag.SaveToBuffer(ref FTBS, ref i);
		SBUtils.__Global.SetLength(ref FTBS, i);
		AlgTag.SaveToBuffer(ref FTBS, ref i);
		SBUtils.__Global.SetLength(ref FTBS, i);

		// i is a cursor over the signed-data fields. Each element read advances it, and every
		// bounds check before indexing throws if the sequence is too short.
		i = 0;
		if (i >= AlgTag.Count)
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		// An optional [0] element is stepped over without being read.
		if (AlgTag.GetField(i).CheckType((byte)0xA0, true))
		{
			i++;
		}
		if (i >= AlgTag.Count)
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		// Both responder forms are reset so that only the one found below is filled.
		FResponderID.FName.Clear();
		FResponderID.FSHA1KeyHash = SBUtils.__Global.EmptyBuffer;
		// A [1] wrapper must hold one name SEQUENCE, loaded into FName; a [2] wrapper must hold
		// one OCTET STRING, kept as the key hash; anything else is rejected.
		if (AlgTag.GetField(i).CheckType((byte)0xA1, true))
		{
			TempObject = (AlgTag.GetField(i) as TElASN1ConstrainedTag);
			if ((((TElASN1ConstrainedTag)(TempObject)).Count == 1) && 
				((((TElASN1ConstrainedTag)(TempObject)).GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true))))
			{
				FResponderID.FName.LoadFromTag((((TElASN1ConstrainedTag)(TempObject)).GetField(0) as TElASN1ConstrainedTag), false);
			}
			else
			{
				throw new EElOCSPError("Invalid OCSP response");
			}
			i++;
		}
		else if (AlgTag.GetField(i).CheckType((byte)0xA2, true))
		{
			TempObject = (AlgTag.GetField(i) as TElASN1ConstrainedTag);
			if ((((TElASN1ConstrainedTag)(TempObject)).Count == 1) && 
				((((TElASN1ConstrainedTag)(TempObject)).GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_OCTETSTRING, false))))
			{
				FResponderID.FSHA1KeyHash = (((TElASN1ConstrainedTag)(TempObject)).GetField(0) as TElASN1SimpleTag).Content;
			}
			else
			{
				throw new EElOCSPError("Invalid OCSP response");
			}
			i++;
		}
		else
		{
			throw new EElOCSPError("Invalid OCSP response");
		}

		if (i >= AlgTag.Count)
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		// The production time must come next as a GeneralizedTime; its content bytes are turned
		// into a string before conversion.
		if (AlgTag.GetField(i).CheckType(QUABELIO.__Global.SB_ASN1_GENERALIZEDTIME, false))
		{
			FProducedAt = SBUtils.__Global.GeneralizedTimeToDateTime(SBUtils.__Global.StringOfBytes((AlgTag.GetField(i) as TElASN1SimpleTag).Content));
		}
		else
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		i++;

		if (i >= AlgTag.Count)
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		// Each SEQUENCE child becomes a TElOCSPSingleResponse, and children of other types are
		// skipped. If LoadFromTag throws, the half-built object is freed before the rethrow, while
		// responses already added stay in the list.
		if (AlgTag.GetField(i).CheckType((byte)(QUABELIO.__Global.SB_ASN1_SEQUENCE), true))
		{
			TempObject = (AlgTag.GetField(i) as TElASN1ConstrainedTag);
			for (j = 0; j <= (((TElASN1ConstrainedTag)(TempObject)).Count - 1); j++)
			{
				if ((((TElASN1ConstrainedTag)(TempObject)).GetField(j).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true)))
				{
					SingleResp = new TElOCSPSingleResponse();
                    try{
					SingleResp.LoadFromTag((((TElASN1ConstrainedTag)(TempObject)).GetField(j) as TElASN1ConstrainedTag));
					FResponses.Add(SingleResp);
                    } catch { TempObject = SingleResp; SBUtils.__Global.FreeAndNil(ref TempObject); throw; }
                    }
			}
		}
		else
		{
			throw new EElOCSPError("Invalid OCSP response");
		}
		// Elements after the responses sequence are not read.
		i++;

		// Back to the inner sequence: field 1 is the algorithm identifier and field 2 the
		// signature.
		TempObject = (Tag.GetField(0) as TElASN1ConstrainedTag);
		AlgTag = ((TElASN1ConstrainedTag)(TempObject)).GetField(1) as TElASN1ConstrainedTag;
		// A non-zero return means the identifier could not be processed.
		if (SBPKCS7.__Global.ProcessAlgorithmIdentifier(AlgTag, ref AlgOID, ref AlgParams, false) != 0)
		{
			throw new EElOCSPError("Unsupported signature algorithm");
		}

		FSignatureAlgorithm = SBUtils.__Global.GetAlgorithmByOID(AlgOID, false);
		FSigAlg = FSignatureAlgorithm;
		FSigAlgOID = AlgOID;

		FSig = (((TElASN1ConstrainedTag)(TempObject)).GetField(2) as TElASN1SimpleTag).Content;

		// Certificates come from an optional fourth [0] element that must wrap exactly one
		// SEQUENCE; otherwise none are loaded.
		if (((TElASN1ConstrainedTag)(TempObject)).Count > 3 && 
			(((TElASN1ConstrainedTag)(TempObject)).GetField(3).CheckType((byte)0xA0, true)))
		{
			AlgTag = ((TElASN1ConstrainedTag)(TempObject)).GetField(3) as TElASN1ConstrainedTag;
			if (AlgTag.Count == 1 && AlgTag.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true))
			{
				AlgTag = (AlgTag.GetField(0) as TElASN1ConstrainedTag);
				for (i = 0; i <= AlgTag.Count - 1; i++)
				{
					j = 0;
					// Same two-pass sizing as FTBS; afterwards j is the certificate's encoded
					// length, which LoadFromBuffer uses.
					AlgTag.GetField(i).SaveToBuffer(ref EncCert, ref j);
					SBUtils.__Global.SetLength(ref EncCert, j);
					AlgTag.GetField(i).SaveToBuffer(ref EncCert, ref j);
					// A certificate that fails to load or add is dropped silently, so one bad
					// embedded certificate does not fail the whole Load. The temporary is freed
					// after Add either way.
					try
					{
                        TElX509Certificate Cert = new TElX509Certificate((System.ComponentModel.Component)null);
                        try
                        {
                            Cert.LoadFromBuffer(EncCert, 0, j);
                            FCertificates.Add(Cert, true);
                        }
                        finally { TempObject = Cert; SBUtils.__Global.FreeAndNil(ref TempObject); }
					}
					catch
					{
					}
				}
			}
		}
        } finally { TempObject = Tag; SBUtils.__Global.FreeAndNil(ref TempObject); }
	}

	/// <summary>
	/// Size negotiation: if Size is smaller than the stored length, Size is set to the required
	/// length and false is returned with nothing written. Example: 1200 bytes stored and Size 1000
	/// gives Size 1200 and false; a retry with 1200 copies and returns true.
	/// </summary>
	public bool  Save(ref byte[] Buffer, int StartIndex, ref int Size)
	{
		bool Result = false;
		if (Size < ((FData != null) ? FData.Length : 0))
		{
			Size = ((FData != null) ? FData.Length : 0);
			Result = false;
		}
		else
		{
			Size = ((FData != null) ? FData.Length : 0);
			SBUtils.__Global.Move(FData, 0, Buffer, StartIndex, Size);
			Result = true;
		}
		return Result;
	}

	/// <summary>
	/// Linear search returning the first index whose response matches. Issuer defaults to null. An
	/// exception during matching is swallowed and yields -1.
	/// </summary>
	public int FindResponse(SBX509.TElX509Certificate Cert, [System.Runtime.InteropServices.DefaultParameterValue(null)] SBX509.TElX509Certificate Issuer)
	{
		int Result = -1;
        try
        {
            for (int i = 0; i <= ResponseCount - 1; i++)
            {
                if (this[i].CertMatches(Cert, Issuer))
                {
                    Result = i;
                    break;
                }
            }
        }
        catch { }
		return Result;
	}

	/// <summary>
	/// Same search as the certificate overload, matched against a PKCS#7 signer instead.
	/// </summary>
	public int FindResponse(TElPKCS7Issuer Signer, [System.Runtime.InteropServices.DefaultParameterValue(null)] SBX509.TElX509Certificate Issuer)
	{
		int Result = -1;
        try
        {
            for (int i = 0; i <= ResponseCount - 1; i++)
            {
                if (this[i].SignerMatches(Signer, Issuer))
                {
                    Result = i;
                    break;
                }
            }
        }
        catch { }
		return Result;
	}

	/// <summary>
	/// Returns csvSignerNotFound when no signer is found. Otherwise the verifier's result is
	/// mapped, with csvGeneralFailure for a missing verifier or an unknown code.
	/// </summary>
	public SBPKICommon.TSBCMSSignatureValidity  Validate()
	{
		SBPKICommon.TSBCMSSignatureValidity Result = SBPKICommon.TSBCMSSignatureValidity.csvGeneralFailure;
		SBX509.TElX509Certificate Signer = null;
		int KeySize = 0; byte[] PK = new byte[0];
		byte[] SHA1hash = default(byte[]);


		int i = 0;
		// When the responder key hash is exactly 20 bytes, each certificate's public key is hashed
		// with SHA-1 and compared. For any other length, the responder name is compared with the
		// subject RDN; with a 20-byte hash, names are never compared.
		while (i <= FCertificates.Count - 1)
		{
			if (((FResponderID.FSHA1KeyHash != null) ? FResponderID.FSHA1KeyHash.Length : 0) == 20)
			{
				// The first GetPublicKeyBlob call with KeySize 0 reports the size; the second
				// fills the resized PK.
				KeySize = 0;
				FCertificates[i].GetPublicKeyBlob(ref PK, ref KeySize);
				SBUtils.__Global.SetLength(ref PK, KeySize);
				FCertificates[i].GetPublicKeyBlob(ref PK, ref KeySize);

				SBUtils.__Global.SetLength(ref PK, KeySize);
				SHA1hash = SBUtils.__Global.StructureToByteArray(SBSHA.__Global.HashSHA1(PK, (uint)KeySize));
				if (SBUtils.__Global.CompareMem(SHA1hash, 0, FResponderID.FSHA1KeyHash, 0, (FResponderID.FSHA1KeyHash != null) ? FResponderID.FSHA1KeyHash.Length : 0))
				{
					Signer = FCertificates[i];
					break;
				}
			}
			else if (SBMessages.__Global.CompareRDN(FResponderID.Name, FCertificates[i].SubjectRDN))
			{
				Signer = FCertificates[i];
				break;
			}
			i++;
		}
		TElCertificateLookup Lookup;
		object TempObject;
		// Runs only when no embedded certificate matched. The lookup carries the key hash and/or
		// subject name as criteria, and the handler may set Signer by ref; the Lookup is freed
		// right after the call.
		if ((Signer == null) && (FOnCertificateNeeded != null))
		{
			Lookup = new TElCertificateLookup((System.ComponentModel.Component)null);
            try
            {
                Lookup.Criteria = 0;
                Lookup.Options = 2;
                if (((FResponderID.FSHA1KeyHash != null) ? FResponderID.FSHA1KeyHash.Length : 0) > 0)
                {
                    // Adds a criterion bit and supplies the hash with SHA-1 as its algorithm.
                    Lookup.Criteria = (int)(2048 | Lookup.Criteria);
                    Lookup.PublicKeyHash = FResponderID.FSHA1KeyHash;
                    Lookup.PublicKeyHashAlgorithm = SBConstants.Unit.SB_ALGORITHM_DGST_SHA1;
                }
                if (FResponderID.Name.Count > 0)
                {
                    Lookup.Criteria = (int)(2 | Lookup.Criteria);
                    Lookup.SubjectRDN.Assign(FResponderID.Name);
                }
                FOnCertificateNeeded( this, Lookup, ref Signer );
            }
            finally { TempObject = Lookup; SBUtils.__Global.FreeAndNil(ref TempObject); }
		}


		if (Signer != null)
		{
			TElPublicKeyCryptoFactory inst = new TElPublicKeyCryptoFactory(null);
            try
            {
                // A null verifier for the stored OID leaves the result at csvGeneralFailure.
                TElPublicKeyCrypto Verifier = inst.CreateInstance(FSigAlgOID);
                if (Verifier != null)
                {
                    try
                    {
                        Verifier.KeyMaterial = Signer.KeyMaterial;
                        // The verifier hashes FTBS itself with the hash algorithm derived from
                        // FSigAlg.
                        Verifier.InputIsHash = false;
                        Verifier.HashAlgorithm = SBUtils.__Global.GetHashAlgorithmBySigAlgorithm(FSigAlg);
                        if (Verifier is TElRSAPublicKeyCrypto)
                        {
                            ((TElRSAPublicKeyCrypto)(Verifier)).UseAlgorithmPrefix = true;
                        }
                        // Codes 0 to 3 map to the CMS validity values; any other code leaves
                        // csvGeneralFailure.
                        switch ((int)Verifier.VerifyDetached(FTBS, 0, FTBS != null ? FTBS.Length : 0, FSig, 0, FSig != null ? FSig.Length : 0))
                        {
                            case 0:
                                Result = SBPKICommon.TSBCMSSignatureValidity.csvValid;
                                break;
                            case 1:
                                Result = SBPKICommon.TSBCMSSignatureValidity.csvInvalid;
                                break;
                            case 2:
                                Result = SBPKICommon.TSBCMSSignatureValidity.csvSignerNotFound;
                                break;
                            case 3:
                                Result = SBPKICommon.TSBCMSSignatureValidity.csvGeneralFailure;
                                break;
                        }
                    }
                    finally { TempObject = Verifier; SBUtils.__Global.FreeAndNil(ref TempObject); }
                }
            }
            finally { TempObject = inst; SBUtils.__Global.FreeAndNil(ref TempObject); }
        }
        else
        {
            Result = SBPKICommon.TSBCMSSignatureValidity.csvSignerNotFound;
        }
        return Result;
	}

	// property implementation
	public int SignatureAlgorithm
    {
		get {
			return FSignatureAlgorithm;
		}
	}

	/// <summary>
	/// Owned by this object; emptied by each Load and freed on Dispose.
	/// </summary>
	public TElMemoryCertStorage Certificates
	{
		get {
			return FCertificates;
		}
	}

	/// <summary>
	/// After Load, exactly one of name or key hash is filled.
	/// </summary>
	public TElOCSPResponderID ResponderID
	{
		get {
			return FResponderID;
		}
	}

	public System.DateTime ProducedAt
	{
		get {
			return FProducedAt;
		}
	}

	//! Items of Responses
    [System.Runtime.CompilerServices.IndexerName("Responses")]
    public TElOCSPSingleResponse this[int Index]
    {
		get {
			return GetResponse(Index);
		}
	}

//! Count of Responses
	public int ResponseCount
    {
		get {
			return GetResponseCount();
		}
	}

	/// <summary>
	/// Consulted only by Validate, when no embedded certificate matches the responder ID.
	/// </summary>
	public TSBCMSCertificateNeededEvent OnCertificateNeeded
	{
		get {
			return FOnCertificateNeeded;
		}
		set {
			FOnCertificateNeeded = value;
		}
	}
}
}

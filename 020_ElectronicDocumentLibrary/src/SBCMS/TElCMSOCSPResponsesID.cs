/*
 * Identifies an OCSP response by its responder ID and production time plus a digest of its full
 * encoding, and later tests whether another response is that same one. Import fills both parts
 * from a response, and OCSPResponseMatches checks them against a candidate. LoadFromTag and
 * SaveToTag move them to and from an ASN.1 tag. The constructor creates both child objects, and
 * Dispose frees them.
 */
using System;
using System.Runtime.InteropServices;
using System.Linq;
using System.Security.Cryptography;


using SBMath;
using SBUtils;
using SBArrayList;

using SBConstants;
using QUABELIO;

using SBASN1Tree;
using SBPKCS7;
using SBCertValidation;
using SBCryptoProv;

using SBSHA;
using SBHashFunction;
using SBPublicKeyCrypto;

using SBRandom;
using SBCMS;

using SBOIDUtils;
using SBX509;

using SBRDN;
using SBOTPCert;

using SBOCSPClient;

namespace SBCMS
{
public class TElCMSOCSPResponsesID : SBUtils.TSBDisposableBase
{

protected internal TElCMSOCSPIdentifier FOCSPIdentifier;
protected internal TElCMSHash FOCSPHash;

protected internal void LoadFromTag(TElASN1ConstrainedTag Tag)
{
	// Clearing first means a tag rejected by the check below leaves both parts empty rather than
	// holding earlier data.
	Clear();
	if ((Tag.TagId != 48 || (Tag.Count < 1 || Tag.Count > 2) || !Tag.GetField(0).CheckType(48, true)))
		throw new EElCMSError("Invalid OCSP responses ID");
	FOCSPIdentifier.LoadFromTag((TElASN1ConstrainedTag)(Tag.GetField(0)));
	// The hash element is optional: with no second field, or one failing the type check, the hash
	// stays cleared.
	if ((Tag.Count == 2 && Tag.GetField(1).CheckType(48, true)))
	{
		FOCSPHash.LoadFromTag((TElASN1ConstrainedTag)(Tag.GetField(1)));
	}
}

protected internal void SaveToTag(TElASN1ConstrainedTag Tag)
{
	Tag.TagId = 48;
	// Unlike LoadFromTag, saving always writes the hash as a second field, even when it was never
	// filled.
	TElASN1ConstrainedTag TempTag = (TElASN1ConstrainedTag)(Tag.GetField(Tag.AddField(true)));
	FOCSPIdentifier.SaveToTag(TempTag);
	TempTag = (TElASN1ConstrainedTag)(Tag.GetField(Tag.AddField(true)));
	FOCSPHash.SaveToTag(TempTag);
}

protected override void Dispose(bool Disposing)
{
	if (m_disposed)
		return;

	try
	{
	if (Disposing)
	{
		// Each field goes through an object variable because FreeAndNil takes an object by
		// reference; the result is cast back.
		object tempObject = FOCSPIdentifier;
		SBUtils.__Global.FreeAndNil(ref tempObject);
		FOCSPIdentifier = (TElCMSOCSPIdentifier)(tempObject);
		tempObject = FOCSPHash;
		SBUtils.__Global.FreeAndNil(ref tempObject);
		FOCSPHash = (TElCMSHash)(tempObject);
	}

	}
	finally
	{
		base.Dispose(Disposing);
	}
}

public TElCMSOCSPResponsesID() : base()
{
	FOCSPIdentifier = new TElCMSOCSPIdentifier();
	FOCSPHash = new TElCMSHash();
}

public void Clear()
{
	FOCSPIdentifier.Clear();
	FOCSPHash.Clear();
}

public void Import(TElOCSPResponse Response, [System.Runtime.InteropServices.DefaultParameterValue(28929)] Int32 HashAlgorithm)
{
	FOCSPIdentifier.FResponderID.Name.Assign(Response.ResponderID.Name);
	FOCSPIdentifier.FResponderID.SHA1KeyHash = SBUtils.__Global.CloneBuffer(Response.ResponderID.SHA1KeyHash);
	FOCSPIdentifier.FTime = Response.ProducedAt;

	int ASize = 0;
	byte[] Buf = null;
	// The first Save, with no buffer, only serves to learn ASize; the buffer is then sized to it
	// and the response saved again.
	Response.Save(ref Buf, 0, ref ASize);
	SBUtils.__Global.SetLength(ref Buf, ASize);
	Response.Save(ref Buf, 0, ref ASize);

	Int32 HA = HashAlgorithm;
	TElHashFunction Hash = new TElHashFunction(HA, (TElCustomCryptoProvider)null);

	try
	{
	Hash.Update(Buf, 0, ASize);
	FOCSPHash.FHashValue = Hash.Finish();
	}
	finally
	{
		object tempObject = Hash;
		SBUtils.__Global.FreeAndNil(ref tempObject);
		Hash = (TElHashFunction)(tempObject);
	}

	FOCSPHash.FHashAlgorithm = HA;
	FOCSPHash.FHashAlgorithmParams = SBUtils.__Global.EmptyBuffer;
}

public bool OCSPResponseMatches(TElOCSPResponse Response)
{
	bool result;
	// Name, key hash and ProducedAt must all match exactly before the re-encode and hash are done;
	// any mismatch returns false at once.
	if ((SBMessages.__Global.CompareRDN(Response.ResponderID.Name, FOCSPIdentifier.FResponderID.Name) && SBUtils.__Global.CompareContent(Response.ResponderID.SHA1KeyHash, FOCSPIdentifier.FResponderID.SHA1KeyHash)) && (FOCSPIdentifier.FTime == Response.ProducedAt))
	{
		int ASize = 0;
		byte[] Buf = null;
		Response.Save(ref Buf, 0, ref ASize);
		SBUtils.__Global.SetLength(ref Buf, ASize);
		Response.Save(ref Buf, 0, ref ASize);

		// The digest is recomputed with the algorithm stored by Import or LoadFromTag, so it is
		// comparable to FHashValue.
		TElHashFunction Hash = new TElHashFunction(FOCSPHash.FHashAlgorithm, (TElCustomCryptoProvider)null);
		byte[] Dig;
		try
		{
			Hash.Update(Buf, 0, ASize);
			Dig = Hash.Finish();
		}
		finally
		{
			object tempObject = Hash;
			SBUtils.__Global.FreeAndNil(ref tempObject);
			Hash = (TElHashFunction)(tempObject);
		}
		result = SBUtils.__Global.CompareContent(FOCSPHash.FHashValue, Dig);
	}
	else
	{
		result = false;
	}
	return result;
}

public TElCMSOCSPIdentifier OCSPIdentifier
{
	get {
		return FOCSPIdentifier;
	}
}

public TElCMSHash OCSPHash
{
	get {
		return FOCSPHash;
	}
}

}

}

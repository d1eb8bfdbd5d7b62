/*
 * Answers OCSP requests: ProcessRequest decodes a request given as base64 or DER, and
 * ReadRequestFromASN1 walks its ASN.1 tree. For each certificate entry, the OnCertificateCheck
 * handler supplies a status, which AddToReply encodes into FCertReplies. Parsing also records the
 * nonce, the byte range of the signed request body, and any signature and certificates;
 * ValidateSignature uses these when the request is signed. The reply is built from the single
 * responses and the nonce and signed by CalculateSignature with the first storage certificate that
 * holds a private key, optionally followed by the encoded signing certificates. The per-request
 * fields are reset at the start of each ProcessRequest call, so one instance handles one request
 * at a time.
 */
using System;
using System.Collections.Generic;

namespace SBOCSPServer
{
	using SBOCSPCommon;
	using SBCustomCertStorage;
	using SBASN1Tree;
	using SBUtils;
	using QUABELIO;
	using SBPublicKeyCrypto;
	using System.ComponentModel;
	using SBRDN;
	using SBX509Ext;
	using SBX509;






	///  OCSP server component
  [ToolboxItem(true)]
  public class TElOCSPServer : TElOCSPClass
  {
    /// <summary>
    /// Filled from the certificates carried in a request's signature; it is cleared before each
    /// request and read by ValidateSignature.
    /// </summary>
    private SBCustomCertStorage.TElMemoryCertStorage FRequestCertificates;
    protected TSBCertificateOCSPCheckEvent FOnCertificateCheck;
    protected TSBOCSPSignatureValidateEvent FOnSignatureValidate;
    protected short FResponderIdType;
    protected byte[] FNonce;
    /// <summary>
    /// Content of the most recently parsed CertID, saved without its SEQUENCE header; AddToReply
    /// wraps it in a SEQUENCE again.
    /// </summary>
    protected byte[] FCertIDdata;
    /// <summary>
    /// Encoded single responses, one appended per request entry; emptied both before and after each
    /// ProcessRequest run.
    /// </summary>
    protected byte[][] FCertReplies;
    protected byte[] FSigAlgorithm;
    protected byte[] FSigValue;
    /// <summary>
    /// Position and size of the tbsRequest element inside the decoded request buffer;
    /// ProcessRequest copies that range into FTBS for signature checking.
    /// </summary>
    protected int FTBSOffset;
    protected int FTBSSize;
    protected byte[] FTBS;
    protected byte[] FSignatureValue;
    protected byte[] FSignatureAlg;
    protected bool FSignatureRequired;
    protected System.DateTime FProducedAt;
    /// <summary>
    /// Signs r with the certificate's RSA key material using PKCS#1 with the algorithm prefix, on a
    /// fresh key object so the certificate's own key material is not attached to the crypto object.
    /// </summary>
    protected byte[] CalculateSignature(byte[] r, SBX509.TElX509Certificate Cert)
    {
      SBPublicKeyCrypto.TElRSAPublicKeyCrypto akp;
      SBPublicKeyCrypto.TElRSAKeyMaterial ami;
      int ij0;
      akp = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto();
      ami = new SBPublicKeyCrypto.TElRSAKeyMaterial();
      ami.Assign(Cert.KeyMaterial);
      akp.KeyMaterial = ami;
      akp.CryptoType = SBPublicKeyCrypto.TSBRSAPublicKeyCryptoType.rsapktPKCS1;
      akp.UseAlgorithmPrefix = true;
      ij0 = 0;
      byte[] ret0 = null;
      // The first SignDetached call passes an empty buffer and size 0 and leaves in ij0 the length
      // to allocate; the second call writes the signature into the buffer resized to that length.
      akp.SignDetached(r, 0, r != null ? r.Length : 0, ref ret0, 0, ref ij0);
      SBUtils.__Global.SetLength(ref ret0, ij0);
      akp.SignDetached(r, 0, r != null ? r.Length : 0, ref ret0, 0, ref ij0);
      return ret0;
    }

    /// <summary>
    /// Encodes every certificate in SigningCertStorage and wraps them in one SEQUENCE for the
    /// reply's [0] certificate field.
    /// </summary>
    protected byte[] WriteCertificates()
    {
      byte[][] arr;
      SBX509.TElX509Certificate Cert;
      int l;
      byte[] buf = null;
      arr = new byte[][] {};
      SBUtils.__Global.SetLength(ref arr, SigningCertStorage.Count);
      for (var i = 0; i < SigningCertStorage.Count; i++)
      {
        Cert = SigningCertStorage[i];
        // SaveToBuffer is called twice: with size 0 it reports the length, then it writes into the
        // resized buffer. The clone is kept because buf is reused for the next certificate.
        l = 0;
        SBUtils.__Global.SetLength(ref buf, l);
        Cert.SaveToBuffer(ref buf, ref l);
        SBUtils.__Global.SetLength(ref buf, l);
        Cert.SaveToBuffer(ref buf, ref l);
        arr[i] = SBUtils.__Global.CloneBuffer(buf);
      }

      return QUABELIO.__Global.WriteSequence(arr);
    }

    /// <summary>
    /// Checks the request signature over FTBS, using RSA and the algorithm parsed from the request,
    /// then lets OnSignatureValidate override the outcome. Without a certificate the result is
    /// false unless that handler sets it to true.
    /// </summary>
    protected bool ValidateSignature()
    {
      bool ret = false;
      SBX509.TElX509Certificate Cert;
      Cert = null;
      if (RequestCertificates.Count > 0)
      {
        // With one certificate, no chains, or a first chain value of -1, the first certificate is
        // used. Otherwise the first chain value is taken as an index: for example, two
        // certificates with get_Chains(0) = 1 select RequestCertificates[1].
        if (RequestCertificates.Count == 1 || RequestCertificates.ChainCount == 0 || RequestCertificates.get_Chains(0) == -1)
        {
          Cert = RequestCertificates[0];
        }
        else
        {
          Cert = RequestCertificates[RequestCertificates.get_Chains(0)];
        }
      }
      else if (FOnCertificateNeeded != null)
      {
        // When the request carried no certificates, the handler may supply one through its ref
        // argument.
        FOnCertificateNeeded(this, ref Cert);
      }

      if (Cert != null)
        {
          SBPublicKeyCrypto.TElRSAPublicKeyCrypto akp;
          SBPublicKeyCrypto.TElRSAKeyMaterial ami;
          object obj;
          akp = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(FSignatureAlg);
          try
          {
            ami = new SBPublicKeyCrypto.TElRSAKeyMaterial();
            try
            {
              ami.Assign(Cert.KeyMaterial);
              akp.KeyMaterial = ami;
              akp.UseAlgorithmPrefix = true;
              akp.InputIsHash = false;
              ret = akp.VerifyDetached(FTBS, 0, FTBS != null ? FTBS.Length : 0, FSignatureValue, 0, FSignatureValue != null ? FSignatureValue.Length : 0) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
            }
            finally
            {
              obj = ami;
              SBUtils.__Global.FreeAndNil(ref obj);
              ami = obj as SBPublicKeyCrypto.TElRSAKeyMaterial;
            }
          }
          finally
          {
            obj = akp;
            SBUtils.__Global.FreeAndNil(ref obj);
            akp = obj as SBPublicKeyCrypto.TElRSAPublicKeyCrypto;
          }
        }

      // This runs even when no certificate was found, so the handler receives false and may still
      // accept the request.
      if (FOnSignatureValidate != null)
        FOnSignatureValidate(this, ref ret);

      return ret;
    }

    /// <summary>
    /// Frees the request certificate storage and the reply list; the base call then frees the
    /// requestor name and sets FDisposed.
    /// </summary>
    protected override void Dispose(bool Disposing)
    {
      if (!FDisposed)
      {
        try
        {
          if (Disposing)
          {
            object aa1 = FRequestCertificates;
            SBUtils.__Global.FreeAndNil(ref aa1);
            FRequestCertificates = aa1 as SBCustomCertStorage.TElMemoryCertStorage;
            aa1 = FCertReplies;
            SBUtils.__Global.FreeAndNil(ref aa1);
            FCertReplies = aa1 as byte[][];
          }

        }
        finally
        {
          base.Dispose(Disposing);
        }
      }
    }

    /// <summary>
    /// Appends one encoded single response built from FCertIDdata, so it must run right after the
    /// matching CertID is parsed. CertStatus 0 writes an empty [0] primitive, 1 writes the revoked
    /// info, and any other value writes an empty [2] primitive. thisUpdate follows, then nextUpdate
    /// inside an explicit tag.
    /// </summary>
    protected void AddToReply(int CertID, ref short CertStatus, ref int Reason, ref System.DateTime RevocationTime, ref System.DateTime ThisUpdate, ref System.DateTime NextUpdate)
    {
      byte[][] tbsr;
      byte[] certStatus = null;
      tbsr = new byte[][] {};
      SBUtils.__Global.SetLength(ref tbsr, 3);
      tbsr[0] = QUABELIO.__Global.WritePrimitive(48, FCertIDdata);
      if (CertStatus == 0)
      {
        SBUtils.__Global.SetLength(ref certStatus, 0);
        tbsr[1] = QUABELIO.__Global.WritePrimitive(128, certStatus);
      }
      else if (CertStatus == 1)
      {
        tbsr[1] = WriteRevokedInfo(RevocationTime, Reason);
      }
      else
      {
        SBUtils.__Global.SetLength(ref certStatus, 0);
        tbsr[1] = QUABELIO.__Global.WritePrimitive(130, certStatus);
      }

      tbsr[2] = QUABELIO.__Global.WriteGeneralizedTime(ThisUpdate);
      SBUtils.__Global.SetLength(ref tbsr, 4);
      tbsr[3] = QUABELIO.__Global.WriteExplicit(QUABELIO.__Global.WriteGeneralizedTime(NextUpdate));
      // Growing the array by one keeps earlier replies in request order; the new SEQUENCE goes
      // into the last slot.
      SBUtils.__Global.SetLength(ref FCertReplies, (FCertReplies != null ? FCertReplies.Length : 0) + 1);
      FCertReplies[(FCertReplies != null ? FCertReplies.Length : 0) - 1] = QUABELIO.__Global.WriteSequence(tbsr);
    }

    /// <summary>
    /// Walks the request tree and calls RaiseParseError, which throws, on any structural mismatch.
    /// It expects exactly one top-level SEQUENCE holding tbsRequest plus at most one more element,
    /// the optional signature.
    /// </summary>
    protected void ReadRequestFromASN1(byte[] Request)
    {
      SBASN1Tree.TElASN1ConstrainedTag atag, outer, tbs, extensions, req;
      int i, iCount, j, k, kCount;
      int tbsVersion;

      byte[] hashAlgoOId = null, serialNumber = null, issuerNameHash = null, issuerKeyHash = null;
      byte[] hashAlgoParams = null;
      short certStatus = 0;
      int revocationReason = 0;
      System.DateTime revocationTime = default(System.DateTime), thisUpdate = default(System.DateTime), nextUpdate = default(System.DateTime);
      int l;
      SBASN1Tree.TElASN1ConstrainedTag extTag, tagSet;
      byte[] foundOId = null;
      byte[] nonceData = null;
      SBX509.TElX509Certificate signingCert;
      int lCount;
      byte[] sigData = null;
      object obj;
      atag = new SBASN1Tree.TElASN1ConstrainedTag();
      try
      {
        if (!atag.LoadFromBuffer(Request, 0, Request != null ? Request.Length : 0))
          RaiseParseError();

        if (atag.Count != 1 || !atag.GetField(0).CheckType(48, true))
          RaiseParseError();

        tbs = atag.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
        outer = tbs;
        if (tbs.Count < 1 || tbs.Count > 2)
          RaiseParseError();

        if (!tbs.GetField(0).CheckType(48, true))
          RaiseParseError();

        req = tbs.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
        i = 0;
        if (i >= req.Count)
          RaiseParseError();

        // The position of the whole tbsRequest element is recorded before its fields are read,
        // because the signature covers exactly those bytes.
        FTBSOffset = (int)req.TagOffset;
        FTBSSize = (int)req.TagSize;
        // Optional [0] version: when it has one field, that field must be INTEGER 0; with any
        // other field count it is skipped without checks.
        if (req.GetField(i).CheckType(160, true))
        {
          tbs = req.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag;
          if (tbs.Count == 1)
          {
            if (!tbs.GetField(0).CheckType(2, false))
              RaiseParseError();

            tbsVersion = SBASN1Tree.__Global.ASN1ReadInteger(tbs.GetField(0) as SBASN1Tree.TElASN1SimpleTag);
            if (tbsVersion != 0)
              RaiseParseError();
          }

          i += 1;
        }

        if (i >= req.Count)
          RaiseParseError();

        // Optional [1] requestor name with exactly one field, loaded into the inherited
        // RequestorName.
        if (req.GetField(i).CheckType(161, true))
        {
          tbs = req.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag;
          if (tbs.Count != 1)
            RaiseParseError();

          FRequestorName.LoadFromTag(tbs.GetField(0));
          i += 1;
        }

        if (i >= req.Count)
          RaiseParseError();

        // The request list is required. Each entry must be a SEQUENCE with one or two fields; when
        // its first field is a SEQUENCE, it must be the four-field CertID of hash algorithm,
        // issuer name hash, issuer key hash and serial number.
        if (req.GetField(i).CheckType(48, true))
        {
          tbs = req.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag;
          iCount = tbs.Count - 1;
          for (j = 0; j <= iCount; j++)
          {
            if (tbs.GetField(j).CheckType(48, true))
            {
              extTag = tbs.GetField(j) as SBASN1Tree.TElASN1ConstrainedTag;
              if (extTag.Count < 1 || extTag.Count > 2)
                RaiseParseError();

              if (extTag.GetField(0).CheckType(48, true))
              {
                tagSet = extTag.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
                if (tagSet.Count != 4)
                  RaiseParseError();

                // With WriteHeader false only the CertID content is saved, using the same
                // size-then-write pattern as elsewhere.
                tagSet.WriteHeader = false;
                l = 0;
                tagSet.SaveToBuffer(ref FCertIDdata, ref l);
                SBUtils.__Global.SetLength(ref FCertIDdata, l);
                tagSet.SaveToBuffer(ref FCertIDdata, ref l);
                SBUtils.__Global.SetLength(ref FCertIDdata, l);
                if (SBPKCS7.__Global.ProcessAlgorithmIdentifier(tagSet.GetField(0), ref hashAlgoOId, ref hashAlgoParams, false) != 0)
                  RaiseParseError();

                if (!tagSet.GetField(1).CheckType(4, false) || !tagSet.GetField(2).CheckType(4, false) || !tagSet.GetField(3).CheckType(2, false))
                  RaiseParseError();

                issuerNameHash = (tagSet.GetField(1) as SBASN1Tree.TElASN1SimpleTag).Content;
                issuerKeyHash = (tagSet.GetField(2) as SBASN1Tree.TElASN1SimpleTag).Content;
                serialNumber = (tagSet.GetField(3) as SBASN1Tree.TElASN1SimpleTag).Content;
              }

              // certStatus and the other by-ref values are declared once outside the loop, so from
              // the second entry on the handler starts from the values the previous call left.
              if (FOnCertificateCheck != null)
                FOnCertificateCheck(this, hashAlgoOId, issuerNameHash, issuerKeyHash, serialNumber, ref certStatus, ref revocationReason, ref revocationTime, ref thisUpdate, ref nextUpdate);

              AddToReply(j, ref certStatus, ref revocationReason, ref revocationTime, ref thisUpdate, ref nextUpdate);
            }
            else
              RaiseParseError();
          }

          i += 1;
        }
        else
          RaiseParseError();

        // Optional [2] extensions. Within each extension the OID and the BOOLEAN critical flag may
        // each be absent; an OCTET STRING value is copied into FNonce only when the OID matches
        // SB_OCSP_OID_NONCE.
        if (i < req.Count && req.GetField(i).CheckType(162, true))
        {
          tbs = req.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag;
          if (tbs.Count == 1 && tbs.GetField(0).CheckType(48, true))
          {
            tbs = tbs.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
            kCount = tbs.Count - 1;
            for (j = 0; j <= kCount; j++)
            {
              if (tbs.GetField(j).CheckType(48, true))
              {
                extensions = tbs.GetField(j) as SBASN1Tree.TElASN1ConstrainedTag;
                k = 0;
                if (k >= extensions.Count)
                  RaiseParseError();

                if (extensions.GetField(k).CheckType(6, false))
                {
                  foundOId = (extensions.GetField(k) as SBASN1Tree.TElASN1SimpleTag).Content;
                  k += 1;
                }

                if (k >= extensions.Count)
                  RaiseParseError();

                if (extensions.GetField(k).CheckType(1, false))
                  k += 1;

                if (k >= extensions.Count)
                  RaiseParseError();

                if (extensions.GetField(k).CheckType(4, false))
                  nonceData = (extensions.GetField(k) as SBASN1Tree.TElASN1SimpleTag).Content;

                if (SBUtils.__Global.CompareContent(foundOId, SBOCSPCommon.__Global.SB_OCSP_OID_NONCE))
                  FNonce = SBUtils.__Global.CloneBuffer(nonceData);
              }
            }
          }
          else
            RaiseParseError();
        }

        // Optional signature: [0] wrapping a SEQUENCE of algorithm identifier, BIT STRING value
        // and an optional [0] list of certificates.
        if (outer.Count == 2 && outer.GetField(1).CheckType(160, true))
        {
          if ((outer.GetField(1) as SBASN1Tree.TElASN1ConstrainedTag).GetField(0).CheckType(48, true))
          {
            tbs = (outer.GetField(1) as SBASN1Tree.TElASN1ConstrainedTag).GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;
            if (tbs.Count < 2)
              RaiseParseError();

            if (SBPKCS7.__Global.ProcessAlgorithmIdentifier(tbs.GetField(0), ref FSignatureAlg, ref hashAlgoParams, false) != 0)
              RaiseParseError();

            if (tbs.GetField(1).CheckType(3, false))
              FSignatureValue = (tbs.GetField(1) as SBASN1Tree.TElASN1SimpleTag).Content;
            else
              RaiseParseError();

            if (tbs.Count == 3 && tbs.GetField(2).CheckType(160, true))
            {
              extensions = tbs.GetField(2) as SBASN1Tree.TElASN1ConstrainedTag;
              if (extensions.Count == 1 && extensions.GetField(0).CheckType(48, true))
              {
                extensions = extensions.GetField(0) as SBASN1Tree.TElASN1ConstrainedTag;

                signingCert = new SBX509.TElX509Certificate();
                try
                {
                  lCount = extensions.Count - 1;
                  for (j = 0; j <= lCount; j++)
                  {
                    // Each certificate element is re-encoded and loaded into the same certificate
                    // object before it is added to FRequestCertificates; that object is freed
                    // after the loop.
                    l = 0;
                    extensions.GetField(j).SaveToBuffer(ref sigData, ref l);
                    SBUtils.__Global.SetLength(ref sigData, l);
                    extensions.GetField(j).SaveToBuffer(ref sigData, ref l);
                    signingCert.LoadFromBuffer(sigData, 0, l);
                    FRequestCertificates.Add(signingCert, true);
                  }
                }
                finally
                {
                  obj = signingCert;
                  SBUtils.__Global.FreeAndNil(ref obj);
                  signingCert = obj as SBX509.TElX509Certificate;
                }
              }
              else
                RaiseParseError();
            }
          }
          else
            RaiseParseError();
        }
      }
      finally
      {
        // The parsed tree is freed both on success and when a parse error is thrown.
        obj = atag;
        SBUtils.__Global.FreeAndNil(ref obj);
        atag = obj as SBASN1Tree.TElASN1ConstrainedTag;
      }
    }

    public TElOCSPServer(System.ComponentModel.Component Owner) : base(Owner)
    {
      // Certificates are included in replies by default, unsigned requests are accepted, and
      // ProducedAt starts at the OLE Automation zero value.
      FIncludeCertificates = true;
      FRequestCertificates = new SBCustomCertStorage.TElMemoryCertStorage();
      FSignatureRequired = false;
      FProducedAt = DateTime.FromOADate(0);
    }

    public TElOCSPServer() : this(null)
    {
    }

    ///  <p>The procedure decodes an OCSP request and produces an OCSP response to present
    ///  to the client.</p>
    ///  <param name="Request">Request to the server.</param>
    ///  <param name="Reply">The server's response.</param>
    ///  <remarks>
    ///  <p>The <b>Request</b> parameter can be in DER or base64 format. Base64 content is
    ///  detected automatically.</p>
    ///  </remarks>
    public int ProcessRequest(byte[] Request, ref byte[] Reply)
    {




      int length;
      SBX509.TElX509Certificate Cert;
      byte[] r = null;
      byte[] req = Request;
      int tmp;
      // length starts at the input size and receives the decoded size. r is allocated at the input
      // size because base64 output is never longer than its input.
      length = Request != null ? Request.Length : 0;
      if (SBPEM.__Global.IsBase64UnicodeSequence(Request))
      {
        SBUtils.__Global.SetLength(ref r, Request != null ? Request.Length : 0);
        SBUtils.__Global.Base64UnicodeDecode(Request, ref r, ref length);
        SBUtils.__Global.SetLength(ref r, length);
      }
      else if (SBPEM.__Global.IsBase64Sequence(Request))
      {
        SBUtils.__Global.SetLength(ref r, Request != null ? Request.Length : 0);
        SBUtils.__Global.Base64Decode(Request, ref r, ref length);
        SBUtils.__Global.SetLength(ref r, length);
      }
      else
        r = req;

      try
      {
        // These early checks return a code without assigning Reply.
        if (SigningCertStorage == null)
          return 79873;

        if (FOnCertificateCheck == null)
          return 79876;

        if ((r != null ? r.Length : 0) == 0)
          return 79875;

        Cert = null;
        // The first certificate in SigningCertStorage that has a private key signs the reply: with
        // storage [A without key, B with key, C with key], B is used.
        for (int i = 0; i < SigningCertStorage.Count; i++)
        {
          if (SigningCertStorage[i].PrivateKeyExists)
          {
            Cert = SigningCertStorage[i];
            break;
          }
        }

        if (Cert == null)
          return 79873;

        // Clears the per-request state left by any earlier call before parsing starts.
        SBUtils.__Global.SetLength(ref FCertReplies, 0);
        SBUtils.__Global.SetLength(ref FNonce, 0);
        FRequestCertificates.Clear();
        SBUtils.__Global.SetLength(ref FSignatureValue, 0);
        try
        {
          ReadRequestFromASN1(r);
          SBUtils.__Global.SetLength(ref FTBS, FTBSSize);
          // FTBS receives the exact tbsRequest bytes from the decoded buffer, using the position
          // recorded during parsing.
          SBUtils.__Global.Move(r, FTBSOffset, FTBS, 0, FTBSSize);
          // A signature that is present must verify, while a missing one is rejected only when
          // SignatureRequired is set; both cases reply with WriteResponse(6) and return 79879.
          if ((FSignatureValue != null ? FSignatureValue.Length : 0) > 0)
          {
            if (!ValidateSignature())
            {
              Reply = __Global.WriteResponse(6, null);
              return 79879;
            }
          }
          else if (FSignatureRequired)
          {
            Reply = __Global.WriteResponse(6, null);
            return 79879;
          }

          var resp = new byte[3][];
          // ResponderIdType 0 identifies the responder by the [1] subject name; any other value
          // uses [2] with the hash of the signing certificate's public key.
          if (ResponderIdType == 0)
            resp[0] = QUABELIO.__Global.WritePrimitive(161, __Global.WriteName(Cert.SubjectRDN));
          else
            resp[0] = QUABELIO.__Global.WritePrimitive(162, QUABELIO.__Global.WriteOctetString(__Global.publicKeyHash(Cert)));

          // The produced time written here is the current local time.
          resp[1] = QUABELIO.__Global.WriteGeneralizedTime(System.DateTime.Now);
          resp[2] = QUABELIO.__Global.WriteSequence(FCertReplies);
          // The nonce is written back in [1] only when the request carried one.
          if ((FNonce != null ? FNonce.Length : 0) > 0)
          {
            SBUtils.__Global.SetLength(ref resp, 4);
            resp[3] = QUABELIO.__Global.WritePrimitive(161, __Global.WriteNonce(FNonce));
          }

          // resp is reused: after the response data is encoded, the array is resized to three or
          // four slots for the signed structure.
          var tbsresp = QUABELIO.__Global.WriteSequence(resp);
          if (IncludeCertificates)
            SBUtils.__Global.SetLength(ref resp, 4);
          else
            SBUtils.__Global.SetLength(ref resp, 3);
          resp[0] = tbsresp;
          resp[1] = __Global.WriteHashAlgorithm();
          // The signature covers the encoded response data and is made with the signing
          // certificate's key; the optional certificate list goes in [0].
          resp[2] = QUABELIO.__Global.WriteBitString(CalculateSignature(tbsresp, Cert));
          if (IncludeCertificates)
            resp[3] = QUABELIO.__Global.WritePrimitive(160, WriteCertificates());

          tbsresp = QUABELIO.__Global.WriteSequence(resp);
          Reply = __Global.WriteResponse(0, tbsresp);
          tmp = 0;
        }
        catch (Exception)
        {
          SBUtils.__Global.SetLength(ref r, 0);
          Reply = __Global.WriteResponse(1, r);
          tmp = 79875;
        }

        // Clearing the replies after each run keeps the encoded responses from carrying over into
        // the next request.
        SBUtils.__Global.SetLength(ref FCertReplies, 0);
        return tmp;
      }
      catch (EOCSPParseError E)
      {
        // An EOCSPParseError that reaches this handler gives a WriteResponse(2) reply and returns
        // the error's own code.
        Reply = __Global.WriteResponse(2, null);
        return E.ErrorCode;
      }
    }

    ///  <p>Selects whether the responder ID is written as the signer's name (0)
    ///  or as the hash of its public key.</p>
    public short ResponderIdType
    {
      set
      {
        FResponderIdType = value;
      }

      get
      {
        return FResponderIdType;
      }
    }

    ///  <p>Contains the certificates included in the client's request.</p>
    public SBCustomCertStorage.TElMemoryCertStorage RequestCertificates
    {
      get
      {
        return FRequestCertificates;
      }
    }

    public System.DateTime ProducedAt
    {
      set
      {
        FProducedAt = value;
      }

      get
      {
        return FProducedAt;
      }
    }

    ///  <p>Determines whether client request signature is required.</p>
    public bool SignatureRequired
    {
      set
      {
        FSignatureRequired = value;
      }

      get
      {
        return FSignatureRequired;
      }
    }

    public event TSBCertificateOCSPCheckEvent OnCertificateCheck
    {
      add
      {
        FOnCertificateCheck = (TSBCertificateOCSPCheckEvent)Delegate.Combine(FOnCertificateCheck, value);
      }

      remove
      {
        FOnCertificateCheck = (TSBCertificateOCSPCheckEvent)Delegate.Remove(FOnCertificateCheck, value);
      }
    }

    public event TSBOCSPSignatureValidateEvent OnSignatureValidate
    {
      add
      {
        FOnSignatureValidate = (TSBOCSPSignatureValidateEvent)Delegate.Combine(FOnSignatureValidate, value);
      }

      remove
      {
        FOnSignatureValidate = (TSBOCSPSignatureValidateEvent)Delegate.Remove(FOnSignatureValidate, value);
      }
    }






























    /// <summary>
    /// Encodes a revoked status as [1] holding the revocation time and, when Reason is above 1, the
    /// value from ReasonFlagToEnum written as ENUMERATED (tag 10) inside [0].
    /// </summary>
    private byte[] WriteRevokedInfo(System.DateTime RevocationTime, int Reason)
    {
      byte[][] revokedInfo;
      byte[] reasonData = null;
      revokedInfo = new byte[][] { null };
      SBUtils.__Global.SetLength(ref revokedInfo, 1);
      revokedInfo[0] = QUABELIO.__Global.WriteGeneralizedTime(RevocationTime);
      if (Reason > 1)
      {
        SBUtils.__Global.SetLength(ref reasonData, 3);
        reasonData = QUABELIO.__Global.WriteInteger(SBOCSPCommon.__Global.ReasonFlagToEnum(Reason), 10);
        SBUtils.__Global.SetLength(ref revokedInfo, 2);
        revokedInfo[1] = QUABELIO.__Global.WritePrimitive(160, reasonData);
      }

      return QUABELIO.__Global.WritePrimitiveSeq(161, revokedInfo);
    }

    /// <summary>
    /// Throws EElOCSPError with an empty message; within ProcessRequest the general handler turns
    /// it into an error reply.
    /// </summary>
    private void RaiseParseError()
    {
      throw new EElOCSPError("");
    }
  }
}

/*
 * Builds replies for a time-stamp server from a DER request that may arrive raw or Base64-encoded.
 * ProcessRequest parses either an Authenticode time-stamp request or a TimeStampReq, and copies
 * the parts it needs into the protected fields and FTSPInfo. CreateReply reads those fields, so it
 * must run after a successful ProcessRequest. For Authenticode it signs the received blob and
 * returns it Base64-encoded. Otherwise it signs a TSTInfo built by CreateTSTInfo and wraps the
 * token with a PKIStatusInfo.
 */
using System;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Collections;
using System.ComponentModel;

using SBUtils;
using SBPKCS7;
using SBPKCS7Utils;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBTSPCommon;
using SBMessages;
using SBCustomCertStorage;
using System.Security.Cryptography;

using static SBUtils.__Global;
using static QUABELIO.__Global;
using static SBASN1Tree.__Global;
using static SBConstants.__Global;
using static SBPKCS7.__Global;
using static SBMessages.__Global;
using static SBTSPCommon.__Global;
using static SBPEM.__Global;
using ASN1 = SBASN1.__Global;

namespace SBTSPServer
{
	/// <summary>
	/// Base server that holds the per-request state shared by parsing and reply building, plus the
	/// signer and the certificate store used to sign.
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	[ToolboxItem(false)]
	public class TElCustomTSPServer : TElTSPClass
	{
		protected TElMessageSigner FSigner;
		protected bool             FCertReq;
		/// <summary>
		/// Full DER encoding of the request's MessageImprint, copied byte for byte into the
		/// TSTInfo.
		/// </summary>
		protected Byte[] FMessageImprint;
		/// <summary>
		/// Request policy already wrapped as a DER OBJECT IDENTIFIER; cleared for each
		/// non-Authenticode request, and left empty when the request has none.
		/// </summary>
		protected Byte[] FReqPolicy;
		protected Byte[] FDefaultPolicy;
		/// <summary>
		/// Set only when the request carried a nonce; the nonce content bytes are kept in
		/// FTSPInfo.FNonce.
		/// </summary>
		protected bool             FIncludeNonce;
		protected int              FPKIFailureInfo;
		protected TElServerTSPInfo FTSPInfo;
		protected TElMemoryCertStorage FCertificates;
		protected bool             FIsAuthenticode;
		/// <summary>
		/// Content of the OCTET STRING inside an Authenticode request; this is the data signed
		/// directly in the Authenticode reply.
		/// </summary>
		protected Byte[] FAuthenticodeBinary;
		
		/// <summary>
		/// Response has the following representation:
		/// 
		/// Response :: = Sequence { 
		/// status PKIStatusInfo, 
		/// timeStampToken TimeStampToken OPTIONAL }
		/// 
		/// PKIStatusInfo    ::= Sequence { 
		/// status INTEGER,
		/// failInfo BitString }
		/// </summary>
		protected bool CreateReply(int ServerResult, int FailureInfo, ref Byte[] Reply)
		{
			// Every early return below yields false; only the final statement returns true.
			bool result = false;
			
			//message id-ct-TSTInfo
			ArrayList SeqArray;
			byte[] Attr;
			byte[] TSTInfo;
			// The signer uses whatever store is assigned through Certificates, so that store must
			// be set before a reply is built.
			FSigner.CertStorage = Certificates;
			if(FIsAuthenticode)
			{
				FSigner.IncludeCertificates = true;
				// The Authenticode reply carries exactly two signed attributes: content type
				// "data" and the signing time as UTCTime.
				FSigner.AuthenticatedAttributes.Count = 2;
				FSigner.AuthenticatedAttributes[0] = SB_OID_CONTENT_TYPE;
				FSigner.AuthenticatedAttributes.get_Values(0).Add(ASN1.WriteOID(SB_OID_PKCS7_DATA));
				FSigner.AuthenticatedAttributes[1] = SB_OID_SIGNING_TIME;
				FSigner.AuthenticatedAttributes.get_Values(1).Add(ASN1.WriteUTCTime(SBUtils.__Global.DateTimeToUTCTime(FTSPInfo.Time)));
				int outsz = 0;
				// A single Sign call here; a nonzero result leaves Reply empty, and the Base64
				// step below is then skipped.
				int res = FSigner.Sign(FAuthenticodeBinary, ref Reply, ref outsz, false);
				if (res == 0)
				{
					SetLength(ref Reply, outsz);
				}
				else
				{
					SetLength(ref Reply, 0);
				}
				if ((Reply != null ? Reply.Length : 0) > 0)
				{
					// The signed blob is sent as Base64 text with a trailing CRLF rather than as
					// raw DER.
					Reply = BytesOfString(Base64EncodeString(StringOfBytes(Reply), true) + "\r\n");
				}
			}
			else
			{
				FSigner.IncludeCertificates = FCertReq;
				FSigner.HashAlgorithm = FTSPInfo.FHashAlgorithm;
				FSigner.UseUndefSize = false;
				FSigner.ContentType = SB_OID_TSTINFO;
				FSigner.AuthenticatedAttributes.Count = 2;
				TElPKCS7Attributes Attrs = FSigner.AuthenticatedAttributes;
				Attrs[0] = SB_OID_CONTENT_TYPE;
				// Hand-encodes the content-type value as the OBJECT IDENTIFIER tag, one length
				// byte taken from the OID length, then the OID bytes.
				Attr = (byte[])((TBufferTypeConst)(char)SB_ASN1_OBJECT + (TBufferTypeConst)(char)SB_OID_TSTINFO.Length() + SB_OID_TSTINFO);
				Attrs.get_Values(0).Add(Attr);
				Attrs[1] = SB_OID_SIGNING_TIME;
				// Times from 1950 up to before 2050 use UTCTime (tag 23); all other times use
				// GeneralizedTime (tag 24). For example, 2049-12-31 gives UTCTime and 2050-01-01
				// gives GeneralizedTime.
				if ((FTSPInfo.Time >= new DateTime(2050, 1, 1)) || (FTSPInfo.Time < new DateTime(1950, 1, 1)))
				{
					Attr = BytesOfString(SBUtils.__Global.DateTimeToGeneralizedTime(FTSPInfo.Time));
					Attr = FormatAttributeValue(24, Attr);
				}
				else
				{
					Attr = BytesOfString(SBUtils.__Global.DateTimeToUTCTime(FTSPInfo.Time));
					Attr = FormatAttributeValue(23, Attr);
				}
				Attrs.get_Values(1).Add(Attr);
				TSTInfo = CreateTSTInfo();
				//signing tstinfo - first call - get the result size
				SetLength(ref Attr, 0);
				int outsz = 0;
				// Two-pass signing. The first call with an empty buffer must return 0x2004, and
				// outsz then holds the required size. Any other code, including 0, aborts with an
				// empty Reply.
				int retval = FSigner.Sign(TSTInfo, ref Attr, ref outsz, false);
				if (retval == 0x2004)
				{
					//allocating the size we need
					SetLength(ref Attr, outsz);
					// allocated enough space? - here success or error occured
					retval = FSigner.Sign(TSTInfo, ref Attr, ref outsz, false);
					if (retval != 0)
					{
						SetLength(ref Reply, 0);
						return result;
					}
					//Attr length can now be set to ResultLength
					SetLength(ref Attr, outsz);
				}
				else
				{
					SetLength(ref Reply, 0);
					return result;
				}

				//sign - result is not needed - constructing the response
				SeqArray = new ArrayList();
				// 2 is the INTEGER tag, so the status is written as a plain INTEGER.
				SeqArray.Add(ASN1.WriteInteger(ServerResult, 2));
				SeqArray.Add(ASN1.WriteBitString(GetByteArrayFromDWord((uint)FailureInfo)));
				// TSTInfo is reused here to hold the PKIStatusInfo sequence; the signed token
				// stays in Attr.
				TSTInfo = ASN1.WriteSequence(SeqArray);

				//response = Sequence(StatusInfo ; TimeStampToken)
				SeqArray = new ArrayList();
				SeqArray.Add(TSTInfo);
				SeqArray.Add(Attr);
				TSTInfo = ASN1.WriteSequence(SeqArray);
				Reply = TSTInfo;
			}
			return true;
		}

		protected byte[] CreateTSTInfo()
		{
			byte[] Result;
			ArrayList Sequence = null;
			byte[] Accuracy = null;
			if (FTSPInfo.AccuracySet)
			{
				//Accuracy
				Sequence = new ArrayList();
				// Seconds use a plain INTEGER, while milliseconds and microseconds use context
				// tags 0x80 and 0x81 in place of INTEGER.
				Sequence.Add(ASN1.WriteInteger(FTSPInfo.FAccuracySec, ASN1.SB_ASN1_INTEGER));
				Sequence.Add(ASN1.WriteInteger(FTSPInfo.FAccuracyMilli, (byte)0x80));
				Sequence.Add(ASN1.WriteInteger(FTSPInfo.FAccuracyMicro, (byte)0x81));
				Accuracy = ASN1.WriteSequence(Sequence);
			}
			Sequence = new ArrayList();
			// Field order follows TSTInfo: version 1, policy, imprint, serial, genTime, then
			// optional accuracy, nonce and TSA name.
			Sequence.Add(ASN1.WriteInteger(1, ASN1.SB_ASN1_INTEGER));
			// A policy taken from the request is already DER-encoded; otherwise the default policy
			// bytes are wrapped as an OID.
			if ((FReqPolicy != null ? FReqPolicy.Length : 0) > 0)
				Sequence.Add(FReqPolicy);
			else
				Sequence.Add(ASN1.WritePrimitive(ASN1.SB_ASN1_OBJECT, FDefaultPolicy));

			Sequence.Add(FMessageImprint);
			byte[] _temp_0 = FTSPInfo.FSerialNumber;
			Sequence.Add(ASN1.WriteInteger(_temp_0, ASN1.SB_ASN1_INTEGER));
			Sequence.Add(ASN1.WriteGeneralizedTime(FTSPInfo.Time));
			if (FTSPInfo.AccuracySet)
				Sequence.Add(Accuracy);
			if (FIncludeNonce)
				Sequence.Add(ASN1.WritePrimitive(ASN1.SB_ASN1_INTEGER, FTSPInfo.FNonce));
			if (FTSPInfo.TSAName != null && FTSPInfo.TSANameSet)
			{
				TElASN1SimpleTag GeneralName = new TElASN1SimpleTag();
				FTSPInfo.TSAName.SaveToTag(GeneralName);
				{
					// SaveToBuffer is called twice: first with a zero-length buffer to get the
					// size in I, then again to write into a buffer of that size. Accuracy is
					// reused as scratch space here.
					int I = 0;
					SetLength(ref Accuracy, I);
					GeneralName.SaveToBuffer(ref Accuracy, ref I);
					SetLength(ref Accuracy, I);
					GeneralName.SaveToBuffer(ref Accuracy, ref I);
				}
				// The encoded GeneralName is wrapped in a constructed [0] tag.
				Accuracy = ASN1.WritePrimitive((byte)0xA0, Accuracy);
				Sequence.Add(Accuracy);
				{
					Object _temp_object = GeneralName;
					FreeAndNil(ref _temp_object);
					GeneralName = _temp_object as TElASN1SimpleTag;
				}
			}
			Result = ASN1.WriteSequence(Sequence);
			return Result;
		}

		protected int ProcessRequest(byte[] Request)
		{
			byte[] RequestData = null;
			// l enters the decoders as the buffer capacity and comes back as the decoded length;
			// RequestData is then trimmed to it.
			int l = (!object.ReferenceEquals(Request, null) ? Request.Length : 0);
			if (IsBase64UnicodeSequence(Request))
			{
				SetLength(ref RequestData, Request != null ? Request.Length : 0);
				Base64UnicodeDecode(Request, ref RequestData, ref l);
				SetLength(ref RequestData, l);
			}
			else
			{
				if (IsBase64Sequence(Request))
				{
					SetLength(ref RequestData, Request != null ? Request.Length : 0);
					Base64Decode(Request, ref RequestData, ref l);
					SetLength(ref RequestData, l);
				}
				else
					RequestData = Request;
			}
			
			// Returns -1 on any parse failure or exception and 0 on success.
			int result = -1;
			// These flags are reset so that values from an earlier request do not carry into this
			// one.
			FCertReq = false;
			FIncludeNonce = false;
			try
			{
				TElASN1ConstrainedTag IssueRequest = new TElASN1ConstrainedTag();
				try
				{
					if (!IssueRequest.LoadFromBuffer(RequestData)) return result;
				}
				catch {
					return result;
				}
				if (IssueRequest.Count == 0) return result;

				// The first element of the loaded structure must be the constructed request
				// sequence.
				TElASN1ConstrainedTag Request_ = IssueRequest.GetField(0) as TElASN1ConstrainedTag;
				if (Request_ == null || !Request_.IsConstrained) return result;
				
				//tsp version - should be 1
				//message imprint
				//request policy optional
				//nonce optional
				//certReq optional
				//extensions

				//important real data
				// hashed message imprint
				// certReq
				// nonce
				// policy

				if (Request_.Count < 2) return result;

				//MessageImprint MessageImprint,
				//-- hash algorithm (OID) and hashed value of the data to be
				//-- time-stamped
				//MessageImprint ::= SEQUENCE  {
				//	hashAlgorithm                AlgorithmIdentifier,
				//	hashedMessage                OCTET STRING  }

				//AlgorithmIdentifier  ::=  Sequence  {
				//	algorithm				OBJECT IDENTIFIER,
				//	parameters				ANY DEFINED BY algorithm OPTIONAL  }

				//TimeStampReq ::= SEQUENCE  {
				//	version					INTEGER  { v1(1) },
				//	messageImprint			MessageImprint,
				//	--a hash algorithm OID and the hash value of the data to be
				//	--time-stamped
				//	reqPolicy				TSAPolicyId					OPTIONAL,
				//	nonce					INTEGER						OPTIONAL,
				//	certReq					BOOLEAN						DEFAULT FALSE,
				//	extensions				[0] IMPLICIT Extensions		OPTIONAL  }

				FIsAuthenticode = false;
				// A first field holding the Authenticode time-stamp OID selects the Authenticode
				// layout; any other first field must be the version INTEGER.
				TElASN1SimpleTag inttag = Request_.GetField(0) as TElASN1SimpleTag;
				if (inttag != null && !inttag.IsConstrained && inttag.TagId == SB_ASN1_OBJECT 
					&& CompareContent(inttag.Content, SB_TSP_OID_AUTHENTICODE_TIMESTAMP))
				{
					FIsAuthenticode = true;
				}
				if (FIsAuthenticode)
				{
					TElASN1ConstrainedTag tag1 = Request_.GetField(1) as TElASN1ConstrainedTag;
					if (tag1 == null || !tag1.IsConstrained) return result;
					inttag = tag1.GetField(0) as TElASN1SimpleTag;
					if (inttag == null || inttag.IsConstrained || inttag.TagId != SB_ASN1_OBJECT) return result;
					// Only PKCS#7 data content is accepted. With any other content-type OID,
					// result is still -1 and the request is rejected.
					if (CompareContent(inttag.Content, SB_TSP_OID_PKCS7_DATA))
					{
						tag1 = tag1.GetField(1) as TElASN1ConstrainedTag;
						if (tag1 == null) return result;
						inttag = tag1.GetField(0) as TElASN1SimpleTag;
						if (inttag == null || inttag.IsConstrained || inttag.TagId != SB_ASN1_OCTETSTRING) return result;
						FAuthenticodeBinary = inttag.Content;
						result = 0;
					}
					return result;
				}
				else
				{
					if (inttag == null || inttag.IsConstrained || inttag.TagId != SB_ASN1_INTEGER) return result;
					
					// Only version 1 is accepted.
					if (ASN1ReadInteger(inttag) != 1) return result;
				
					TElASN1ConstrainedTag msgimprint = Request_.GetField(1) as TElASN1ConstrainedTag;
					if (msgimprint == null || !msgimprint.IsConstrained) return result;
					{
						int I = 0;
						SetLength(ref FMessageImprint, I);
						// Same two-pass pattern as in CreateTSTInfo: measure, size the buffer,
						// then write the imprint's full DER.
						msgimprint.SaveToBuffer(ref FMessageImprint, ref I);
						SetLength(ref FMessageImprint, I);
						msgimprint.SaveToBuffer(ref FMessageImprint, ref I);
					}
					msgimprint = msgimprint.GetField(0) as TElASN1ConstrainedTag;
					if (msgimprint == null || !msgimprint.IsConstrained) return result;
					inttag = msgimprint.GetField(0) as TElASN1SimpleTag;
					if (inttag == null || inttag.IsConstrained || inttag.TagId != SB_ASN1_OBJECT) return result;

					// 0xFFFF is treated as an unrecognised hash OID and rejects the request.
					FTSPInfo.FHashAlgorithm = GetHashAlgorithmByOID(inttag.Content);
					if (FTSPInfo.FHashAlgorithm == 0xFFFF) return result;

			
					//reqPolicy
					int I2 = 2;
					SetLength(ref FReqPolicy, 0);
					// Optional fields are matched in a fixed order: policy OID, then nonce
					// INTEGER, then certReq BOOLEAN. I2 advances only past fields that are
					// present. For example, [version, imprint, INTEGER, TRUE] skips the policy,
					// reads the nonce at index 2 and certReq at 3.
					inttag = Request_.GetField(I2) as TElASN1SimpleTag;
					if (inttag != null && inttag.IsConstrained == false && inttag.TagId == SB_ASN1_OBJECT)
					{
						FReqPolicy = ASN1.WritePrimitive(SB_ASN1_OBJECT, inttag.Content);
						I2 = I2 + 1;
						inttag = Request_.GetField(I2) as TElASN1SimpleTag;
					}
				
					if (inttag != null && inttag.IsConstrained == false && inttag.TagId == SB_ASN1_INTEGER)
					{
						FTSPInfo.FNonce = inttag.Content;
						FIncludeNonce = true;
						I2 = I2 + 1;
						inttag = Request_.GetField(I2) as TElASN1SimpleTag;
					}
				
					FCertReq = false;
					if (inttag != null && inttag.IsConstrained == false && inttag.TagId == SB_ASN1_BOOLEAN)
					{
						// The BOOLEAN is read as an integer, and any positive value counts as
						// true.
						FCertReq = ASN1ReadInteger(inttag) > 0;
					}
				}
			}
			catch
			{
				return result;
			}
			return 0;
		}

		protected void SetCertificates(TElMemoryCertStorage Value)
		{
			// Only the reference is stored; the store is not copied, and Dispose does not release
			// it.
			if (FCertificates != Value)
			{
				FCertificates = Value;
			}
		}

		protected override void Dispose(bool Disposing)
		{
			// FDisposed guards against releasing the owned objects twice, and base.Dispose runs
			// even if releasing throws.
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						{
							Object _temp_object = FTSPInfo;
							FreeAndNil(ref _temp_object);
							FTSPInfo = _temp_object as TElServerTSPInfo;
						}
						{
							Object _temp_object = FSigner;
							FreeAndNil(ref _temp_object);
							FSigner = _temp_object as TElMessageSigner;
						}
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		public TElCustomTSPServer(System.ComponentModel.Component Owner)
		{
			// The server owns FTSPInfo and FSigner, and Dispose releases both.
			FTSPInfo = new TElServerTSPInfo();
			FSigner = new TElMessageSigner(null);
			FDisposed = false;
			FDefaultPolicy = (byte[])(TBufferTypeConst)"";
		}

		public TElCustomTSPServer() : this(null)
		{
		}

		public TElServerTSPInfo TSPInfo
		{
			get
			{
				return FTSPInfo;
			}
		}

		public byte[] DefaultPolicy
		{
			get
			{
				return FDefaultPolicy;
			}
			set
			{
				FDefaultPolicy = value;
			}
		}

		/// <summary>
		/// Reflects the most recently processed request.
		/// </summary>
		public bool IsAuthenticode 
		{
			get
			{
				return FIsAuthenticode;
			}
		}
		
		public TElMemoryCertStorage Certificates
		{
			get
			{
				return FCertificates;
			}
			set
			{
				SetCertificates(value);
			}
		}
	}
}

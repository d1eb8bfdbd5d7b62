using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SBASN1Tree;
using SBCRL;
using SBOCSPClient;
using SBUtils;

namespace SBCMS
{
	/// <summary>
	/// Represents a crypo message syntax revocation reference component.
	/// </summary>
		[StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public class TElCMSRevocationRef  : SBUtils.TSBDisposableBase
	{
		private const byte SB_ASN1_SEQUENCE = 0x30;
		private const byte SB_ASN1_OBJECT = 0x06;
		private const byte SB_ASN1_CLASS_CONTEXT = 0x80;
		private const byte SB_ASN1_CONSTRUCTED = 0x20;

		protected internal byte[] FOtherRevType;
		
		protected internal byte[] FOtherRevRefs;
		
		protected internal ArrayList FCRLIDs;
		
		protected internal ArrayList FOCSPIDs;
		
		protected internal TElCMSCRLValidatedID GetCRLID(int Index)
		{
			return FCRLIDs[Index] as TElCMSCRLValidatedID;
		}//func GetCRLID
		
		protected internal TElCMSOCSPResponsesID GetOCSPID(int Index)
		{
			return FOCSPIDs[Index] as TElCMSOCSPResponsesID;
		}//func GetOCSPID
		
		protected internal int GetCRLIDCount()
		{
			return FCRLIDs.Count;
		}//func GetCRLIDCount
		
		protected internal int GetOCSPIDCount()
		{
			return FOCSPIDs.Count;
		}//func GetOCSPIDCount
		
		protected internal void LoadFromTag(TElASN1ConstrainedTag Tag)
		{
			// Accepts a SEQUENCE of at most three fields, each optional but in the fixed order [0]
			// CRL refs, [1] OCSP refs, [2] other refs; the index i only moves forward past a field
			// that matched, so a field that is out of order is skipped, not rejected.
			if (Tag.TagId != (int)SB_ASN1_SEQUENCE
        || Tag.Count > 3)
				throw new EElCMSError("Invalid revocation references");
			int i = 0;
			if (i >= Tag.Count)
				return;
			TElASN1ConstrainedTag Temp, Temp2;
			int j, k, Idx;
			// The expected shape is [0] holding one SEQUENCE, which in turn holds one SEQUENCE of
			// CRL entries; if either level has a different count or type, the [0] field is
			// consumed but nothing is loaded.
			if (Tag.GetField(i).CheckType((byte)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 0), true))
			{
				Temp = Tag.GetField(i) as TElASN1ConstrainedTag;
        if ((Temp.Count == 1)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_SEQUENCE, true)))
				{
					Temp = Temp.GetField(0) as TElASN1ConstrainedTag;
          if ((Temp.Count == 1)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_SEQUENCE, true)))
					{
						Temp = Temp.GetField(0) as TElASN1ConstrainedTag;
						for (k = 0, Temp2 = Temp, j = Temp2.Count - 1; k <= j; k++)
						{
              if (Temp.GetField(k).CheckType((byte)SB_ASN1_SEQUENCE, true))
							{
								Idx = AddCRLID();
								try
								{
									// An entry that fails to parse is removed again, so the list
									// only keeps entries that loaded, and the exception does not
									// reach the caller.
									this[Idx].LoadFromTag(Temp.GetField(k) as TElASN1ConstrainedTag);
								}
								catch (Exception E)
								{
									RemoveCRLID(Idx);
								}
							}
						}
					}
				}
				i++;
			}
			if (i >= Tag.Count)
				return;
			// Same nesting as for [0], here holding OCSP response entries.
			if (Tag.GetField(i).CheckType((byte)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 1), true))
			{
				Temp = Tag.GetField(i) as TElASN1ConstrainedTag;
        if ((Temp.Count == 1)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_SEQUENCE, true)))
				{
					Temp = Temp.GetField(0) as TElASN1ConstrainedTag;
          if ((Temp.Count == 1)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_SEQUENCE, true)))
					{
						Temp = Temp.GetField(0) as TElASN1ConstrainedTag;
						for (k = 0, Temp2 = Temp, j = Temp2.Count - 1; k <= j; k++)
						{
              if (Temp.GetField(k).CheckType((byte)SB_ASN1_SEQUENCE, true))
							{
								Idx = AddOCSPID();
								try
								{
									// As with CRL entries, an OCSP entry that fails to parse is
									// dropped and the exception is swallowed.
									get_OCSPIDs(Idx).LoadFromTag(Temp.GetField(k) as TElASN1ConstrainedTag);
								}
								catch (Exception E)
								{
									RemoveOCSPID(Idx);
								}
							}
						}
					}
				}
				i++;
			}
			if (i >= Tag.Count)
				return;
			if (Tag.GetField(i).CheckType((byte)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 2), true))
			{
				Temp = Tag.GetField(i) as TElASN1ConstrainedTag;
        if ((Temp.Count == 1)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_SEQUENCE, true)))
				{
					Temp = Temp.GetField(0) as TElASN1ConstrainedTag;
          // Other refs must be exactly an OBJECT IDENTIFIER followed by one arbitrary field; any
          // other shape leaves both FOtherRevType and FOtherRevRefs untouched.
          if ((Temp.Count == 2)  && (Temp.GetField(0).CheckType((byte)SB_ASN1_OBJECT, false)))
					{
            FOtherRevType = (Temp.GetField(0) as TElASN1SimpleTag).Content;
						int strpos = 0;
						// SaveToBuffer is called twice: the first pass only measures the encoded
						// length into strpos and the resize allocates exactly that, so the second
						// pass writes the full encoding of the second field, header included, into
						// a buffer of the right size.
						Temp.GetField(1).SaveToBuffer(ref FOtherRevRefs, ref strpos);
						Array.Resize<byte>(ref FOtherRevRefs, (int)strpos);
						Temp.GetField(1).SaveToBuffer(ref FOtherRevRefs, ref strpos);
						Array.Resize<byte>(ref FOtherRevRefs, (int)strpos);
					}
				}
			}
		}//proc LoadFromTag
		
		/// <summary>
		/// Writes the same layout LoadFromTag reads; each of the three parts is written only when
		/// non-empty, so an empty list or an empty OtherRevType leaves its context tag out
		/// entirely.
		/// </summary>
		protected internal void SaveToTag(TElASN1ConstrainedTag Tag)
		{
			Tag.TagId = (int)SB_ASN1_SEQUENCE;
			TElASN1ConstrainedTag Temp, Temp2;
			int k, i;
			TElASN1ConstrainedTag TempTag;
			// Builds [0] { SEQUENCE { SEQUENCE { entry... } } }, the two nested sequences
			// LoadFromTag unwraps.
			if (CRLIDCount > 0)
			{
				Temp = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
        Temp.TagId = (int)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 0);
				Temp2 = Temp.GetField(Temp.AddField(true)) as TElASN1ConstrainedTag;
        Temp2.TagId = (int)SB_ASN1_SEQUENCE;
				Temp2 = Temp2.GetField(Temp2.AddField(true)) as TElASN1ConstrainedTag;
        Temp2.TagId = (int)SB_ASN1_SEQUENCE;
				for (k = 0, i = CRLIDCount - 1; k <= i; k++)
				{
					TempTag = Temp2.GetField(Temp2.AddField(true)) as TElASN1ConstrainedTag;
					this[k].SaveToTag(TempTag);
				}
			}
			if (OCSPIDCount > 0)
			{
				Temp = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
        Temp.TagId = (int)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 1);
				Temp2 = Temp.GetField(Temp.AddField(true)) as TElASN1ConstrainedTag;
        Temp2.TagId = (int)SB_ASN1_SEQUENCE;
				Temp2 = Temp2.GetField(Temp2.AddField(true)) as TElASN1ConstrainedTag;
        Temp2.TagId = (int)SB_ASN1_SEQUENCE;
				for (k = 0, i = OCSPIDCount - 1; k <= i; k++)
				{
					TempTag = Temp2.GetField(Temp2.AddField(true)) as TElASN1ConstrainedTag;
					get_OCSPIDs(k).SaveToTag(TempTag);
				}
			}
			// The other refs part is keyed on OtherRevType alone; a null or empty FOtherRevRefs
			// with a non-empty type still produces the element.
			if ((FOtherRevType != null? FOtherRevType.Length : 0) > 0)
			{
				Temp = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
        Temp.TagId = (int)((int)SB_ASN1_CLASS_CONTEXT | (int)SB_ASN1_CONSTRUCTED | 2);
				Temp2 = Temp.GetField(Temp.AddField(true)) as TElASN1ConstrainedTag;
        Temp2.TagId = (int)SB_ASN1_SEQUENCE;
				TElASN1SimpleTag Tag1 = Temp2.GetField(Temp2.AddField(false)) as TElASN1SimpleTag;
				Tag1.TagId = (int)SB_ASN1_OBJECT;
				Tag1.Content = FOtherRevType;
        Tag1 = Temp2.GetField(Temp2.AddField(false)) as TElASN1SimpleTag;
        // FOtherRevRefs already holds a complete encoding with its own header, as LoadFromTag
        // stores it, so the header is not written again; a value set through OtherRevRefs must
        // likewise be a full encoding.
        Tag1.WriteHeader = false;
				Tag1.Content = FOtherRevRefs;
			}
		}//proc SaveToTag
		
		protected override void Dispose(bool Disposing) 
		{
			// fj guards against disposing twice; the lists are cleared and freed only for an
			// explicit Dispose, and the base is always called through finally.
			if (fj)
				return;
			
      try
			{
				if (Disposing)
				{
          ClearOCSPIDs();
          ClearCRLIDs();
          object o;
          o = FOCSPIDs;
          SBUtils.__Global.FreeAndNil(ref o);
          FOCSPIDs = o as ArrayList;
          o = FCRLIDs;
          SBUtils.__Global.FreeAndNil(ref o);
          FCRLIDs = o as ArrayList;
				}
			}
			finally
			{
        base.Dispose(Disposing);
			}
		}//proc Dispose

		/// <summary>
		/// Initializes a new instance of this class.
		/// </summary>
		public TElCMSRevocationRef()
		{
			
			FOCSPIDs = new ArrayList();
			FCRLIDs = new ArrayList();
		}//cnstr
		
		/// <summary>
		/// Adds a new CRL ID.
		/// </summary>
		public int AddCRLID()
		{
			return FCRLIDs.Add(new TElCMSCRLValidatedID());
		}//func AddCRLID
		
		/// <summary>
		/// Adds a new OCSP response ID.
		/// </summary>
		public int AddOCSPID()
		{
			return FOCSPIDs.Add(new TElCMSOCSPResponsesID());
		}//func AddOCSPID
		
		/// <summary>
		/// Removes the CRL ID with the specified index from the list.
		/// </summary>
		public void RemoveCRLID(int Index)
		{
			FCRLIDs.RemoveAt(Index);
		}//proc RemoveCRLID
		
		/// <summary>
		/// Removes the OCSP response ID with the specified index from the list.
		/// </summary>
		public void RemoveOCSPID(int Index)
		{
			FOCSPIDs.RemoveAt(Index);
		}//proc RemoveOCSPID
		
		/// <summary>
		/// Removes all CRL IDs in the list.
		/// </summary>
		public void ClearCRLIDs()
		{
			FCRLIDs.Clear();
		}//proc ClearCRLIDs
		
		/// <summary>
		/// Removed all OCSP response IDs in the list.
		/// </summary>
		public void ClearOCSPIDs()
		{
			FOCSPIDs.Clear();
		}//proc ClearOCSPIDs
		
		/// <summary>
		/// Appends one CRL ID per list entry, then one OCSP ID per entry, without clearing existing
		/// entries; both lists must be non-null.
		/// </summary>
		public void Import(ArrayList CRLList, ArrayList OCSPList)
		{
			int i, j;
			TElCertificateRevocationList CRL;
			int strpos;
      TElOCSPResponse Resp;
			
      for (j = 0, i = CRLList.Count - 1; j <= i; j++)
			{
				CRL = CRLList[j] as TElCertificateRevocationList;
				strpos = AddCRLID();
				// strpos here holds the new list index, not a buffer position; it is valid only
				// because Add returns the appended position.
				this[strpos].Import(CRL, 28929);
			}
      for (j = 0, i = OCSPList.Count - 1; j <= i; j++)
			{
        Resp = OCSPList[j] as TElOCSPResponse;
				strpos = AddOCSPID();
				get_OCSPIDs(strpos).Import(Resp, 28929);
			}
		}//proc Import
		
		/// <summary>
		/// Provides access to the CRL IDs of this component.
		/// </summary>
      [IndexerName("CRLIDs")]
		public TElCMSCRLValidatedID this[int Index] { get { return GetCRLID(Index); } }
		/// <summary>
		/// Provides access to the OCSP response IDs of this component.
		/// </summary>
        [SpecialName]
        public TElCMSOCSPResponsesID get_OCSPIDs(int Index) { return GetOCSPID(Index); }
		/// <summary>
		/// Specifies the number of the contained CRL IDs.
		/// </summary>
		public int CRLIDCount { get { return GetCRLIDCount(); } }
		/// <summary>
		/// Specified the number of the contained OCSP response IDs.
		/// </summary>
		public int OCSPIDCount { get { return GetOCSPIDCount(); } }
		/// <summary>
		/// Specifies the object ID of the other revocation references type.
		/// </summary>
		public byte[] OtherRevType { get { return FOtherRevType; } set { FOtherRevType = value;  } }
		/// <summary>
		/// Specifies the encoded other revocation references data.
		/// </summary>
		public byte[] OtherRevRefs { get { return FOtherRevRefs; } set { FOtherRevRefs = value;  } }
	}//clstype
	
	/// <summary>
	/// Represents a CMS signature policy qualifier.
	/// </summary>
		[StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
	public class TElCMSSigPolicyQualifier  : SBUtils.TSBDisposableBase
	{
		private const byte SB_ASN1_SEQUENCE = 0x30;
		private const byte SB_ASN1_OBJECT = 0x06;
		private const byte SB_ASN1_INTEGER = 0x02;
		private const byte SB_ASN1_IA5STRING = 0x16;
		private const byte SB_ASN1_UTF8STRING = 0x0C;
		private const byte SB_ASN1_VISIBLESTRING = 0x1A;

		protected internal byte[] FID;
		
		protected internal TSBSigPolicyQualifierType FQualifierType;
		
		protected internal string FURI;
		
		protected internal string FExplicitText;
		
		protected internal string FOrganization;
		
		protected internal ArrayList FNoticeNumbers;
		
		protected internal byte[] FCustomData;
		
		protected internal bool FUseUTF8;
		
		protected internal int GetNoticeNumber(int Index)
		{
			return (int)FNoticeNumbers[Index];
		}//func GetNoticeNumber
		
		protected internal void SetNoticeNumber(int Index, int Value)
		{
			FNoticeNumbers[Index] = Value;
		}//func SetNoticeNumber
		
		protected internal int GetNoticeNumberCount()
		{
			return FNoticeNumbers.Count;
		}//func GetNoticeNumberCount
		
		/// <summary>
		/// Writes SEQUENCE { OBJECT IDENTIFIER, value }, where value depends on QualifierType: an
		/// IA5String for URI, a notice SEQUENCE for user notice, or raw bytes for custom.
		/// </summary>
		protected internal void SaveToTag(TElASN1ConstrainedTag Tag)
		{
			Tag.TagId = (int)SB_ASN1_SEQUENCE;
			TElASN1SimpleTag SubTag = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
			SubTag.TagId = (int)SB_ASN1_OBJECT;
			switch (FQualifierType) {
				case TSBSigPolicyQualifierType.spqtURI:
					SubTag.Content = __Global.SB_OID_SPQ_URI;
					SubTag = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
          SubTag.TagId = (int)SB_ASN1_IA5STRING;
					SubTag.Content = SBUtils.__Global.BytesOfString(FURI);
					break;
				case TSBSigPolicyQualifierType.spqtUserNotice:
					SubTag.Content = __Global.SB_OID_SPQ_UNOTICE;
					TElASN1ConstrainedTag SeqTag = Tag.GetField(Tag.AddField(true)) as TElASN1ConstrainedTag;
          SeqTag.TagId = (int)SB_ASN1_SEQUENCE;
					int strpos;
					TElASN1ConstrainedTag InnerSeqTag;
					byte[] buffer;
					byte[] tempBuffer;
					// The notice reference (organization plus numbers) is emitted if either part
					// is present, so a notice number with an empty organization still writes an
					// empty organization string.
					if ((FOrganization != null ? FOrganization.Length : 0) > 0 || NoticeNumberCount > 0)
					{
						InnerSeqTag = SeqTag.GetField(SeqTag.AddField(true)) as TElASN1ConstrainedTag;
            InnerSeqTag.TagId = (int)SB_ASN1_SEQUENCE;
						SubTag = InnerSeqTag.GetField(InnerSeqTag.AddField(false)) as TElASN1SimpleTag;
						// UseUTF8 picks the string type for both organization and explicit text;
						// otherwise the text is written as a VisibleString using BytesOfString.
						if (FUseUTF8) {
							SubTag.TagId = (int)SB_ASN1_UTF8STRING;
							buffer = SBUtils.__Global.StrToUTF8(FOrganization);
						}
						else {
							SubTag.TagId = (int)SB_ASN1_VISIBLESTRING;
							buffer = SBUtils.__Global.BytesOfString(FOrganization);
						}
						SubTag.Content = buffer;
						InnerSeqTag = InnerSeqTag.GetField(InnerSeqTag.AddField(true)) as TElASN1ConstrainedTag;
            InnerSeqTag.TagId = (int)SB_ASN1_SEQUENCE;
						// Here strpos is a loop counter over notice numbers, each written as an
						// INTEGER in list order.
						for (strpos = 0; strpos <= NoticeNumberCount - 1; strpos++)
						{
							SubTag = InnerSeqTag.GetField(InnerSeqTag.AddField(false)) as TElASN1SimpleTag;
              SubTag.TagId = (int)SB_ASN1_INTEGER;
							SBASN1Tree.__Global.ASN1WriteInteger(SubTag, this[strpos]);
						}
					}
					if ((FExplicitText != null ? FExplicitText.Length : 0) > 0)
					{
						SubTag = SeqTag.GetField(SeqTag.AddField(false)) as TElASN1SimpleTag;
						if (FUseUTF8) {
							SubTag.TagId = (int)SB_ASN1_UTF8STRING;
							tempBuffer = SBUtils.__Global.StrToUTF8(FExplicitText);
						}
						else {
              SubTag.TagId = (int)SB_ASN1_VISIBLESTRING;
							tempBuffer = SBUtils.__Global.BytesOfString(FExplicitText);
						}
						SubTag.Content = tempBuffer;
					}
					break;
				case TSBSigPolicyQualifierType.spqtCustom:
					SubTag.Content = FID;
					SubTag = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
          // FCustomData is written as-is without a new header, matching LoadFromTag, which stores
          // the whole encoded second field including its header.
          SubTag.WriteHeader = false;
					SubTag.Content = FCustomData;
					break;
			}
		}//proc SaveToTag
		
		protected internal void LoadFromTag(TElASN1ConstrainedTag Tag)
		{
			Clear();
      if (((Tag.TagId != (int)SB_ASN1_SEQUENCE) || (Tag.Count != 2))  || 
      	(!Tag.GetField(0).CheckType((byte)SB_ASN1_OBJECT, false)))
        throw new EElCMSError("Invalid policy qualifier");
      FID = (Tag.GetField(0) as TElASN1SimpleTag).Content;
      if (SBUtils.__Global.CompareContent(FID, __Global.SB_OID_SPQ_URI))
			{
        if (!Tag.GetField(1).CheckType((byte)SB_ASN1_IA5STRING, false))
          throw new EElCMSError("Invalid policy qualifier");
				FURI = SBUtils.__Global.StringOfBytes((Tag.GetField(1) as TElASN1SimpleTag).Content);
				FQualifierType = TSBSigPolicyQualifierType.spqtURI;
			}
      else if (SBUtils.__Global.CompareContent(FID, __Global.SB_OID_SPQ_UNOTICE))
			{
        if (!Tag.GetField(1).CheckType((byte)SB_ASN1_SEQUENCE, true))
          throw new EElCMSError("Invalid policy qualifier");
        TElASN1ConstrainedTag Temp = Tag.GetField(1) as TElASN1ConstrainedTag;
				int strpos = 0;
				// A constructed first field is taken as the notice reference and a primitive one
				// as explicit text; both are optional, but the reference must come first.
				if (strpos < Temp.Count && Temp.GetField(strpos).IsConstrained)
				{
          if (!Temp.GetField(strpos).CheckType((byte)SB_ASN1_SEQUENCE, true))
            throw new EElCMSError("Invalid policy qualifier");
					TElASN1ConstrainedTag SubTag = Temp.GetField(strpos) as TElASN1ConstrainedTag;
          // The notice reference must be exactly a primitive organization string followed by a
          // SEQUENCE of numbers.
          if (((SubTag.Count != 2) || SubTag.GetField(0).IsConstrained)  || 
          	(!SubTag.GetField(1).CheckType((byte)SB_ASN1_SEQUENCE, true)))
            throw new EElCMSError("Invalid policy qualifier");
          // Any tag other than UTF8String is read with StringOfBytes, so the string type is not
          // checked further.
          if (SubTag.GetField(0).TagId == (int)SB_ASN1_UTF8STRING)
            FUseUTF8 = true;
          else
            FUseUTF8 = false;
          if (FUseUTF8)
	          FOrganization = SBUtils.__Global.UTF8ToStr((SubTag.GetField(0) as TElASN1SimpleTag).Content);
          else
          	FOrganization = SBUtils.__Global.StringOfBytes((SubTag.GetField(0) as TElASN1SimpleTag).Content);
          SubTag = SubTag.GetField(1) as TElASN1ConstrainedTag;
          int i, j;
          int strpos1;
          for (j = 0, i = SubTag.Count - 1; j <= i; j++)
						if (SubTag.GetField(j).CheckType((byte)SB_ASN1_INTEGER, false))
						{
              strpos1 = AddNoticeNumber();
              this[strpos1] = SBASN1Tree.__Global.ASN1ReadInteger(SubTag.GetField(j) as TElASN1SimpleTag);
						}
					strpos++;
				}
				// If both parts are present, the explicit text's string type decides the final
				// UseUTF8, overriding the one taken from the organization.
				if (strpos < Temp.Count && !Temp.GetField(strpos).IsConstrained)
				{
          if (Temp.GetField(strpos).TagId == (int)SB_ASN1_UTF8STRING)
            FUseUTF8 = true;
          else
            FUseUTF8 = false;
          if (FUseUTF8)
	          FExplicitText = SBUtils.__Global.UTF8ToStr((Temp.GetField(strpos) as TElASN1SimpleTag).Content);
          else
          	FExplicitText = SBUtils.__Global.StringOfBytes((Temp.GetField(strpos) as TElASN1SimpleTag).Content);
				}
				FQualifierType = TSBSigPolicyQualifierType.spqtUserNotice;
			}
			else
			{
				int strpos = 0;
				// Same two-pass pattern as for other revocation references: measure the length of
				// the second field, resize, then write the complete encoding, header included,
				// into FCustomData.
				Tag.GetField(1).SaveToBuffer(ref FCustomData, ref strpos);
				Array.Resize<byte>(ref FCustomData, (int)strpos);
				Tag.GetField(1).SaveToBuffer(ref FCustomData, ref strpos);
				Array.Resize<byte>(ref FCustomData, (int)strpos);
				FQualifierType = TSBSigPolicyQualifierType.spqtCustom;
			}
		}//proc LoadFromTag
		
		protected override void Dispose(bool Disposing) 
		{
			if (fj)
				return;
			
      try
			{
				if (Disposing)
				{
          object o = FNoticeNumbers;
          SBUtils.__Global.FreeAndNil(ref o);
          FNoticeNumbers = o as ArrayList;
				}
			}
			finally
			{
        base.Dispose(Disposing);
			}
		}//proc Dispose

		/// <summary>
		/// Initializes a new instance of this class.
		/// </summary>
		public TElCMSSigPolicyQualifier()
		{
			
			// A new qualifier starts as custom, as Clear also leaves it; SaveToTag then writes FID
			// and FCustomData, which are null until Clear or the setters assign them.
			FQualifierType = TSBSigPolicyQualifierType.spqtCustom;
			FNoticeNumbers = new ArrayList();
			FUseUTF8 = false;
		}//cnstr
		
		/// <summary>
		/// Clears the contents of this component.
		/// </summary>
		public void Clear()
		{
			ClearNoticeNumbers();
			FID = SBUtils.__Global.EmptyBuffer;
			FQualifierType = TSBSigPolicyQualifierType.spqtCustom;
			FURI = "";
			FExplicitText = "";
			FOrganization = "";
			FCustomData = SBUtils.__Global.EmptyBuffer;
			FUseUTF8 = false;
		}//proc Clear
		
		/// <summary>
		/// Adds a new notice number.
		/// </summary>
		public int AddNoticeNumber()
		{
			// The new slot holds null, so reading it through the indexer before assigning a value
			// fails on the int cast; callers must set the number after adding, as LoadFromTag
			// does.
			return FNoticeNumbers.Add(null);
		}//func AddNoticeNumber
		
		/// <summary>
		/// Removes the notice number with the specified index from the list.
		/// </summary>
		public void RemoveNoticeNumber(int Index)
		{
			FNoticeNumbers.RemoveAt(Index);
		}//proc RemoveNoticeNumber
		
		public void ClearNoticeNumbers()
		{
			FNoticeNumbers.Clear();
		}//proc ClearNoticeNumbers
		
		/// <summary>
		/// The policy qualifier type identifier.
		/// </summary>
		public byte[] ID { get { return FID; } set { FID = value;  } }
		/// <summary>
		/// Specifies the policy qualifier type.
		/// </summary>
		public TSBSigPolicyQualifierType QualifierType { get { return FQualifierType; } set { FQualifierType = value;  } }
		/// <summary>
		/// If the policy qualifier type is spqtURI, this property contains the URI
		/// part of the policy qualifier.
		/// </summary>
		public string URI { get { return FURI; } set { FURI = value;  } }
		/// <summary>
		/// If the policy qualifier type is spqtUserNotice, this property contains the
		/// explicit text part of the policy qualifier.
		/// </summary>
		public string ExplicitText { get { return FExplicitText; } set { FExplicitText = value;  } }
		/// <summary>
		/// If the policy qualifier type is spqtUserNotice, this property contains the 
		/// organization part of the policy qualifier.
		/// </summary>
		public string Organization { get { return FOrganization; } set { FOrganization = value;  } }
		/// <summary>
		/// If the policy qualifier type is spqtCustom, this property contains the 
		/// data part of the contained policy qualifier.
		/// </summary>
		public byte[] CustomData { get { return FCustomData; } set { FCustomData = value;  } }
		/// <summary>
		/// If the policy qualifier type is spqtUserNotice, this collection property
		/// contains the notice reference numbers.
		/// </summary>
        [IndexerName("NoticeNumbers")]
        public int this[int Index]
        {
            get { return GetNoticeNumber(Index); }
            set { SetNoticeNumber(Index, value); }
        }
		/// <summary>
		/// Specifies the number of the notice reference numbers.
		/// </summary>
		public int NoticeNumberCount { get { return GetNoticeNumberCount(); } }
		/// <summary>
		/// If this property is True, UTF8 strings will be produced, otherwise 
		/// visible strings.
		/// </summary>
		public bool UseUTF8 { get { return FUseUTF8; } set { FUseUTF8 = value;  } }
	}//clstype
}

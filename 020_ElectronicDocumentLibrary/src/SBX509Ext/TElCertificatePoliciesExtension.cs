/*
 * Holds a certificate extension as an ordered list of policy entries and fills that list by
 * parsing the extension's encoded value. SetValue first passes the raw bytes to the base class,
 * then walks the ASN.1 tree. Each policy SEQUENCE becomes one TElSinglePolicyInformation with its
 * identifier; a CPS qualifier sets its CPS URI, and a user notice qualifier is handed to
 * ParseUserNotice. The list can also be read by index, resized through Count and shortened with
 * Remove, while the OID is fixed and SetOID ignores its argument.
 */
using System;
using System.Collections;

using SBConstants;
using SBUtils;
using SBX509;

namespace SBX509Ext
{
	public class TElCertificatePoliciesExtension : TElCustomExtension
	{
		private const byte SB_ASN1_INTEGER = 2;
		private const byte SB_ASN1_OBJECT = 6;
		private const byte SB_ASN1_UTF8STRING = 12;
		private const byte SB_ASN1_IA5STRING = 22;
		private const byte SB_ASN1_VISIBLESTRING = 26;
		private const byte SB_ASN1_SEQUENCE = 48;

		/// <summary>
		/// Holds TElSinglePolicyInformation objects only; GetPolicyInformation casts each entry
		/// when it is read.
		/// </summary>
		protected internal ArrayList FList;
		
		protected internal TElSinglePolicyInformation GetPolicyInformation(int Index) {
			return (TElSinglePolicyInformation)FList[Index];
		}

		protected internal int GetCount() {
			return FList.Count;
		}

		/// <summary>
		/// Shrinks by removing entries from the end or grows by appending fresh empty entries. With
		/// five entries, setting 2 keeps entries 0 and 1, while setting 7 adds two new ones.
		/// </summary>
		protected internal void SetCount(int Value) {
			if (Value < FList.Count) {
				FList.RemoveRange(Value, FList.Count - Value);
			}

			else {
				while (FList.Count < Value) {
					FList.Add(new TElSinglePolicyInformation());
				}
			}
		}

		protected internal void ClearList() {
			FList.Clear();
		}

		protected internal override void Clear() {
			ClearList();
		}

		protected internal override byte[] GetOID() {
			return new byte[] { 85, 29, 32 };
		}

		protected internal override void SetOID(byte[] Value) {
		}

		protected internal override void SetValue(byte[] Value) {
			SBASN1Tree.TElASN1ConstrainedTag NextTag;
			SBASN1Tree.TElASN1ConstrainedTag SingleTag;
			// The base class receives the raw bytes before parsing starts, so that call has
			// already been made if parsing raises an error.
			base.SetValue(Value);
			var RootTag = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				SBASN1Tree.TElASN1ConstrainedTag Tag = RootTag;
				if (Tag.LoadFromBuffer(Value))
				{
					// The value must hold exactly one constructed SEQUENCE, and each of its
					// children must also be a SEQUENCE; any other shape raises the invalid
					// extension error.
					if (Tag.Count == 1 && Tag.GetField(0).CheckType((byte) (SB_ASN1_SEQUENCE), true))
					{
						NextTag = (SBASN1Tree.TElASN1ConstrainedTag) Tag.GetField(0);
						for (int i = 0; i <= NextTag.Count - 1; i++) 
						{
							if (NextTag.GetField(i).CheckType((byte) (SB_ASN1_SEQUENCE), true))
							{
								SingleTag = (SBASN1Tree.TElASN1ConstrainedTag) NextTag.GetField(i);
								int j = 0;
								byte[] Content;
								// A policy entry whose first field is not an OID is skipped
								// without an error and adds no list entry.
								if ((j < SingleTag.Count) && SingleTag.GetField(j).CheckType((byte) (SB_ASN1_OBJECT), false))
								{
									Content = ((SBASN1Tree.TElASN1SimpleTag) SingleTag.GetField(j)).Content;
									j++;
								}
								else
								{
									continue;
								}
								// The entry is appended before its qualifiers are read, so it
								// stays in the list even when it has no qualifiers.
								int index = FList.Add(new TElSinglePolicyInformation());
								((TElSinglePolicyInformation)FList[index]).PolicyIdentifier = Content;
								// Qualifiers are optional, and each qualifier SEQUENCE must start
								// with an OID. Qualifiers that do not, or that carry an unknown
								// OID or a value of the wrong type, are ignored.
								if ((j < SingleTag.Count) && (SingleTag.GetField(j).CheckType((byte) (SB_ASN1_SEQUENCE), true)))
								{
									for (int k = 0; k <= ((SBASN1Tree.TElASN1ConstrainedTag) SingleTag.GetField(j)).Count - 1; k++) 
									{
										if (((SBASN1Tree.TElASN1ConstrainedTag) SingleTag.GetField(j)).GetField(k).CheckType((byte) (SB_ASN1_SEQUENCE), true))
										{
											SBASN1Tree.TElASN1ConstrainedTag QualifierTag = (SBASN1Tree.TElASN1ConstrainedTag) ((SBASN1Tree.TElASN1ConstrainedTag) SingleTag.GetField(j)).GetField(k);
											j = 0;
											if ((j < QualifierTag.Count) && QualifierTag.GetField(j).CheckType((byte) (SB_ASN1_OBJECT), false))
											{
												Content = ((SBASN1Tree.TElASN1SimpleTag) QualifierTag.GetField(j)).Content;
												j++;
											}
											else
											{
												continue;
											}
											if (j < QualifierTag.Count)
											{
												// A CPS qualifier is used only with an IA5String
												// value, and a user notice only with a SEQUENCE
												// value; the CPS bytes are turned into a string
												// directly.
												if (SBUtils.__Global.CompareContent(Content, SBConstants.__Global.SB_OID_QT_CPS) && QualifierTag.GetField(j).CheckType((byte) (SB_ASN1_IA5STRING), false))
												{
													((TElSinglePolicyInformation)FList[index]).FCPSURI = SBUtils.__Global.StringOfBytes(((SBASN1Tree.TElASN1SimpleTag) QualifierTag.GetField(j)).Content);
												}
												else if (SBUtils.__Global.CompareContent(Content, SBConstants.__Global.SB_OID_QT_UNOTICE) && QualifierTag.GetField(j).CheckType((byte) (SB_ASN1_SEQUENCE), true))
												{
													ParseUserNotice((SBASN1Tree.TElASN1ConstrainedTag) QualifierTag.GetField(j), ((TElSinglePolicyInformation)FList[index]).FUserNotice);
												}
											}
										}
									}
								}
							}
							else
							{
								RaiseInvalidExtensionError();
							}
						}
					}
					else
					{
						RaiseInvalidExtensionError();
					}
				}
				else
				{
					RaiseInvalidExtensionError();
				}
			}
			finally
			{
				// RootTag is freed on every exit path, normal or exceptional.
				object RootObject = RootTag;
				SBUtils.__Global.FreeAndNil(ref RootObject);
				RootTag = (SBASN1Tree.TElASN1ConstrainedTag)RootObject;
			}
		}
		
		public TElCertificatePoliciesExtension() {
			FList = new ArrayList();
		}

		public void Remove(int Index) {
			FList.RemoveAt(Index);
		}
		
		/// <summary>
		/// IndexerName makes the indexer appear as PolicyInformation to languages that use named
		/// indexed properties.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("PolicyInformation")]
		public TElSinglePolicyInformation this[int Index] { get { return GetPolicyInformation(Index); }}

		public int Count { get { return GetCount(); } set { SetCount(value); } }
		
		/// <summary>
		/// Reads a user notice made of an optional noticeRef SEQUENCE followed by optional explicit
		/// text. If field 0 is not a SEQUENCE, i stays 0 and field 0 is tested as the explicit
		/// text. A notice holding only a VisibleString therefore still sets FExplicitText.
		/// </summary>
		private void ParseUserNotice(SBASN1Tree.TElASN1ConstrainedTag Tag, TElUserNotice Notice)
		{
			SBASN1Tree.TElASN1ConstrainedTag NoticeRef;
			int i = 0;
			if ((i < Tag.Count) && Tag.GetField(i).CheckType((byte) (SB_ASN1_SEQUENCE), true))
			{
				NoticeRef = (SBASN1Tree.TElASN1ConstrainedTag) Tag.GetField(i);
				i++;
				// noticeRef is used only when it has exactly two fields: a primitive
				// VisibleString, UTF8String or IA5String organization, then a SEQUENCE of numbers.
				// Otherwise the organization and numbers are left unset.
				if (NoticeRef.Count == 2 && (NoticeRef.GetField(0).TagId == SB_ASN1_VISIBLESTRING || NoticeRef.GetField(0).TagId == SB_ASN1_UTF8STRING || NoticeRef.GetField(0).TagId == SB_ASN1_IA5STRING) && !(NoticeRef.GetField(0).IsConstrained) && NoticeRef.GetField(1).CheckType((byte) (SB_ASN1_SEQUENCE), true))
				{
					Notice.FOrganization = SBUtils.__Global.StringOfBytes(((SBASN1Tree.TElASN1SimpleTag) NoticeRef.GetField(0)).Content);
					for (int k = 0; k <= ((SBASN1Tree.TElASN1ConstrainedTag) NoticeRef.GetField(1)).Count - 1; k++) 
					{
						// Each INTEGER grows FNoticeNumbers by one and stores its value in the new
						// last slot, so three INTEGERs on an empty array give length 3. Items that
						// are not INTEGERs are skipped.
						if (((SBASN1Tree.TElASN1ConstrainedTag) NoticeRef.GetField(1)).GetField(k).CheckType((byte) (SB_ASN1_INTEGER), false))
						{
							var Numbers = Notice.FNoticeNumbers;
							int NumbersLength;
							if (Numbers != null)
							{
								NumbersLength = Numbers.Length;
							}
							else
							{
								NumbersLength = 0;
							}
							int ext = NumbersLength;
							SBUtils.__Global.SetLength(ref Notice.FNoticeNumbers, ext + 1);
							Notice.FNoticeNumbers[ext] = SBASN1Tree.__Global.ASN1ReadInteger((SBASN1Tree.TElASN1SimpleTag) ((SBASN1Tree.TElASN1ConstrainedTag) NoticeRef.GetField(1)).GetField(k));
						}
					}
				}
			}
			// Explicit text accepts only VisibleString or UTF8String, unlike the organization,
			// which also allows IA5String.
			if (i < Tag.Count && (Tag.GetField(i).TagId == SB_ASN1_VISIBLESTRING || Tag.GetField(i).TagId == SB_ASN1_UTF8STRING) && !(Tag.GetField(i).IsConstrained))
			{
				Notice.FExplicitText = SBUtils.__Global.StringOfBytes(((SBASN1Tree.TElASN1SimpleTag) Tag.GetField(i)).Content);
			}
		}
	}
}

/*
 * Holds a relative distinguished name as four parallel per-entry stores: an attribute type OID, a
 * value, one tag byte and a group number. LoadFromTag reads a SEQUENCE of SETs of (OID, value)
 * SEQUENCEs into these stores, and gives each attribute the index of its SET as its group.
 * SaveToTag writes the entries back and opens a new SET wherever the group changes from one entry
 * to the next. Add, Remove, the Count setter and Clear resize all four stores together, so that
 * one index means the same entry in each store.
 */
using System;
using System.Collections;

namespace SBRDN
{
	public class TElRelativeDistinguishedName : MarshalByRefObject
	{
		ArrayList FTypes;

		ArrayList FValues;

		/// <summary>
		/// One ASN.1 tag byte per entry, resized in step with the lists.
		/// </summary>
		byte[] FTags;

		/// <summary>
		/// Boxed int per entry; adjacent entries with an equal group are written into one SET.
		/// </summary>
		ArrayList FGroups;

		// Convenient utility method
		byte[] GetValues(int Index)
		{
			return FValues[Index] as byte[];
		}

		void SetValues(int Index, byte[] Value)
		{
			FValues[Index] = Value;
		}

		byte[] GetOIDs(int Index)
		{
			return FTypes[Index] as byte[];
		}

		void SetOIDs(int Index, byte[] Value)
		{
			FTypes[Index] = Value;
		}

		int GetCount()
		{
			return FTypes.Count;
		}

		/// <summary>
		/// Growing appends empty entries, each with a group one above the group of the entry before
		/// it (0 for the first), so each new entry gets its own SET; shrinking drops entries from
		/// the end.
		/// </summary>
		void SetCount(int Value)
		{
			while (FTypes.Count < Value)
			{
				int FGroup;
				if (FTypes.Count == 0)
					FGroup = 0;
				else
					FGroup = get_Groups(FTypes.Count - 1) + 1;
				FTypes.Add(null);
				FValues.Add(null);
				SBUtils.__Global.SetLength(ref FTags, (FTags == null ? 0 : FTags.Length) + 1);
				FGroups.Add(FGroup);
			}
			while (FTypes.Count > Value)
			{
				FTypes.RemoveAt(FTypes.Count - 1);
				FValues.RemoveAt(FValues.Count - 1);
				FGroups.RemoveAt(FGroups.Count - 1);
				SBUtils.__Global.SetLength(ref FTags, (FTags == null ? 0 : FTags.Length) - 1);
			}
		}

		byte GetTags(int Index)
		{
			return FTags[Index];
		}

		void SetTags(int Index, byte Value)
		{
			FTags[Index] = Value;
		}

		int GetGroup(int Index)
		{
			return (int)FGroups[Index];
		}

		void SetGroup(int Index, int Value)
		{
			FGroups[Index] = Value;
		}

		public TElRelativeDistinguishedName()
			: base()
		{
			FTypes = new ArrayList();
			FValues = new ArrayList();
			FGroups = new ArrayList();
		}

		/// <summary>
		/// ArrayList.Clone is shallow, so the OID and value byte arrays stay shared with Source;
		/// only the tag bytes are copied one by one.
		/// </summary>
		public void Assign(TElRelativeDistinguishedName Source)
		{
			FTypes.Clear();
			FValues.Clear();
			FGroups.Clear();
			SBUtils.__Global.SetLength(ref FTags, 0);

			FTypes = Source.FTypes.Clone() as ArrayList;
			FValues = Source.FValues.Clone() as ArrayList;
			FGroups = Source.FGroups.Clone() as ArrayList;

			SBUtils.__Global.SetLength(ref FTags, Source.FTags == null ? 0 : Source.FTags.Length);
			for (int i = 0; i <= (FTags == null ? 0 : FTags.Length) - 1; i++)
				FTags[i] = Source.FTags[i];
		}

		/// <summary>
		/// Returns false if the top tag is not a SEQUENCE (unless IgnoreTopSequence), or on the
		/// first element of an unexpected shape.
		/// </summary>
		public bool LoadFromTag(SBASN1Tree.TElASN1ConstrainedTag Tag, bool IgnoreTopSequence = false)
		{
			bool Result = false;
			if (!IgnoreTopSequence && Tag.TagId != (byte)SBASN1Tree.__Global.SB_ASN1_SEQUENCE)
				return Result;
			// Entries are reset before parsing, so a load that fails partway keeps the entries
			// parsed up to that point.
			SetCount(0);
			for (int j = 0; j <= Tag.Count - 1; j++)
			{
				if (!Tag.GetField(j).IsConstrained || Tag.GetField(j).TagId
					!= (byte)SBASN1Tree.__Global.SB_ASN1_SET)
					return Result;
				SBASN1Tree.TElASN1ConstrainedTag PSetTag = Tag.GetField(j) as SBASN1Tree.TElASN1ConstrainedTag;

				for (int i = 0; i <= PSetTag.Count - 1; i++)
				{
					if (!PSetTag.GetField(i).IsConstrained || PSetTag.GetField(i).TagId !=
						(byte)SBASN1Tree.__Global.SB_ASN1_SEQUENCE)
						return Result;
					SBASN1Tree.TElASN1ConstrainedTag PAttrTag = PSetTag.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag;
					if (PAttrTag.Count != 2)
						return Result;
					if (PAttrTag.GetField(0).IsConstrained || PAttrTag.GetField(0).TagId !=
						(byte)SBASN1Tree.__Global.SB_ASN1_OBJECT)
						return Result;

					byte[] OID = (PAttrTag.GetField(0) as SBASN1Tree.TElASN1SimpleTag).Content;

					// The first SaveToBuffer call gets an empty buffer and leaves a size in
					// Length; the buffer is resized to that size and the call is repeated to fill
					// it.
					int Length = 0;
					byte[] Value = new byte[Length];
					PAttrTag.GetField(1).SaveToBuffer(ref Value, ref Length);
					SBUtils.__Global.SetLength(ref Value, Length);
					PAttrTag.GetField(1).SaveToBuffer(ref Value, ref Length);
					SBUtils.__Global.SetLength(ref Value, Length);

					byte TagId = PAttrTag.GetField(1).TagId;

					SBASN1Tree.TElASN1ConstrainedTag ContentTag = new SBASN1Tree.TElASN1ConstrainedTag();

					// If the encoded value parses as ASN.1 with at least one element, its first
					// byte becomes the stored tag and the element is saved again without its
					// header. Otherwise the full encoding is kept with the field's own TagId.
					if (ContentTag.LoadFromBuffer(Value) && ContentTag.Count > 0)
					{
						TagId = Value[0];
						Length = 0;
						Value = new byte[Length];
						ContentTag.GetField(0).SaveToBuffer(ref Value, ref Length);
						SBUtils.__Global.SetLength(ref Value, Length);

						ContentTag.GetField(0).WriteHeader = false;

						ContentTag.GetField(0).SaveToBuffer(ref Value, ref Length);
						SBUtils.__Global.SetLength(ref Value, Length);
					}

					FValues.Add(Value);
					FTypes.Add(OID);
					// The SET index j becomes the group, so attributes from one SET are written
					// into one SET again.
					FGroups.Add(j);
					SBUtils.__Global.SetLength(ref FTags, (FTags == null ? 0 : FTags.Length) + 1);
					FTags[FTags == null ? 0 : FTags.Length - 1] = TagId;
				}
			}
			return true;
		}

		/// <summary>
		/// Fields are appended to Tag without clearing it first. Only neighbouring entries are
		/// compared, so groups 0,0,1 give two SETs, while groups 0,1,0 give three.
		/// </summary>
		public bool SaveToTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
		{
			Tag.TagId = (byte)SBASN1Tree.__Global.SB_ASN1_SEQUENCE;

			SBASN1Tree.TElASN1ConstrainedTag PSetTag = null;
			int FSet = -1;
			
			for (int i = 0; i <= FTypes.Count - 1; i++)
			{
				// The null check handles the first entry, whose group could equal the starting
				// value -1.
				if ((get_Groups(i) != FSet) || (PSetTag == null))
				{
					PSetTag = Tag.GetField(Tag.AddField(true)) as SBASN1Tree.TElASN1ConstrainedTag;
					PSetTag.TagId = (byte)SBASN1Tree.__Global.SB_ASN1_SET;
					FSet = get_Groups(i);
				}

				SBASN1Tree.TElASN1ConstrainedTag PAttrTag = PSetTag.GetField(PSetTag.AddField(true)) as SBASN1Tree.TElASN1ConstrainedTag;
				PAttrTag.TagId = (byte)SBASN1Tree.__Global.SB_ASN1_SEQUENCE;

				SBASN1Tree.TElASN1SimpleTag POIDTag = PAttrTag.GetField(PAttrTag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				POIDTag.TagId = (byte)SBASN1Tree.__Global.SB_ASN1_OBJECT;
				POIDTag.Content = (byte[])FTypes[i];

				SBASN1Tree.TElASN1SimpleTag PContentTag = PAttrTag.GetField(PAttrTag.AddField(false)) as SBASN1Tree.TElASN1SimpleTag;
				PContentTag.TagId = FTags[i];
				PContentTag.Content = (byte[])FValues[i];
			}

			return true;
		}

		/// <summary>
		/// Returns the new index. The Count setter already assigns the same group. A Tag of 0
		/// becomes 4.
		/// </summary>
		public int Add(byte[] OID, byte[] Value, byte Tag = 0)
		{
			int result = Count;
			Count = Count + 1;
			set_OIDs(result, OID);
			this[result] = Value;
			int FGroup;
			if (result == 0)
				FGroup = 0;
			else
				FGroup = get_Groups(result - 1) + 1;
			set_Groups(result, FGroup);
			if (Tag != 0)
				set_Tags(result, Tag);
			else
				set_Tags(result, 4);
			return result;
		}

		/// <summary>
		/// An index out of range is ignored; later entries keep their group numbers.
		/// </summary>
		public void Remove(int Index)
		{
			if (Index >= 0 && Index < FTypes.Count)
			{
				FTypes.RemoveAt(Index);
				FValues.RemoveAt(Index);
				FGroups.RemoveAt(Index);
				for (int i = Index; i <= (FTags == null ? 0 : FTags.Length) - 2; i++)
					FTags[i] = FTags[i + 1];
				SBUtils.__Global.SetLength(ref FTags, (FTags == null ? 0 : FTags.Length) - 1);
			}
		}

		/// <summary>
		/// Values is cleared, then filled in entry order with each value whose OID matches byte for
		/// byte.
		/// </summary>
		public void GetValuesByOID(byte[] OID, ArrayList Values)
		{
			if (Values == null)
				return;
			Values.Clear();
			for (int i = 0; i <= FTypes.Count - 1; i++)
				if (SBUtils.__Global.CompareMem(FTypes[i] as byte[], OID))
					Values.Add(FValues[i]);
		}

		/// <summary>
		/// ArrayList.IndexOf uses Equals, which compares byte arrays by reference, so only the same
		/// array instance is found.
		/// </summary>
		public int IndexOf(byte[] OID)
		{
			return FTypes.IndexOf(OID);
		}

		public void Clear()
		{
			FTypes.Clear();
			FValues.Clear();
			FGroups.Clear();
			SBUtils.__Global.SetLength(ref FTags, 0);
		}

		[global::System.Runtime.CompilerServices.IndexerName("Values")]
		public byte[] this[int Index]
		{
			get { return GetValues(Index); }
			set { SetValues(Index, value); }
		}
		public byte[] get_OIDs(int Index)
		{
			return this.GetOIDs(Index);
		}
		public void set_OIDs(int Index, byte[] value)
		{
			this.SetOIDs(Index, value);
		}
		public byte get_Tags(int Index)
		{
			return this.GetTags(Index);
		}
		public void set_Tags(int Index, byte value)
		{
			this.SetTags(Index, value);
		}
		public int get_Groups(int Index)
		{
			return this.GetGroup(Index);
		}
		public void set_Groups(int Index, int value)
		{
			this.SetGroup(Index, value);
		}
		public int Count { get { return GetCount(); } set { SetCount(value); } }
	}
}

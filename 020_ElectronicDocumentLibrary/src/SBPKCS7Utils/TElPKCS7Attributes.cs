/*
 * Keeps a list of PKCS#7 attributes, each an attribute name held as a byte buffer with its own
 * list of values, in two parallel ArrayLists. Callers size the collection through Count, set names
 * through the indexer and add values to the list from get_Values. FindAttribute looks up a slot by
 * name. Copy appends cloned entries to another collection. SaveToBuffer encodes the whole set
 * through an ASN.1 tag.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;

using SBUtils;
using SBASN1Tree;
namespace SBPKCS7Utils
{
[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
public class TElPKCS7Attributes
{
	/// <summary>
	/// Slot i of FValues is the value list for name i in FAttributes; SetCount and Remove change
	/// both lists together so their lengths stay equal.
	/// </summary>
	internal ArrayList FAttributes;
	internal ArrayList FValues;

	/// <summary>
	/// An index at or past Count yields the empty buffer instead of throwing.
	/// </summary>
	internal byte[] GetAttribute(int Index)
	{
		byte[] result;
		if (Index < FAttributes.Count)
			result = FAttributes[Index] as byte[];
		else
			result = SBUtils.__Global.EmptyBuffer;
		return result;
	}

	/// <summary>
	/// An index at or past Count is silently ignored, so raise Count first to add a slot.
	/// </summary>
	internal void SetAttribute(int Index, byte[] Value)
	{
		if (Index < FAttributes.Count)
			FAttributes[Index] = Value;

	}
	internal ArrayList GetValues(int Index)
	{
		ArrayList result;
		if (Index < FValues.Count)
			result = FValues[Index] as ArrayList;
		else
			result = null;
		return result;
	}

	internal int GetCount()
	{
		return FAttributes.Count;
	}

	/// <summary>
	/// Shrinking cuts both lists from the tail. Growing gives each new slot an empty name and a
	/// fresh empty value list; going from 2 to 4 fills slots 2 and 3.
	/// </summary>
	internal void SetCount(int Value)
	{
		if (Value < FAttributes.Count)
		{
			FValues.RemoveRange((int)Value, FAttributes.Count - Value);
			FAttributes.RemoveRange((int)Value, FAttributes.Count - Value);
		}
		else if (Value > FAttributes.Count)
		{
			while (FAttributes.Count < Value)
				FAttributes.Add("");
			while (FValues.Count < Value)
				FValues.Add(new ArrayList() as object);
		}
	}

	public TElPKCS7Attributes()
		: base()
	{
		FAttributes = new ArrayList();
		FValues = new ArrayList();
	}

	public bool Remove(int Index)
	{
		bool result;
		if (Index < FAttributes.Count)
		{
			FAttributes.RemoveAt(Index);
			FValues.RemoveAt(Index);
			result = true;
		}
		else
			result = false;
		return result;
	}

	/// <summary>
	/// Appends rather than replaces: with 3 entries in Dest and 2 here, Dest grows to 5 and slots 3
	/// and 4 get cloned names and values.
	/// </summary>
	public void Copy(TElPKCS7Attributes Dest)
	{
		if (Dest == null)
			return;

		int i;
		int j;

		int start = Dest.Count;
		Dest.Count = start + FAttributes.Count;


		{
			for (i = 0; i < FAttributes.Count; i++)
			{
				Dest.FAttributes[start + i] = SBUtils.__Global.CloneBuffer(FAttributes[i] as byte[]);

				{
					for (j = 0; j < get_Values(i).Count; j++)
					{
						Dest.get_Values(start + i).Add(SBUtils.__Global.CloneBuffer(get_Values(i)[j] as byte[]));
					} // for
				}

			} // for
		}
	}

	/// <summary>
	/// The temporary tag is freed in finally even if encoding throws; the result and Size come from
	/// Tag.SaveToBuffer.
	/// </summary>
	public bool SaveToBuffer(ref byte[] Buffer, ref int Size)
	{
		bool result;
		TElASN1ConstrainedTag Tag;

		Tag = new TElASN1ConstrainedTag();
		try
		{
			__Global.SaveAttributes(Tag, this, (byte)49);
			result = Tag.SaveToBuffer(ref Buffer, ref Size);
		}
		finally
		{
			object TagObj = Tag;
			SBUtils.__Global.FreeAndNil(ref TagObj);
			Tag = TagObj as TElASN1ConstrainedTag;
		}

		return result;
	}

	/// <summary>
	/// Returns the first slot whose name matches by content, or -1.
	/// </summary>
	public int FindAttribute(byte[] Name)
	{
		int result = -1;
		int i;

		{
			for (i = 0; i < FAttributes.Count; i++)
			{
				if (SBUtils.__Global.CompareContent(FAttributes[i] as byte[], Name))
				{
					result = i;
					break;
				}
			} // for
		}
		return result;
	}


	#region Indexed Properties
	[System.Runtime.CompilerServices.IndexerName("Attributes")]
	public byte[] this[int Index]
	{
		get
		{
			return GetAttribute(Index);
		}
		set
		{
			SetAttribute(Index, value);
		}
	}

	[System.Runtime.CompilerServices.SpecialName]
	/// <summary>
	/// The value lists, one an attribute, as the callers index them (Values[i]).
	/// </summary>
	public System.Collections.Generic.IList<ArrayList> Values
	{
		get
		{
			// A new list is built on each call, so adding to it leaves the collection unchanged,
			// but its inner value lists are the stored objects.
			var list = new System.Collections.Generic.List<ArrayList>();
			for (int i = 0; i < FValues.Count; i++)
				list.Add(get_Values(i));
			return list;
		}
	}

	public ArrayList get_Values(int Index)
	{
		return GetValues(Index);
	}

	#endregion

	#region Properties
	public int Count
	{
		get
		{
			return GetCount();
		}
		set
		{
			SetCount(value);
		}
	}
	#endregion
} // TElPKCS7Attributes class
} // namespace SBPKCS7Utils

/*
 * Parses and holds an X.509 extension whose value is a list of issuer and subject domain policy
 * pairs. SetValue decodes the DER value into a list of TElPolicyMapping entries, and the Count
 * property grows or shrinks that list. Any structure it does not expect is reported through
 * RaiseInvalidExtensionError.
 */
using System;
using System.Collections;
using SBASN1Tree;
using SBUtils;
using QUABELIO;

namespace SBX509Ext
{
	/* TElPolicyMappingsExtension */

	public class TElPolicyMappingsExtension : TElCustomExtension
	{
	protected internal ArrayList FList = new ArrayList();
		/* TElPolicyMappingsExtension.GetPolicies */
		protected internal TElPolicyMapping GetPolicies(int Index)
		{
			TElPolicyMapping result = FList[Index] as TElPolicyMapping;
			return result;
		}

		/* TElPolicyMappingsExtension.GetCount */
		protected internal int GetCount()
		{
			int result = FList.Count;
			return result;
		}

		/* TElPolicyMappingsExtension.SetCount */
		protected internal void SetCount(int Value)
		{
			if (Value < FList.Count)
			{
				FList.RemoveRange(Value, FList.Count - Value);
			}
			else
			{
				while (FList.Count < Value)
				{
					FList.Add(new TElPolicyMapping());
				}
			}
		}

		/* TElPolicyMappingsExtension.ClearList */
		protected internal void ClearList()
		{
			FList.Clear();
		}

		/* TElPolicyMappingsExtension.GetOID */
		protected internal override byte[] GetOID()
		{
			byte[] result = new byte[] { 0x55, 0x1D, 0x21 };
			return result;
		}

		/* TElPolicyMappingsExtension.Clear */
		protected internal override void Clear()
		{
			ClearList();
		}

		/* TElPolicyMappingsExtension.SetOID */
		protected internal override void SetOID(byte[] Value)
		{
		}

		/* TElPolicyMappingsExtension.SetValue */
		protected internal override void SetValue(byte[] Value)
		{
			// The base class takes the raw value first. Parsing follows, and it appends to any
			// entries already in the list.
			base.SetValue(Value);

			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			try
			{
				if (Tag.LoadFromBuffer(Value))
				{
					// Exactly one top-level field is required, and it must be a constrained tag of
					// type 48. Each child must also be type 48 and hold exactly two type 6 simple
					// tags.
					if (Tag.Count == 1 && Tag.GetField(0).CheckType(48, true))
					{
						for (Int32 i = 0, stop_ = (Tag.GetField(0) as TElASN1ConstrainedTag).Count - 1; i <= stop_; i++)
						{
							if ((Tag.GetField(0) as TElASN1ConstrainedTag).GetField(i).CheckType(48, true))
							{
								TElASN1ConstrainedTag Seq = (Tag.GetField(0) as TElASN1ConstrainedTag).GetField(i) as TElASN1ConstrainedTag;
								if (Seq.Count == 2 && Seq.GetField(0).CheckType(6, false) && Seq.GetField(1).CheckType(6, false))
								{
									// Count++ reads the current count n, then sets Count to n+1,
									// which appends a new mapping. Index n is that new entry, and
									// Count - 1 on the next line refers to it again.
									this[Count++].IssuerDomainPolicy = (Seq.GetField(0) as TElASN1SimpleTag).Content;
									this[Count - 1].SubjectDomainPolicy = (Seq.GetField(1) as TElASN1SimpleTag).Content;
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
				object TagObj = Tag;
				SBUtils.__Global.FreeAndNil(ref TagObj);
				Tag = TagObj as TElASN1ConstrainedTag;
			}
		}

		/* TElPolicyMappingsExtension.Create */
		public TElPolicyMappingsExtension() : 
			base()
		{
		}

		/* TElPolicyMappingsExtension.Remove */
		public void Remove(int Index)
		{
			FList.RemoveAt(Index);
		}

		/* Property TElPolicyMappingsExtension.Count */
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

		/* Property TElPolicyMappingsExtension.Policies */
		[System.Runtime.CompilerServices.IndexerName("Policies")]
		public TElPolicyMapping this[int Index]
		{
			get
			{
				return GetPolicies(Index);
			}
		}
	}
}

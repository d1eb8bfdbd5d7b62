/*
 * Keeps a list of revocation reference entries and converts it to and from one DER SEQUENCE for a
 * CMS attribute. GetValue adds one child tag per entry to an outer sequence and lets each entry's
 * SaveToTag fill it. SetValue clears the list and rebuilds it from a buffer that must hold exactly
 * one sequence. FList owns the entries: Add appends a blank entry, and the caller fills it through
 * the Refs indexer.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SBUtils;

namespace SBCMS
{
	/// <summary>
	/// Implements the revocation references attribute
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElCMSRevocationRefs : TElCMSProperty
	{
		/// <summary>
		/// Holds TElCMSRevocationRef objects in insertion order; the Refs indexer and RefCount read
		/// it directly.
		/// </summary>
		protected internal ArrayList FList;
		
		protected internal override byte[]/* of byte */ GetObjectID()
		{
			return (byte[]/* of byte */)SBConstants.__Global.SB_OID_REVOCATION_REFS;
		}

		protected internal override byte[]/* of byte */ GetValue()
		{
			byte[] /* of byte */ result = null;
			SBASN1Tree.TElASN1ConstrainedTag seq = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				seq.TagId = QUABELIO.__Global.SB_ASN1_SEQUENCE;
				for (int i = 0, j = RefCount - 1; i <= j; i++)
				{
					// AddField(true) appends a constructed child, and GetField returns it so the
					// entry can write its own fields into it.
					SBASN1Tree.TElASN1ConstrainedTag seqEnt = (SBASN1Tree.TElASN1ConstrainedTag)(seq.GetField(seq.AddField(true)));
					this[i].SaveToTag(seqEnt);
				}
				int dataSize = 0;
				// The first pass, with a null buffer and a size of 0, sets dataSize to the length
				// needed; the buffer is then sized and the second pass writes into it.
				seq.SaveToBuffer(ref result, ref dataSize);
				SBUtils.__Global.SetLength(ref result, dataSize);
				seq.SaveToBuffer(ref result, ref dataSize);
				SBUtils.__Global.SetLength(ref result, dataSize);
			}
			finally
			{
				object Obj = seq;
				SBUtils.__Global.FreeAndNil(ref Obj);
				seq = Obj as SBASN1Tree.TElASN1ConstrainedTag;
			}
			return result;
		}

		protected internal override void SetValue(byte[] Value)
		{
			// The list is emptied before parsing, so entries from an earlier value never mix with
			// the new ones; if an exception is thrown midway, entries added before it stay in the
			// list.
			Clear();
			SBASN1Tree.TElASN1ConstrainedTag top = new SBASN1Tree.TElASN1ConstrainedTag();
			try
			{
				// Rejects the value unless it parses, yields exactly one top-level tag, and that
				// tag is a constructed SEQUENCE.
				if (!(top.LoadFromBuffer(Value)) || ((top.Count != 1) || !(top.GetField(0).CheckType(QUABELIO.__Global.SB_ASN1_SEQUENCE, true))))
				{
					throw new EElCMSError("Invalid revocation references");
				}
				SBASN1Tree.TElASN1ConstrainedTag seq = (SBASN1Tree.TElASN1ConstrainedTag)(top.GetField(0));
				for (int i = 0, j = seq.Count - 1; i <= j; i++)
				{
					// Primitive children are skipped without error, so list positions can differ
					// from child positions in the encoding.
					if (seq.GetField(i).IsConstrained)
					{
						int k = Add();
						this[k].LoadFromTag((seq.GetField(i) as SBASN1Tree.TElASN1ConstrainedTag));
					}
				}
			}
			finally
			{
				object Obj = top;
				SBUtils.__Global.FreeAndNil(ref Obj);
				top = Obj as SBASN1Tree.TElASN1ConstrainedTag;
			}
		}

		protected internal TElCMSRevocationRef GetRevocationRef(int Index)
		{
			return (FList[Index] as TElCMSRevocationRef);
		}

		protected internal int GetRefCount()
		{
			return FList.Count;
		}

		protected override void Dispose(bool Disposing)
		{
			// The entries are cleared and FList released only when Disposing is true; the base
			// Dispose runs in every case through the finally block.
			if (!fj)
			{
				try
				{
					if (Disposing)
					{
						Clear();
						object t = FList;
						SBUtils.__Global.FreeAndNil(ref t);
						FList = t as ArrayList;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		public TElCMSRevocationRefs() : base()
		{
			FList = new ArrayList();
		}

		public int Add()
		{
			return FList.Add(new TElCMSRevocationRef());
		}

		public void Remove(int Index)
		{
			FList.RemoveAt(Index);
		}

		public void Clear()
		{
			FList.Clear();
		}


		[IndexerName("Refs")]
		public TElCMSRevocationRef this[int Index]
		{
			get
			{
				return GetRevocationRef(Index);
			}
		}

		public int RefCount
		{
			get
			{
				return GetRefCount();
			}
		}
	}
}

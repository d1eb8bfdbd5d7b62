/*
 * Treats a TSBUInt32Array as a sequence of 16-bit values stored two per 32-bit word, with Offset
 * added to every index. GetData extracts one half-word, and SetData rewrites one half while
 * keeping the other half of the word.
 */
using System;
using System.Runtime.InteropServices;
namespace SBBzip2Utils {
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TSBUInt16onUInt32Array {
		
		// Underlying array of 32-bit words
		public TSBUInt32Array Base_Array;
		
		// Offset: Start of the Record-Data
		public long Offset;
		
		public TSBUInt16onUInt32Array(TSBUInt32Array Base, string ParentName) {
			Base_Array= Base;
			Offset= 0;
		}
		public ushort GetData(int Index)  {
			ulong bi;
			uint wi;
			
			if (Base_Array == null)
				throw new Exception("Child byte array not defined!");
			
			// `%` and `*` evaluate left to right, so the shift is 0 for even positions (low half)
			// and 16 for odd positions (high half). For example, Index 3 with Offset 0 reads word
			// 1, bits 16-31.
			bi= (ulong)((Index + Offset) % 2*16);
			if (bi == 0) wi= Base_Array.GetData((int)((Index+Offset)/2) ) & 0xFFFF;
			else wi= Base_Array.GetData((int)((Index+Offset)/2) ) & 0xFFFF0000;
			
			wi= wi >> (int)((Index + Offset) % 2*16);
			
			return (ushort)(wi);
		}
		public void SetData(ushort Data, int Index) {
			uint b;
			ulong dmi;
			
			// Unlike GetData, which throws, a missing base array makes a write do nothing.
			if (Base_Array == null) {
				return;
			}
			
			dmi= (ulong)((Index + Offset) % 2*16);
			if (dmi == 0)
				b= Base_Array.GetData((int)((Index+Offset)/2) ) & 0xFFFF0000;
			else
				b= Base_Array.GetData((int)((Index+Offset)/2) ) & 0xFFFF;
			b |= (uint)(Data << (int)((Index + Offset) % 2*16));
			
			Base_Array.SetData(b, (int)((Index+Offset)/2) );
		}
	}
}

/*
 * Working state for keyed hashing: three 64-byte key arrays, a 64-byte data buffer, two sizes and
 * five 32-bit words.
 */
using System;
using System.Runtime;

namespace SBHMAC 
{
    public struct TMACSHA1Context
	{
		public byte[] NKey;
		public byte[] iKey;
		public byte[] oKey;
		public UInt32 Size;
		public byte[] Buffer;
		public UInt32 BufSize;
		public UInt32 A;
		public UInt32 B;
		public UInt32 C;
		public UInt32 D;
		public UInt32 E;
		/// <summary>
		/// Allocates the four arrays only; the numeric fields keep their current values.
		/// </summary>
		public void Initialize() 
		{
			NKey = new byte[64];
			iKey = new byte[64];
			oKey = new byte[64];
			Buffer = new byte[64];
		}
    }
}

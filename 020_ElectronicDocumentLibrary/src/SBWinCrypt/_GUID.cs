/*
 * A GUID held as three integer fields and a byte array.
 */
using System;
using System.Runtime;

namespace SBWinCrypt 
{
    public struct _GUID
	{
		public UInt32 Data1;
		public UInt16 Data2;
		public UInt16 Data3;
		public byte[] Data4;
	}
}

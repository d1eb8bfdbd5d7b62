/*
 * Lays out, byte-packed and in field order, the PKCS#11 initialize-arguments block: four mutex
 * callback pointers, a flags word and a reserved pointer.
 */
using System;
using System.Runtime.InteropServices;

namespace SBPKCS11Common
{
	[StructLayout(LayoutKind.Sequential, Pack=1)]
	public struct TPKCS11InitializeArgs
	{
		public IntPtr CreateMutex;
		public IntPtr DestroyMutex;
		public IntPtr LockMutex;
		public IntPtr UnlockMutex;
		public uint flags;
		public IntPtr pReserved;
	}
}

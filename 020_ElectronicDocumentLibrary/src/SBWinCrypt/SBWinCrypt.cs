/*
 * Callback types shaped like the CryptoAPI store enumeration callbacks, with pointers as IntPtr
 * and flags and results as uint.
 */
using System;
using SBWin32;

using SBWinCrypt;

namespace SBWinCrypt
{
    public delegate uint PFN_CERT_ENUM_PHYSICAL_STORE(IntPtr pvSystemStore, uint dwFlags, IntPtr pwszStoreName, IntPtr pStoreInfo, IntPtr pvReserved, IntPtr pvArg);

    public delegate uint PFN_CERT_ENUM_SYSTEM_STORE(IntPtr pvSystemStore, uint dwFlags, IntPtr pStoreInfo, IntPtr pvReserved, IntPtr pvArg);
}

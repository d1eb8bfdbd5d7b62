/*
 * Holds message texts for certificate-store errors and two native callbacks. The callbacks collect
 * store names into a TElStringList reached through a GCHandle passed as pvArg.
 */
using System;
using System.Runtime.InteropServices;
using SBStringList;
using SBUtils;
using SBPointerUtils;
using SBConstants;
using SBX509;
using QUABELIO;
using SBRDN;
using SBSettings;
using SBWinCrypt;

namespace SBWinCertStorage
{
    [StructLayout(LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)] 
    public sealed class __Global
    {
        internal const string SCertificateAlreadyExists = "Certificate already exists";
        internal const string SFailedToGetPrivateKey = "Failed to retrieve certificate private key";
        internal const string SWin32Error = "Win32 error";
        internal const string SInvalidPrivateKey = "Invalid private key";
        internal const string SFailedToAddCertificate = "Failed to add certificate to Windows storage due to error ";
        internal const string SIndexOutOfBounds = "Index out of bounds";
        internal const string SUnableToDeleteCertificate = "Unable to delete certificate";
        internal const string SFailedToOpenStore = "Failed to open storage";

		private __Global() { }// class


        /// <summary>
        /// The list comes from gch.Target, and an unallocated handle adds nothing. If the target is
        /// not a TElStringList, the as-cast gives null and Add throws. Each call returns 1.
        /// </summary>
        internal static uint CBF(IntPtr pvSystemStore, uint dwFlags, IntPtr pStoreInfo, IntPtr pvReserved, IntPtr pvArg) 
		{
			GCHandle gch = (GCHandle)pvArg;

            if (gch.IsAllocated) 
			{
				(gch.Target as SBStringList.TElStringList).Add(Marshal.PtrToStringUni(pvSystemStore));
			};

			return 1;
		}


        /// <summary>
        /// Same as CBF, but the name is read from pwszStoreName rather than pvSystemStore.
        /// </summary>
        internal static uint CBFPhysical(IntPtr pvSystemStore, uint dwFlags, IntPtr pwszStoreName, IntPtr pStoreInfo, IntPtr pvReserved, IntPtr pvArg) 
		{
			GCHandle gch = (GCHandle)pvArg;

            if (gch.IsAllocated) 
			{
				(gch.Target as SBStringList.TElStringList).Add(Marshal.PtrToStringUni(pwszStoreName));
			}


			return 1;
		}

	}  // class __Global

}

/*
 * Internal enum of registry key choices for license keys, holding the single member rkHK.
 */
using SBCustomCertStorage;
using SBDC;
using SBMD;
using SBRandom;
using SBRijndael;
using SBTripleDES;
using SBSHA1;
using SBStrUtils;
using SBUtils;
using SBX509;
using SBX509Ext;

using SBLicenseManager;

namespace SBLicenseManager
{
    internal enum TSBLicenseKeyRegKey
    {
        rkHK
    }
}

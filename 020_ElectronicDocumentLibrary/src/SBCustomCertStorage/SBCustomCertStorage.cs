/*
 * Enums that choose whether a file certificate storage is loaded immediately or on demand, and how
 * a key size lookup compares.
 */
using ElmanovMLTNET;
using QUABELIO;
using SBUtils;
using SBX509;
using SBX509Ext;
using SBStrUtils;
using SBPublicKeyCrypto;
using SBCryptoProvBuiltInPKI;

using SBCustomCertStorage;

namespace SBCustomCertStorage
{
    public enum TSBFileCertStorageAccessType
    {
        csatImmediate,
        csatOnDemand
    }

    public enum TSBKeySizeLookupOption
    {
        ksloSmaller,
        ksloGreater,
        ksloBetween
    }
}

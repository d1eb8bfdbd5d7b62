/*
 * Enums naming an ASN.1 data source, buffer or stream, and one stream access option.
 */
using SBCustomCertStorage;
using SBUtils;
using SBX509;
using QUABELIO;

using SBASN1Tree;

namespace SBASN1Tree
{
    internal enum TSBASN1DataSourceType
    {
        dstBuffer,
        dstStream
    }

    public enum TSBASN1StreamAccess
    {
        saStoreStream
    }

}

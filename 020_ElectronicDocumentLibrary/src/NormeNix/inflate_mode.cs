/*
 * Decoder states named after zlib's inflate stages, running from HEAD through block decoding to
 * CHECK and DONE, with BAD, MEM and SYNC last.
 */
using SBZGlobalsUnit;

using NormeNix;

namespace NormeNix
{
    public enum inflate_mode
    {
        HEAD,
        DICTID,
        DICT,
        TYPEB,
        TYPEDO,
        STORED,
        COPY,
        TABLE,
        LENLENS,
        CODELENS,
        LEN,
        LENEXT,
        DIST,
        DISTEXT,
        MATCH,
        LIT,
        CHECK,
        DONE,
        BAD,
        MEM,
        SYNC
    }

}

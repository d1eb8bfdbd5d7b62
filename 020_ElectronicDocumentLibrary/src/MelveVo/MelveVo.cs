/*
 * Signature for a function over internal_state_s and a flush value, both by reference, returning a
 * byte.
 */
using SBZGlobalsUnit;

using MelveVo;

namespace MelveVo
{
    public delegate byte compress_func(ref internal_state_s s, ref int flush);
}

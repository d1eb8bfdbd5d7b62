/*
 * Empty class deriving from __Global; it adds no members of its own.
 */
using SBUtils;

namespace SBTSPCommon {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
public class Unit : __Global
{
}
}

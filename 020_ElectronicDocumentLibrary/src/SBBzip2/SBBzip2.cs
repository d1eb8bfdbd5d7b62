/*
 * Output callback receiving Size bytes of Buffer from StartIndex plus a caller parameter,
 * returning bool.
 */
using System;
using SBUtils;

using SBBzip2;

namespace SBBzip2
{
    

    public delegate bool TSBBzip2OutputFunc(byte[] Buffer, int StartIndex, int Size, object Param);

}

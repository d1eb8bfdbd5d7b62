/*
 * Output callback receiving Size bytes of Buffer plus a caller parameter, returning bool.
 */
using System;
using OblaNix;
using SBZGlobalsUnit;
using SBUtils;
using MelveVo;

using SBZlib;

namespace SBZlib
{
    public delegate bool TSBZLibOutputFunc(byte[] Buffer, int Size, object Param);
}

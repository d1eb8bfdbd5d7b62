/*
 * Callback types for reading, skipping and reporting ASN.1 tags, either as events with a Sender or
 * as plain functions over byte-array streams.
 */
using System;
using SBUtils;

using QUABELIO;

namespace QUABELIO
{
    public delegate void TSBASN1ReadEvent(object Sender, byte[] Buffer, ref int Size);

    public delegate void TSBASN1SkipEvent(object Sender, ref long Count);

    /// <summary>
    /// Valid is passed by reference so a handler can mark the reported tag as invalid.
    /// </summary>
    public delegate void TSBASN1TagEvent(object Sender, short TagType, bool TagConstrained, byte[] Tag, int TagSize, long Size, byte[] Data, int BitRest, ref bool Valid);

    public delegate void TSBASN1TagHeaderEvent(object Sender, byte TagID, long TagLen, int HeaderLen, bool UndefLen);

    public delegate bool asn1tCallBackFunc(byte[] Stream, short TagType, bool TagConstrained, byte[] Tag, int TagSize, int Size, byte[] Data, int BitRest);

    public delegate int asn1tReadFunc(byte[] Stream, byte[] Data, int Size);

    public delegate void asn1tWriteFunc(byte[] Stream, byte[] Data, int Size, int FromIndex = 0);

}

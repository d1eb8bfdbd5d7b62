/*
 * Shared utility types: conversion flags and results, end-of-line markers, license kinds, progress
 * and notification callbacks, and TSBDisposableObjectList. That list is an ArrayList that owns
 * what it holds: while OwnsObjects is true, its overridden removal paths dispose IDisposable
 * elements. Extract, by contrast, takes an element out without disposing it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Security.Cryptography;

using SBUtils;

namespace SBUtils
{
    public enum ConversionFlags
    {
        strictConversion,
        lenientConversion
    }

    public enum ConversionResult
    {
        conversionOK,
        sourceExhausted,
        targetExhausted,
        sourceIllegal
    }

    public delegate bool TElMessageLoopEvent();

    internal enum TListNotification
    {
        lnAdded,
        lnExtracted,
        lnDeleted
    }

    public delegate void TNotifyEvent(object Sender);

    public enum TSBEOLMarker
    {
        emCRLF,
        emCR,
        emLF,
        emNone
    }

    public enum TSBLicenseType
    {
        ltPKI,
        ltSSLC,
        ltSSLS,
        ltSSHC,
        ltSSHS,
        ltSFTP,
        ltPGP,
        ltMIME,
        ltTrial,
        ltSFTPS,
        ltPDF,
        ltXML,
        ltFTPS,
        ltHTTPS,
        ltBizTalk
    }

    /// <summary>
    /// Cancel is passed by reference so a handler can stop the work. Total and Current are 64-bit,
    /// which allows large sizes.
    /// </summary>
    public delegate void TSBProgressEvent(object Sender, long Total, long Current, ref bool Cancel);

    public delegate void TSBProgressFunc(long Total, long Current, object Data, ref bool Cancel);

    public delegate void TSBTextDataEvent(object Sender, byte[] TextLine);

    
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    
    public partial class TSBDisposableObjectList : ArrayList, IDisposable
    {
        private object Clone()
        {
            object result = default;
            return result;
        }
        
        public override void Clear()
        {
            if (OwnsObjects)
            {
                // Elements that are not IDisposable are skipped here but still removed by
                // base.Clear.
                foreach (object el in this)
                {
                    if (el is IDisposable)
                        (el as IDisposable).Dispose();
                }
            }
            base.Clear();
        }
        
        public object Extract(object Item)
        {
            var result = default(object);
            // IndexOf finds the first match by Equals. If Item is absent, the method returns null
            // and the list is unchanged.
            int i = IndexOf(Item);
            if (i >= 0)
            {
                result = Item;
                // base.RemoveAt bypasses the overriding RemoveAt, so the element is not disposed
                // and the caller takes over its lifetime.
                base.RemoveAt(i);
            }
            return result;
        }
        
        public override void RemoveAt(int Index)
        {
            if (OwnsObjects)
            {
                // Disposal happens before removal, so the element is already disposed when
                // base.RemoveAt runs.
                var el = this[Index];
                if (el is IDisposable)
                    (el as IDisposable).Dispose();
            }
            base.RemoveAt(Index);
        }
        
        public override void RemoveRange(int Index, int aCount)
        {
            if (OwnsObjects)
            {
                // Disposes positions Index through Index + aCount - 1. For example, Index 2 and
                // aCount 3 gives positions 2, 3 and 4, and aCount 0 disposes nothing.
                for (var i = Index; i <= Index + aCount - 1; i++)
                {
                    object el = this[i];
                    if (el is IDisposable)
                        (el as IDisposable).Dispose();
                }
            }
            base.RemoveRange(Index, aCount);
        }
        
        public TSBDisposableObjectList()
        {
            // New lists own their elements by default; set OwnsObjects to false when the objects
            // belong elsewhere.
            FOwnsObjects = true;
        }
        
        public TSBDisposableObjectList(int capacity) : base(capacity)
        {
            FOwnsObjects = true;
        }
        
        public TSBDisposableObjectList(ICollection c) : base(c)
        {
            FOwnsObjects = true;
        }
        
        public bool OwnsObjects
        {
            get
            {
                return FOwnsObjects;
            }
            set
            {
                FOwnsObjects = value;
            }
        }
    }
}

/*
 * Holds an expanded Camellia key as three jagged arrays of 32-bit words.
 */
using System;
using System.Runtime;

namespace SBCamellia 
{
    public struct TSBCamelliaExpandedKey
    {
        public UInt32[][] K;
        public UInt32[][] KE;
        public UInt32[][] KW;
    }
}

/*
 * Defines an internal exception type that adds no state of its own; all four constructors pass
 * straight through to Exception.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace QUABELIO
{
    // End Of Stream
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    internal class EASN1StreamEnd : Exception
    {
        public EASN1StreamEnd() { }
        public EASN1StreamEnd(String message) : base(message) { }
        public EASN1StreamEnd(String message, Exception innerException) : base(message, innerException) { }
        /// <summary>
        /// Rebuilds the exception from serialized data through the base constructor, which restores
        /// its message and inner exception.
        /// </summary>
        protected EASN1StreamEnd(SerializationInfo info, StreamingContext context) : base(info, context) { }
    }
}

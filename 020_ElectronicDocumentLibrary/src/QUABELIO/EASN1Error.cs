/*
 * Defines an exception type that adds no state of its own and passes its message and optional
 * inner exception to the base class.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;

namespace QUABELIO
{
    [System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
    public class EASN1Error : Exception
    {
        public EASN1Error() { }
        public EASN1Error(string message) : base(message) { }
        public EASN1Error(string message, Exception innerException) : base(message, innerException) { }
        /// <summary>
        /// Rebuilds the exception from serialized data through the base class.
        /// </summary>
        protected EASN1Error(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context) : base(info, context) { }
    }
}

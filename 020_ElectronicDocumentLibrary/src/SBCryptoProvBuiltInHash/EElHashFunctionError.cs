/*
 * Defines an exception type that adds no members of its own, with the four standard constructors
 * each passing its arguments straight to the matching Exception constructor.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace SBCryptoProvBuiltInHash
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class EElHashFunctionError : Exception
    {
        public EElHashFunctionError()
        {
        }

        public EElHashFunctionError(string message)
            : base(message)
        {
        }

        public EElHashFunctionError(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// Rebuilds the message and other base state from serialized data when an instance is
        /// deserialized.
        /// </summary>
        protected EElHashFunctionError(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}

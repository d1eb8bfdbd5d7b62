using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

namespace SBCryptoProvBuiltInHash
{
    /// <summary>
    /// The exception is thrown when one or more of built-in hash functions is unsupported in current environment.
    /// </summary>
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class EElHashFunctionUnsupportedError : EElHashFunctionError
    {
        /// <summary>
        /// Creates an instance of the EElHashFunctionUnsupportedError class.
        /// </summary>
        public EElHashFunctionUnsupportedError() : base()
        {
        }
        /// <summary>
        /// Creates an instance of the EElHashFunctionUnsupportedError class using the specified error message.
        /// </summary>
        /// <param name="message">Error message from the component.</param>
        public EElHashFunctionUnsupportedError(String message) : base (message)
        {
        }
        /// <summary>
        /// Creates an instance of the EElHashFunctionUnsupportedError class using the specified message and
        /// inner exception.
        /// </summary>
        /// <param name="message">Error message from the component.</param>
        /// <param name="innerException">Inner exception.</param>
        public EElHashFunctionUnsupportedError(String message, Exception innerException) : base (message, innerException)
        {
        }
        /// <summary>
        /// Creates an instance of the EElHashFunctionUnsupportedError class from serialized data.
        /// </summary>
        /// <param name="info">Serialized object data.</param>
        /// <param name="context">Source or destination of the serialization.</param>
        protected EElHashFunctionUnsupportedError(SerializationInfo info, StreamingContext context) : base (info, context)
        {
        }
    }
}

/*
 * Defines an exception type that adds no fields of its own; each of its constructors passes its
 * arguments unchanged to the matching Exception constructor.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace SBPKCS10
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class EElCertificateRequestException : Exception
    {
        public EElCertificateRequestException()
        {
        }

        public EElCertificateRequestException(string message)
            : base(message)
        {

        }

        public EElCertificateRequestException(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// Used when the exception is deserialized; the base constructor restores the message and
        /// inner exception from the info.
        /// </summary>
        protected EElCertificateRequestException(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}

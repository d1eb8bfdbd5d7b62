/*
 * Exception type for conversion failures. It has the four standard exception constructors, each of
 * which passes its arguments straight to Exception.
 */
namespace SBUtils
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.Serialization;

    [StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class EConvertError : Exception
    {
        public EConvertError()
        {
        }

        public EConvertError(string message) : base(message)
        {
        }

        public EConvertError(string message, Exception innerException) : base(message, innerException)
        {
        }

        /// <summary>
        /// Runtime serialization uses this constructor to rebuild the exception from
        /// SerializationInfo.
        /// </summary>
        protected EConvertError(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }
    }
}

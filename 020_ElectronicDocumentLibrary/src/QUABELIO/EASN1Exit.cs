/*
 * Defines an exception type with no state of its own: each of its four constructors passes its
 * arguments straight to the matching Exception constructor.
 */
using System;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
namespace QUABELIO
{
    //@modify 2013.08.15 EASN1Exit替换成Exception
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    class EASN1Exit : Exception
    {
        public EASN1Exit()
            : base()
        {
        }

        public EASN1Exit(string message)
            : base(message)
        {
        }

        public EASN1Exit(string message, Exception innerException)
            : base(message, innerException)
        {
        }

        /// <summary>
        /// Used when the exception is deserialized: the base constructor restores the message and
        /// inner exception from the stored info.
        /// </summary>
        protected EASN1Exit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
        }
    }
}

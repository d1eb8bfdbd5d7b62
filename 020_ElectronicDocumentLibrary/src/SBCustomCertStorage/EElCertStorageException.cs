/*
 * An exception type with no state of its own; each constructor passes its message, inner exception
 * or serialization data unchanged to the Exception base.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;


namespace SBCustomCertStorage 
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class EElCertStorageException : Exception 
    {
		public EElCertStorageException()
		{
		}

		public EElCertStorageException(string message) : base(message) 
        {
		}

		public EElCertStorageException(string message, Exception innerException) : base(message, innerException) 
        {
        }

		/// <summary>
		/// Lets runtime serialization rebuild the exception from stored data.
		/// </summary>
		protected EElCertStorageException(SerializationInfo info, StreamingContext context) : base(info, context) 
        {
		}
	}
}

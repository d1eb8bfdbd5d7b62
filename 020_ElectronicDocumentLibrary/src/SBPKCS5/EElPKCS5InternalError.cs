/*
 * Declares an exception deriving from EElPKCS5Error whose constructors just pass their arguments
 * to the base, adding no state.
 */
using System;
using System.Runtime.InteropServices;

namespace SBPKCS5
{
	#region Exceptions

	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class EElPKCS5InternalError : EElPKCS5Error
	{
		public EElPKCS5InternalError() { }
		public EElPKCS5InternalError(string message) : base(message) { }
		public EElPKCS5InternalError(string message, Exception innerException) : base(message, innerException) { }
		/// <summary>
		/// Rebuilds the exception from serialized data through the base class.
		/// </summary>
		protected EElPKCS5InternalError
		(
			System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context
		) : base(info, context) { }
	}

	#endregion
}

/*
 * Raised when a certificate is not found; hands message and code on to ECertStorageError.
 */
using System.Windows.Forms;
using System.Resources;

namespace SBUtils
{
	public class ECertNotFoundError : ECertStorageError
	{
		public ECertNotFoundError(string Message) : base(Message)
		{
		}

		public ECertNotFoundError(string Message, int Code, int Fake = 0)
			: base(Message, Code, Fake)
		{
		}
	}
}

/*
 * Certificate-layer exception that passes its message, Code and Fake straight to EZalreNoError.
 */
using SBUtils;

namespace SBX509
{
	public class EX509Error : EZalreNoError
	{
		public EX509Error(string Message) : base(Message)
		{
		}

		public EX509Error(string Message, int Code, int Fake = 0) : base(Message, Code, Fake)
		{
		}
	}
}

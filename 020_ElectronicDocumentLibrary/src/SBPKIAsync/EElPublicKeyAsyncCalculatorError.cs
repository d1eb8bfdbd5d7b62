/*
 * Exception type whose constructors forward the message and, optionally, a code and a Fake value
 * (default 0) unchanged to EZalreNoError.
 */
using SBUtils;

namespace SBPKIAsync {
[System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Auto, CharSet = System.Runtime.InteropServices.CharSet.Auto)]
internal class EElPublicKeyAsyncCalculatorError : EZalreNoError 
{
	public EElPublicKeyAsyncCalculatorError(string Message) : base(Message)
	{
	}
	public EElPublicKeyAsyncCalculatorError(string Message, int Code, [System.Runtime.InteropServices.DefaultParameterValue(0)] int Fake) : base(Message, Code, Fake)
	{
	}
}
}

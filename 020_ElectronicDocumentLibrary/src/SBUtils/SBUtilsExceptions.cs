/*
 * EZalreNoError adds a numeric ErrorCode to Exception. ECertificateError reuses both of its
 * constructors unchanged.
 */
using System;
using System.Runtime.InteropServices;

namespace SBUtils
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class EZalreNoError : Exception
    {
        private int FCode;

        public EZalreNoError(string Message)
            : base(Message)
        {
            this.FCode = 0;
        }

        /// <summary>
        /// The code is appended to the message, so ("Bad key", 7) gives "Bad key (error code is
        /// 7)". The one-argument form keeps the message as given and sets the code to 0.
        /// </summary>
        public EZalreNoError(string Message, int Code, [DefaultParameterValue(0)] int Fake)
            : base(Message + " (error code is " + Code + ")")
        {
            this.FCode = Code;
        }

        public int ErrorCode
        {
            get
            {
                return this.FCode;
            }
        }
    }

    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class ECertificateError : EZalreNoError
    {
        public ECertificateError(string Message)
            : base(Message)
        {
        }

        public ECertificateError(string Message, int Code, [DefaultParameterValue(0)] int Fake)
            : base(Message, Code, Fake)
        {
        }
    }
}

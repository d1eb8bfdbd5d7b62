/*
 * Runs a request cycle through an event handler rather than a connection of its own.
 * PerformRequest writes the bytes from CreateRequest into a memory stream and passes it, with an
 * empty response stream, to OnOCSPValidationNeeded. Whatever the handler writes back goes to
 * ProcessReply. The handler can stop the check by setting its Validate flag to false.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.InteropServices;
using SBUtils;
using QUABELIO;
using SBASN1Tree;
using SBX509;
using SBHTTPSConstants;
using SBSubscriber;
using SBTrustedCertificateStore;
using TypInfo;
using SBASN1Asn;
using SBSharedResource;
using SBCryptoProv;
using SBPKCS10;
using SBConstants;
using SBRDN;
using SBSHA256;
using SBPublicKeyCrypto;
using SBPublicKeyCryptoUtils;
using SBCertificateCore;
using SBSHA;
using SBCrypto;
using SBSHA512;
using SBCertStorageCustom;
using SBSocket;
using SBCryptoProvUtils;
using SBPKCS7;
using SBMD5;
using SBUtilsCore;
using SysUtils;

namespace SBOCSPClient
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
	[ToolboxItem(true)]
    public class TElFileOCSPClient : TElOCSPClient
	{
		private TSBOCSPValidationNeededEvent FOnOCSPValidationNeeded;

	protected override int PerformRequest(ref short ServerResult, ref byte[] Reply)
	{
		byte[] Request = null;
		MemoryStream Stream;

		int result = 0;
		// With no subscriber, no request is built and 79877 is returned.
		if (FOnOCSPValidationNeeded == null)
			return 79877;

		Stream = new MemoryStream();
		MemoryStream ResponseStream = new MemoryStream();
		try
		{
			CreateRequest(ref Request);
			Stream.Write(Request, 0, (Request == null) ? 0 : Request.Length);
			// Rewound so the handler reads the request from its first byte.
			Stream.Position = 0;
			bool Validate = true;
			// With several subscribers, each one receives the Validate value left by the one
			// before, so the last handler decides.
			FOnOCSPValidationNeeded(this, Stream, ResponseStream, ref Validate);

			// Validate false returns 79878 and leaves Reply untouched.
			if (!Validate)
			{
				result = 79878;
				return result;
			}

			SBUtils.__Global.SetLength(ref Reply, (int)ResponseStream.Length);

			// A handler that wrote nothing yields 79875 without calling ProcessReply.
			if ((Reply == null ? 0 : Reply.Length) == 0)
			{
				result = 79875;
				return result;
			}

			ResponseStream.Position = 0;
			ResponseStream.Read(Reply, 0, (Reply == null) ? 0 : Reply.Length    );
			result = ProcessReply(Reply, ref ServerResult);
		}
		finally
		{
			// This finally block runs on every return path, the early ones included, so both
			// streams are released each time.
			object TempObj = Stream;
			SBUtils.__Global.FreeAndNil(ref TempObj);
			Stream = TempObj as MemoryStream;
			TempObj = ResponseStream;
			SBUtils.__Global.FreeAndNil(ref TempObj);
			ResponseStream = TempObj as MemoryStream;
		}

		return result;
	}

	public event TSBOCSPValidationNeededEvent OnOCSPValidationNeeded
	{ add { FOnOCSPValidationNeeded = Delegate.Combine(FOnOCSPValidationNeeded, value) as TSBOCSPValidationNeededEvent; } remove { FOnOCSPValidationNeeded = Delegate.Remove(FOnOCSPValidationNeeded, value) as TSBOCSPValidationNeededEvent; } }

	public TElFileOCSPClient(System.ComponentModel.Component Owner) : base(Owner)
	{
	}
	public TElFileOCSPClient() : base()
	{
	}

}

}

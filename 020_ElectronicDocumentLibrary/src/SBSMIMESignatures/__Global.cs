/*
 * Holds fields for the S/MIME signatures namespace: two public message status codes and internal
 * buffer fields for algorithm and attribute object identifiers, for use by other code in the
 * library.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;
namespace SBSMIMESignatures
{
#region Unit Declaration
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]

	
	public class __Global
	{
		internal static SBUtils.TBufferTypeConst OID_DES_EDE3_CBC = "";

		/// <summary>
		/// Error code for an invalid message digest; the warning code below is one higher.
		/// </summary>
		public const int SB_MESSAGE_ERROR_INVALID_MESSAGE_DIGEST = 8272;

		public const int SB_MESSAGE_WARNING_OMITTED_MESSAGE_DIGEST = 8273;

		internal static SBUtils.TBufferTypeConst OID_RC2_CBC = "";

		internal static SBUtils.TBufferTypeConst OID_CONTENT_TYPE = "";

		internal static SBUtils.TBufferTypeConst OID_SIGNING_TIME = "";

		internal static SBUtils.TBufferTypeConst OID_MESSAGE_DIGEST = "";

		internal static SBUtils.TBufferTypeConst OID_SMIME_CAPABILITIES = "";

		internal static SBUtils.TBufferTypeConst OID_DES_CBC = "";
#endregion
	}
}

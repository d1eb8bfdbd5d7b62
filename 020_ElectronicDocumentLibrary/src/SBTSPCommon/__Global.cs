/*
 * Time-stamping constants: error codes, failure-info values, two byte identifiers and a message
 * string.
 */
using SBUtils;
using SBX509;
using SBX509Ext;

namespace SBTSPCommon
{
	public class __Global
	{
		/// <summary>
		/// Each SB_TSP_ERROR code is 81920 + 2048 + n. For example, SB_TSP_ERROR_ABORTED is 83969
		/// and SB_TSP_ERROR_UNEXPECTED_CERTIFICATES is 83976; the codes share the facility base and
		/// the protocol flag and differ only in n.
		/// </summary>
		public const int ERROR_FACILITY_TSP = 81920;
		public const int ERROR_TSP_PROTOCOL_ERROR_FLAG = 2048;
		public const int SB_TSP_ERROR_ABORTED = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 1;
		public const int SB_TSP_ERROR_NO_REPLY = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 2;
		public const int SB_TSP_ERROR_NO_PARAMETERS = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 3;
		public const int SB_TSP_ERROR_NO_CERTIFICATES = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 4;
		public const int SB_TSP_ERROR_WRONG_DATA = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 5;
		public const int SB_TSP_ERROR_WRONG_IMPRINT = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 6;
		public const int SB_TSP_ERROR_WRONG_NONCE = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 7;
		public const int SB_TSP_ERROR_UNEXPECTED_CERTIFICATES = ERROR_FACILITY_TSP + ERROR_TSP_PROTOCOL_ERROR_FLAG + 8;
		
		/// <summary>
		/// The values are sparse and mostly not powers of two, so they are distinct codes rather
		/// than combinable bits.
		/// </summary>
		public const short tfiBadAlg = 0;
		public const short tfiBadRequest = 2;
		public const short tfiBadDataFormat = 5;
		public const short tfiTimeNotAvailable = 14;
		public const short tfiUnacceptedPolicy = 15;
		public const short tfiUnacceptedExtension = 16;
		public const short tfiAddInfoNotAvailable = 17;
		public const short tfiSystemFailure = 25;
		
		public static readonly TBufferTypeConst SB_TSP_OID_AUTHENTICODE_TIMESTAMP = new byte[] {43, 6, 1, 4, 1, 130, 55, 2, 1, 255, 10, 3, 2};
		/// <summary>
		/// Same bytes as PKCS7Data in SBCustomCertStorage.
		/// </summary>
		public static readonly TBufferTypeConst SB_TSP_OID_PKCS7_DATA = new byte[] {42, 134, 72, 134, 247, 13, 1, 7, 1};

		internal const string SInvalidObjectType = "Invalid object type";
	}
}

/*
 * Holds lookup tables and messages for PKCS #5 password-based encryption. The arrays run in
 * parallel: the entries at one index, 0 to 6, describe one algorithm, giving its identifier, hash
 * function, block function and scheme.
 */
using SBUtils;

namespace SBPKCS5
{
	public sealed class __Global
	{
		internal static readonly int[/* 0...6 */] SB_PKCS5_SUPPORTED_ALGs = new int[/* 0...6 */ ]{29217, 29219, 29221, 29218, 29220, 29222, 29250};
		internal static readonly SBUtils.TBufferTypeConst[/* 0...6 */] SB_PKCS5_SUPPORTED_OIDs = new SBUtils.TBufferTypeConst[/* 0...6 */ ]{"", "", "", "", "", "", ""};
		internal static readonly int[/* 0...6 */] SB_PKCS5_HASH_FUNCTIONS = new int[/* 0...6 */ ]{28931, 28930, 28929, 28931, 28930, 28929, 32767};
		internal static readonly int[/* 0...6 */] SB_PKCS5_BLOCK_FUNCTIONS = new int[/* 0...6 */ ]{28674, 28674, 28674, 28676, 28676, 28676, 32767};
		internal static readonly int[/* 0...6 */] SB_PKCS5_PBES_FUNCTIONS = new int[/* 0...6 */ ]{29249, 29249, 29249, 29249, 29249, 29249, 29250};
		/// <summary>
		/// {0} is a format placeholder for the name of the algorithm that was rejected.
		/// </summary>
		internal const string SUnsupportedAlgorithm = "Unsupported algorithm: {0}";
		internal const string SInvalidParameters = "Invalid parameters";
		internal const string SInternalError = "Internal error";
		internal const string SDigestTooShort = "Digest too short";
		internal const string SInvalidSaltOrIterationCount = "Invalid salt or iteration count";
		/// <summary>
		/// Must equal the length of each parallel array; adding an algorithm means extending every
		/// array at the same index.
		/// </summary>
		internal const int SB_PKCS5_SUPPORTED_COUNT = 7;

		private __Global()
		{
		}
	}
}

/*
 * Shared PKI constants. The cvo values are distinct powers of two that can be combined, for
 * example cvoValidateChains | cvoCheckRevocationStatus = 10. The ps and pfi values are consecutive
 * codes starting at 0, so OR-ing them overlaps: psGrantedWithMods | psRejection gives 3, the same
 * as psWaiting.
 */
using SBUtils;
namespace SBPKICommon
{
	public class __Global
	{
		public const short cvoRecursiveValidation = 1;
		public const short cvoValidateChains = 2;
		public const short cvoValidateTimes = 4;
		public const short cvoCheckRevocationStatus = 8;
		public const short cvoRequireTimestamps = 16;
		public const short cvoIgnoreLocalTimestamps = 32;
		public const short cvoValidateTrusts = 64;

		public const short psGranted = 0;
		public const short psGrantedWithMods = 1;
		public const short psRejection = 2;
		public const short psWaiting = 3;
		public const short psRevocationWarning = 4;
		public const short psRevocationNotification = 5;
		public const short psKeyUpdateWarning = 6;

		public const short pfiBadAlg = 0;
		public const short pfiBadMessageCheck = 1;
		public const short pfiBadRequest = 2;
		public const short pfiBadTime = 3;
		public const short pfiBadCertId = 4;
		public const short pfiBadDataFormat = 5;
		public const short pfiWrongAuthority = 6;
		public const short pfiIncorrectData = 7;
		public const short pfiMissingTimeStamp = 8;
		public const short pfiBadPOP = 9;
	}
}

/*
 * Holds shared flag constants, two byte-array identifiers, error message strings and two
 * comparison helpers for the certificate storage code. Within each of the lc, lo, dlo, kulo, cso
 * and fcso groups the values are distinct powers of two, so they can be combined with bitwise OR
 * and tested with AND; for example lcIssuer | lcSerialNumber is 1025. NonstrictCompareRDN checks
 * whether one name is contained in another, and CompareBufferType is a plain byte comparison.
 */
using SBConstants;
using SBUtils;

namespace SBCustomCertStorage
{
	public class __Global
	{
		public const short lcIssuer = 1;
		public const short lcSubject = 2;
		public const short lcValidity = 4;
		public const short lcPublicKeyAlgorithm = 8;
		public const short lcSignatureAlgorithm = 16;
		public const short lcPublicKeySize = 32;
		public const short lcAuthorityKeyIdentifier = 64;
		public const short lcSubjectKeyIdentifier = 128;
		public const short lcKeyUsage = 256;
		public const short lcEmail = 512;
		public const short lcSerialNumber = 1024;
		public const short lcPublicKeyHash = 2048;
		public const short lcCertificateHash = 4096;

		public const short loExactMatch = 1;
		public const short loMatchAll = 2;

		public const short dloBefore = 1;
		public const short dloAfter = 2;
		public const short dloBetween = 4;

		public const short kuloMatchAll = 1;

		public const short csoStrictChainBuilding = 1;

		public const int fcsoSaveOnDestroy = 1;
		public const int fcsoSaveOnFilenameChange = 2;
		public const int fcsoSaveOnChange = 4;

		internal static TBufferTypeConst PKCS7OID = new byte[] {42, 134, 72, 134, 247, 13, 1, 7};
		/// <summary>
		/// Same bytes as PKCS7OID with one extra trailing byte.
		/// </summary>
		internal static TBufferTypeConst PKCS7Data = new byte[] {42, 134, 72, 134, 247, 13, 1, 7, 1};
		internal const string SNoSignedData = "No signed data found";
		internal const string SUnableToMountStorage = "Unable to mount file storage";
		

		public __Global()
		{
		}

		/// <summary>
		/// Returns true when every attribute of InnerRDN has a match in OuterRDN with equal OID,
		/// equal value bytes and equal tag. Order is ignored and extra outer attributes are
		/// allowed. An empty InnerRDN gives true, and the first unmatched inner attribute ends the
		/// search with false. Two inner attributes may both match the same outer attribute.
		/// </summary>
		internal static bool NonstrictCompareRDN(SBRDN.TElRelativeDistinguishedName InnerRDN, SBRDN.TElRelativeDistinguishedName OuterRDN) {
			bool result = false;
			for (int i = 0; i < InnerRDN.Count; i++) {
				byte[] InnerOID = InnerRDN.get_OIDs(i);
				byte[] InnerValue = InnerRDN[i];
				byte InnerTag = InnerRDN.get_Tags(i);
				
				bool Found = false;
				for (int j = 0; j < OuterRDN.Count; j++)
				{
					if (SBUtils.__Global.CompareMem(OuterRDN.get_OIDs(j), InnerOID) && SBUtils.__Global.CompareMem(OuterRDN[j], InnerValue) && OuterRDN.get_Tags(j) == InnerTag)
					{
						Found = true;
						break;
					}
				}
				if (!Found)
					return result;
			}
			return true;
		}

		internal static bool CompareBufferType(byte[] B1, byte[] B2) {
			return SBUtils.__Global.CompareMem(B1, B2);
		}
	}
}

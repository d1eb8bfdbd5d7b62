/*
 * Groups the text fields of an X.509 distinguished name in one value type.
 */
using SBStrUtils;

namespace SBX509
{
	public struct
	TName
	{
		public string Country;
		public string StateOrProvince;
		public string Locality;
		public string Organization;
		public string OrganizationUnit;
		public string CommonName;
		public string EMailAddress;
	}
}

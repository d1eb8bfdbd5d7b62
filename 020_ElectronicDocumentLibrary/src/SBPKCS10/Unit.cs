/*
 * Unit inherits the accessible members of the SBPKCS10 __Global class and adds none of its own.
 */
namespace SBPKCS10
{
	public class Unit : __Global
	{
	}
}

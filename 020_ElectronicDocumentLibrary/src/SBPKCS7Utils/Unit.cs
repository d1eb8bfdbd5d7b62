/*
 * Empty subclass of __Global that adds no members.
 */
namespace SBPKCS7Utils
{
	public class Unit : __Global
	{
	}
}

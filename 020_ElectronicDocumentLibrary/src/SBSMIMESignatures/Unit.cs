/*
 * Declares a public class with no members of its own, exposing only what it inherits from
 * __Global.
 */
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SBConstants;
using SBRandom;
using SBSymmetricCrypto;
using SBUtils;
namespace SBSMIMESignatures
{
	using SBUtils;
	using System.Runtime.InteropServices;

	using SBX509;
	using SBSharedResource;
#region Unit Declaration
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]

	
	public class Unit : __Global
	{
#endregion
	}
}

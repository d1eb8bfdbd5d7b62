/*
 * Declares TElNetscapeServerName as a TElNetscapeString with no added members. Its empty
 * constructor leaves all state and behaviour to the base class, so the type only distinguishes
 * this extension by its class.
 */
using System.Runtime.InteropServices;
using System.Runtime;
using System.Runtime.CompilerServices;
using SBUtils;
using SBTypes;
using SBConstants;
using SBMD;
using SBRSA;
using SBSHA;
using SBX509;
using QUABELIO;
using SBASN1Tree;
using SBNeTypes;
using SBMath;
using SBHMAC;
using SBB64;
using SBDSA;
using SBDES;
using SBSHA2;
using System.Windows.Forms;
using SBMessageDigest;
using SBSHA1;
using Microsoft.Win32;
using SBLDAP;
using SBLDAPClient;
using SBLDAPUtils;
using SBLDAPTypes;
using SBPGPHash;
using SBX509Tools;
using SBPKCS7;
using TALVADOR;
using SBAESCTR;
using SBPEM;
using SBPKCS10;
using SBSymmetricCrypto;
using SBX509Ext;
namespace SBX509Ext
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElNetscapeServerName : TElNetscapeString
	{
		public TElNetscapeServerName()
		{
		}
	}
}

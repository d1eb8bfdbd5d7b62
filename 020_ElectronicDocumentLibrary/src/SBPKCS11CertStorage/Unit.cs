/*
 * Declares Unit as a class deriving from SBPKCS11CertStorage.__Global with only an empty public
 * constructor. It adds no members of its own and makes that base type available as an instantiable
 * class.
 */
using SBUtils;
using TypInfo;
using System.Runtime.InteropServices;
using SBCertStorageCustom;
using SBUtilsCore;
using SBCryptoProv;
using SBPublicKeyCrypto;
using SBUtilsPlugins;
using SBStrUtils;
using SBTypes;
using SBStructDefs;
using SBHMAC;
using SBPublicKeyCryptoUtils;
using SBCertStorageCustomUtils;
using SBMemUtils;
using SBPerformanceSettings;
using SBPerformanceSettingsDefs;
using SBDirAttrs;
using SBLDAPUtils;
using SBLDAPAttrs;
using SBX509;
using SBX509Ext;
using QUABELIO;
using SBASN1Tree;
using SBRDN;
using SBConstants;
using SBSHA;
using SBSHA256;
using SBSHA512;
using SBMD5;
using SBMD2;
using SBMD4;
using SBCryptoProvPKCS11;
using SBCryptoProvUtils;
using SBRSA;
using SBPKCS11;
using SBPKCS11Lib;
using SBXMLDefs;

namespace SBPKCS11CertStorage
{
	[StructLayout(LayoutKind.Auto, CharSet=CharSet.Auto)]
    public class Unit : SBPKCS11CertStorage.__Global
	{
		/// <summary>
		/// Does nothing beyond calling the base constructor.
		/// </summary>
		public Unit() : base()
		{
		}
	}

}

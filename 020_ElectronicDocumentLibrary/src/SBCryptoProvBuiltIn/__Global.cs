/*
 * Holds the scheme names pkcs#1, oaep and pss as buffer constants. It also converts the built-in
 * symmetric cipher mode and padding enums to and from plain integers. Each pair of overloads is a
 * switch in both directions, so a value added to one direction must be added to the other to
 * round-trip.
 */
using System.Runtime.InteropServices;
using SBUtils;
using SBCryptoProv;
using SBPublicKeyCrypto;
using SBKeyMaterial;
using SBUtilsCore;
using SysUtils;
using SBCryptoProvBuiltInSym;
using SBMath;
using SBRC2;
using SBRC4;
using SBMD5;
using SBSHA256;
using SBSHA512;
using SBHMAC;
using SBPBKDF1;
using SBPBKDF2;
using SBPEM;
using SBSHA1;
using SBCryptoProvUtils;
using SBPublicKeyCryptoUtils;
using TALVADOR;
using SBTwofish;
using SBDES;
using SBConstants;
using SBX509;
using SBRSA;
using SBDSA;
using SBDH;
using SBElGamal;
using SBRDN;
using SBBlowfish;
using SBASN1Tree;
using SBCrypto;
using TypInfo;
using SBCertStorageCustom;
using SBSHA;


namespace SBCryptoProvBuiltIn
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public sealed class __Global
	{
		private __Global()
		{
		}

		/// <summary>
		/// Used as a key-property value, for example as the key format that the PKCS#11 key's
		/// GetKeyProp reports.
		/// </summary>
		internal static readonly TBufferTypeConst SB_ALGSCHEME_PKCS1 = (TBufferTypeConst)"pkcs#1";
		internal static readonly TBufferTypeConst SB_ALGSCHEME_OAEP = (TBufferTypeConst)"oaep";
		internal static readonly TBufferTypeConst SB_ALGSCHEME_PSS = (TBufferTypeConst)"pss";

		/// <summary>
		/// The numbers do not follow the case order: CFB8 is 3 and CTR is 4. Any other mode,
		/// cmDefault included, becomes 0.
		/// </summary>
		internal static int ConvertSymmetricCipherMode(SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode Mode)
		{
			switch (Mode)
			{
				case SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmECB:
					return 1;
				case SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCBC:
					return 2;
				case SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCTR:
					return 4;
				case SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCFB8:
					return 3;
				default:
					return 0;
			}
		}

		/// <summary>
		/// Inverse of the mapping above: 0 and any unlisted number, such as 5, give cmDefault.
		/// Converting a mode to an int and back therefore returns the same mode only for ECB, CBC,
		/// CFB8, CTR and cmDefault.
		/// </summary>
		internal static SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode ConvertSymmetricCipherMode(int Mode)
		{
			switch (Mode)
			{
				case 1:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmECB;
				case 2:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCBC;
				case 4:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCTR;
				case 3:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmCFB8;
				default:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCryptoMode.cmDefault;
			}
		}

		/// <summary>
		/// Only PKCS5 has its own number (1); cpNone and any other padding become 0.
		/// </summary>
		internal static int ConvertSymmetricCipherPadding(SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCipherPadding Padding)
		{
			switch (Padding)
			{
				case SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCipherPadding.cpPKCS5:
					return 1;
				default:
					return 0;
			}
		}


		/// <summary>
		/// 1 gives cpPKCS5; every other value, for example 0 or 2, gives cpNone, so unknown numbers
		/// never raise an error.
		/// </summary>
		internal static SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCipherPadding ConvertSymmetricCipherPadding(int Padding)
		{
			switch (Padding)
			{
				case 1:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCipherPadding.cpPKCS5;
				default:
					return SBCryptoProvBuiltInSym.TSBBuiltInSymmetricCipherPadding.cpNone;
			}
		}
}

}

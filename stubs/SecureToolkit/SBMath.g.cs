// Stand-in for the SBMath unit of the crypto toolkit that 020 embeds (a commercial library whose units are not in
// the repository and that no registry serves). Only the types and members that 020's files name, with the
// signatures they use; members that the document jobs reach before the toolkit's licence check do the work,
// the rest refuse as the unlicensed toolkit does.

using System;
using System.IO;
using System.Runtime.InteropServices;
using static SecureToolkit.Licencia;

namespace SBMath
{
    using global::QUABELIO;
    using global::SBASN1;
    using global::SBASN1Tree;
    using global::SBCMS;
    using global::SBCRL;
    using global::SBCamellia;
    using global::SBConstants;
    using global::SBCryptoProv;
    using global::SBCryptoProvBuiltIn;
    using global::SBCryptoProvBuiltInPKI;
    using global::SBCryptoProvDefault;
    using global::SBCryptoProvPKCS11;
    using global::SBCryptoProvUtils;
    using global::SBCryptoProvWin32;
    using global::SBCustomCertStorage;
    using global::SBDES;
    using global::SBDSA;
    using global::SBElgamal;
    using global::SBJKS;
    using global::SBMD;
    using global::SBMSKeyBlob;
    using global::SBMessages;
    using global::SBOCSPClient;
    using global::SBOCSPCommon;
    using global::SBOCSPServer;
    using global::SBPEM;
    using global::SBPKCS10;
    using global::SBPKCS11Base;
    using global::SBPKCS11CertStorage;
    using global::SBPKCS12;
    using global::SBPKCS5;
    using global::SBPKCS7;
    using global::SBPKCS7Utils;
    using global::SBPKCS8;
    using global::SBPKIAsync;
    using global::SBPKICommon;
    using global::SBPublicKeyCrypto;
    using global::SBRC2;
    using global::SBRC4;
    using global::SBRIPEMD;
    using global::SBRSA;
    using global::SBRabbit;
    using global::SBRevokedKeys;
    using global::SBSHA;
    using global::SBSHA2;
    using global::SBSMIMESignatures;
    using global::SBSRP;
    using global::SBSocket;
    using global::SBSymmetricCrypto;
    using global::SBTSPCommon;
    using global::SBUtils;
    using global::SBWinCertStorage;
    using global::SBWinCrypt;
    using global::SBX509;
    using global::TALVADOR;
    public partial class TLInt
    {
        public TLInt() { }
        public dynamic Digits;
        public dynamic Length;
    }
    public partial class __Global
    {
        // A TLInt holds 32-bit digits, least significant first (Digits[0]), and Length digits in use; the array is
        // fixed, as the given code sets Length and writes Digits itself. Room for a product of two 16384-bit numbers.
        public static dynamic LCreate<T0>(out T0 a0) { a0 = (T0)(object)new TLInt { Digits = new uint[1024], Length = 1 }; return null; }
        public static dynamic SB_KEYPROP_ELGAMAL_G;
        public static dynamic SB_KEYPROP_ELGAMAL_P;
        public static dynamic SB_KEYPROP_ELGAMAL_X;
        public static dynamic SB_KEYPROP_ELGAMAL_Y;
        public static dynamic CompareContent(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic LCopy<T0>(ref T0 a0, dynamic a1) { throw Rechazo(); }
        public static dynamic LCopy2(dynamic a0, dynamic a1) { throw Rechazo(); }
        public static dynamic LDestroy<T0>(ref T0 a0) { throw Rechazo(); }
        // Reads the hex text a1 (most significant first) into a0.
        public static dynamic LInit<T0>(ref T0 a0, dynamic a1)
        {
            TLInt b = (TLInt)(object)a0; string hex = a1;
            LZero(ref b);
            for (int i = 0, fin = hex.Length; fin > 0; i++, fin -= 8)
                b.Digits[i] = Convert.ToUInt32(hex.Substring(Math.Max(0, fin - 8), Math.Min(8, fin)), 16);
            b.Length = Math.Max(1, (hex.Length + 7) / 8);
            while (b.Length > 1 && b.Digits[b.Length - 1] == 0) b.Length--;
            return null;
        }
        public static dynamic LMModPower<T3>(dynamic a0, dynamic a1, dynamic a2, ref T3 a3, dynamic a4, dynamic a5, dynamic a6) { throw Rechazo(); }
        // True when every digit in use is zero.
        public static dynamic LNull(dynamic a0)
        {
            for (int i = 0; i < a0.Length; i++) if (a0.Digits[i] != 0) return false;
            return true;
        }
        public static dynamic LZero<T0>(ref T0 a0)
        {
            TLInt b = (TLInt)(object)a0;
            Array.Clear(b.Digits, 0, b.Digits.Length);
            b.Length = 1;
            return null;
        }
        public static dynamic TrimParam(dynamic a0) { throw Rechazo(); }
    }
}

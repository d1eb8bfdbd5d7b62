/*
 * Derives a 20-byte revocation hash from a key string and checks it against a list of revoked
 * hashes. IsKeyRevoked turns the string into bytes, passes them to CalculateHashNET and compares
 * the result byte by byte with each list entry. CalculateHashNET folds the key bytes into eight
 * running byte values, uses them as an RC4 key, and RC4-encrypts the first 20 key bytes to produce
 * the hash.
 */
using System;
using System.Runtime.InteropServices;
using nlong = System.Int64;
using pint64 = System.IntPtr;
using PtrInt = System.IntPtr;
using SizeInt = System.IntPtr;
using SBConstants;
using SBRC4;
using SBTypes;
using SBUtils;
using static SBUtils.__Global;
using static SBRC4.__Global;
namespace SBRevokedKeys
{
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class __Global
    {
        internal static readonly byte[][] _RevokedKeys;
        /// <summary>
        /// Calculates the revocation hash of the given key
        /// </summary>
        /// <param name="Key">The key data</param>
        /// <returns>The revokation key hash of the public key</returns>
        internal static byte[] CalculateHashNET(byte[] Key)
        {
            // Revocation Key Hashing Algorithm
            byte arg = 0;
            byte longk = 0;
            byte l = 90;
            byte t = 12;
            byte x = 255;
            byte fo = 34;
            ushort pos = 0;
            int keyLength = (Key != null) ? Key.Length : 0;
            // Byte arithmetic wraps modulo 256. For a one-byte key 0x01 the loop ends with arg=1,
            // longk=1, l=91, t=13, x=240, fo=111 and pos=347.
            for (int i = 0, loop = keyLength - 1; i <= loop; i++)
            {
                arg ^= Key[i];
                longk += Key[i];
                l = (byte)(longk ^ l);
                t = (byte)(arg + t);
                // ~Key[i] is computed as an int equal to -(Key[i]+1), so this subtracts Key[i]+1
                // as well as t before truncating to a byte.
                x = (byte)((x - t) + ~Key[i]);
                fo = (byte)(longk + fo + arg + l + x);
                // pos wraps at 65536. Its two bytes become rc4key[5] and rc4key[6], giving 1 and
                // 91 for 347.
                pos = (ushort)(pos + ((((ushort)(Key[i])) << 8) | (((ushort)(l)))));
            }

            var rc4key = new byte[7 + 1];
            rc4key[0] = arg;
            rc4key[1] = longk;
            rc4key[2] = l;
            rc4key[3] = t;
            rc4key[4] = x;
            rc4key[5] = unchecked((byte)(pos >> 8));
            rc4key[6] = unchecked((byte)(pos & 255));
            rc4key[7] = fo;
            var RC4Context = new TRC4Context();
            Initialize(ref RC4Context, rc4key);
            // RC4 encrypt it
            byte[] tmpHash = new byte[20];
            byte[] tmpHash2 = new byte[20];
            // Keys shorter than 20 bytes are zero-padded and longer keys are truncated, so the
            // output is always 20 bytes.
            FillChar(tmpHash, 20, 0);
            Move(Key, 0, tmpHash, 0, Min(keyLength, 20));
            Encrypt(ref RC4Context, tmpHash, ref tmpHash2, 20);
            byte[] ResultArr = new byte[20];
            Move(tmpHash2, 0, ResultArr, 0, ResultArr.Length);
            return ResultArr;
        }

        private static int Min(int A, int B)
        {
            return (A < B) ? A : B;
        }

        /// <summary>
        /// True when the revocation hash of the key is in the revoked list.
        /// </summary>
        public static bool IsKeyRevoked(string Key)
        {
            // With no revoked list loaded, no key is reported as revoked.
            if (_RevokedKeys == null)
                return false;
            byte[] hash = CalculateHashNET(BytesOfString(Key));
            foreach (byte[] revoked in _RevokedKeys)
            {
                // List entries that are null or not 20 bytes long are skipped rather than treated
                // as matches.
                if (revoked == null || revoked.Length != hash.Length)
                    continue;
                int i = 0;
                while (i < hash.Length && revoked[i] == hash[i])
                    i++;
                if (i == hash.Length)
                    return true;
            }
            return false;
        }
    }
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class Unit : __Global
    {
    }
}
namespace SBMath
{
    public struct TRC4Random
    {
        public byte[] S;
        public int I;
        public int J;
        public void Initialize()
        {
            S = new byte[256];
        }
    }
}
namespace SBWinCrypt
{
    public struct CTL_USAGE
    {
        public uint cUsageIdentifier;
        /// <summary>
        /// Holds the address as a native-sized integer.
        /// </summary>
        public nint /* LPSTR */ rgpszUsageIdentifier;
    }
}
namespace OblaNix
{
    public struct ptr_table_s
    {
        public Int32 org_ptr;
        public Int32 new_ptr;
    }
}

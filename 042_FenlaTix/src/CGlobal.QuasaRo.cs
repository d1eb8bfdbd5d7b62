using System;
using System.Security.Cryptography;

namespace FenlaTix
{
    // The helpers QuasaRo (039) calls on the same CGlobal besides those in CGlobal.cs.
    public static partial class CGlobal
    {
        /// <summary>
        /// A postal code as the CFDI wants it: cleaned like GetSafeString and left-padded with
        /// zeros to five digits ("6600" gives "06600"); null stays null.
        /// </summary>
        public static string GetSafeCodigoPostal(this string value)
        {
            value = GetSafeString(value);
            return value?.PadLeft(5, '0');
        }

        /// <summary>
        /// MD5 of the bytes as 32 hexadecimal digits (Guid.Parse reads it as a file id).
        /// </summary>
        public static string GetHash_MD5(byte[] data)
        {
            using (var md5 = MD5.Create())
            {
                return BitConverter.ToString(md5.ComputeHash(data)).Replace("-", "");
            }
        }
    }
}

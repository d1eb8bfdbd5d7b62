using System;
using System.Text;
using System.Security.Cryptography;

namespace Shared
{
    /// <summary>
    /// Clase para generaro los hash requerido para los PAC.
    /// </summary>
    public static class Hash
    {
        /// <summary>
        /// Algoritmos de hash.
        /// </summary>
        public enum HashType
        {
            MD5,
            SHA1
        }

        /// <summary>
        /// Genera un hash de la cadena.
        /// </summary>
        /// <param name="text">Cadena a generar el hash.</param>
        /// <param name="encoding">Codificación de la cadena.</param>
        /// <returns></returns>
        public static string Calculate(HashType hashType, string text, Encoding encoding)
        {
            byte[] Buffer = encoding.GetBytes(text);
            switch (hashType)
            {
                case HashType.SHA1:
                    SHA1CryptoServiceProvider cSHA1 = new SHA1CryptoServiceProvider();
                    // Uppercase hex with no dashes, 40 characters for SHA1.
                    return BitConverter.ToString(cSHA1.ComputeHash(Buffer)).Replace("-", string.Empty);

                case HashType.MD5:
                    MD5CryptoServiceProvider cMD5 = new MD5CryptoServiceProvider();
                    // MD5 gives 32 hex characters.
                    return BitConverter.ToString(cMD5.ComputeHash(Buffer)).Replace("-", string.Empty);
                default:
                    // Reached only by a value outside the defined enum members.
                    throw new ArgumentOutOfRangeException("hashType");

            }
        }
    }
}

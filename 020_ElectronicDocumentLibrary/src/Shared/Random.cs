using System;
using System.Collections.Generic;
using System.Text;

namespace Shared
{
    /// <summary>
    /// Clase para generar datos aleatoreos.
    /// </summary>
    public static class Random
    {
        /// <summary>
        /// The character '0' appears twice, so it is drawn more often, and the space means words
        /// can contain spaces.
        /// </summary>
        private const string Dictionary = "01234567890 abcdefghijklmnopqrstuvwxyz";

        private static readonly char[] csDictionary = Dictionary.ToCharArray();


        /// <summary>
        /// Generador de números aeatoreos.
        /// </summary>
        public static System.Random RandomNumber = new System.Random((int)DateTime.Now.Ticks);


        /// <summary>
        /// Genera un palabra de la longitud dada.
        /// </summary>
        /// <param name="pLength">Longitud de la palabra a generar.</param>
        /// <returns>Palabra generada.</returns>
        public static string Word(int pLength)
        {
            // A zero or negative length gives an empty string.
            if (pLength <= 0)
            {
                return string.Empty;
            }

            StringBuilder result = new StringBuilder(pLength);

            for (int i = 0; i < pLength; i++)
            {
                // The upper bound is exclusive, so every dictionary index can be picked.
                result.Append(csDictionary[RandomNumber.Next(0, Dictionary.Length)]);
            }

            return result.ToString();
        }

        /// <summary>
        /// Genera una palabra de la longitud dada.
        /// </summary>
        /// <param name="pLength">Longitud de la palabra a generar.</param>
        /// <param name="pVariable">Si se generara una palabra con longitud aleatoria.</param>
        /// <returns>Palabra generada.</returns>
        public static string Word(int pLength, bool pVariable)
        {
            if (pVariable && pLength > 0)
            {
                // Next(1, n) excludes n, so the length runs from 1 to n-1; with n = 1 it is 1.
                pLength = RandomNumber.Next(1, pLength);
            }
            return Word(pLength);
        }

        /// <summary>
        /// Genera una palabra basado el máximo determinado por MaxLength.
        /// </summary>
        /// <returns></returns>
        public static string Word()
        {
            // Produces a length from 1 to 99.
            return Word(100, true);
        }

        /// <summary>
        /// Obtiene un número aleatoreo.
        /// </summary>
        /// <returns>Número artoreo obtenido</returns>
        public static int IntegerNumber()
        {
            return RandomNumber.Next();
        }

        /// <summary>
        /// Obtiene un número aleatoreo.
        /// </summary>
        /// <param name="pMaxInt">Límite del número que generará.</param>
        /// <returns>Número artoreo obtenido </returns>
        public static int IntegerNumber(int pMaxInt)
        {
            // The limit is exclusive; a negative value throws ArgumentOutOfRangeException.
            return RandomNumber.Next(pMaxInt);
        }

        /// <summary>
        /// Obtiene un número aleatoreo.
        /// </summary>
        /// <param name="pMinInt">Límite inferior del número que generará.</param>
        /// <param name="pMaxInt">Límite superior del número que generará.</param>
        /// <returns>Número artoreo obtenido entre el rango de números dados</returns>
        public static int IntegerNumber(int pMinInt, int pMaxInt)
        {
            // The result is at least pMinInt and below pMaxInt; pMinInt greater than pMaxInt
            // throws.
            return RandomNumber.Next(pMinInt, pMaxInt);
        }

        /// <summary>
        /// Genera un correo electrónico aleatorio.
        /// </summary>
        /// <returns>Correo aleatorio generado.</returns>
        public static string Email()
        {
            // Each side has ten characters and may contain spaces.
            string email = Word(10) + "@" + Word(10) + ".com";
            return email;
        }
    }
}

using System;
using System.Collections.Generic;

namespace Shared
{
    /// <summary>
    /// Clase para manejar datos de string.
    /// </summary>
    public static class StringManage
    {
        /// EDL.BL - Metodos reutilizables dentro de contribuyente
        /// <summary>
        /// Método para saber si una cadena está vacía.
        /// </summary>
        /// <param name="value">cadena a revisar</param>
        /// <returns>True si la cadena está vacía</returns>
        public static bool IsEmpty(string value)
        {
            if (string.IsNullOrEmpty(value))
            {
                return true;
            }
            // A string made only of whitespace also counts as empty.
            return value.Trim() == string.Empty;
        }

        /// <summary>
        /// Asigna un tamaño máximo a una cadena, agrega 3 puntos al final si lo necesita.
        /// </summary>
        /// <param name="origin">cadena que se le asigna el tamaño maximo</param>
        /// <param name="max">tamaño maximo de la cadena</param>
        /// <param name="useDots">true si se quiere agregar 3 puntos al final de la cadena</param>
        /// <returns></returns>
        public static string SetMaxLength(string origin, int max, bool useDots)
        {
            // A null origin throws here.
            if (origin.Length <= max)
            {
                return origin;
            }

            string end = useDots ? "..." : string.Empty;

            if (useDots)
            {
                // The dots count toward max, e.g. a 10-character string with max 8 keeps 5
                // characters plus "...". With dots, a max below 3 gives a negative index and
                // throws.
                max -= 3;
            }

            return origin.Remove(max, origin.Length - max) + end;
        }

        /// <summary>
        /// Genera una cadena de caracteres repetido
        /// </summary>
        /// <param name="character">Carácter a repetir.</param>
        /// <param name="count">Número de repeticiones.</param>
        /// <returns></returns>
        public static string StringOfChar(char character, int count)
        {
            string text = string.Empty;

            // A zero or negative count returns an empty string.
            for (int i = 0; i < count; i++)
            {
                text += character;
            }

            return text;
        }

        /// <summary>
        /// Obtiene la ubicación del elemento encontrado de una caso.
        /// </summary>
        /// <param name="text">Caso a buscar.</param>
        /// <param name="textArra">Casos a buscar</param>
        /// <returns></returns>
        public static int CaseOfString(string text, string[] textArra, bool ignoreCase = true)
        {
            for (int index = 0; index < textArra.Length; index++)
            {
                // Returns the index of the first match, or -1 when nothing matches.
                if (string.Compare(textArra[index], text, ignoreCase) == 0)
                {
                    return index;
                }
            }
            return -1;
        }
    }
}

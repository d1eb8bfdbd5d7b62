using System;

namespace Shared
{
    /// <summary>
    /// Clase para para Calcula la diferencia del código hash desde la instancia del objeto actual
    /// </summary>
    public static class HashCode
    {
        /// <summary>
        /// This constant is XOR-mixed into every result.
        /// </summary>
        private const int hashCode = 34;
        /// <summary>
        /// Calcula la diferencia del código hash desde el string dado
        /// </summary>
        public static int Get(string arg)
        {
            // Lower-casing makes the hash ignore case; a null argument throws.
            return hashCode ^ arg.ToLowerInvariant().GetHashCode();
        }

        /// <summary>
        /// Calcula la diferencia del código hash desde los objetos dados
        /// </summary>
        public static int Get(string arg0, string arg1)
        {
            // XOR ignores order, so ("a","b") and ("b","a") give the same value, and two equal
            // strings cancel, leaving 34.
            return hashCode ^ arg0.ToLowerInvariant().GetHashCode() ^ arg1.ToLowerInvariant().GetHashCode();
        }

        /// <summary>
        /// Calcula la diferencia del código hash desde los objetos dados
        /// </summary>
        public static int Get(string arg0, string arg1, string arg2)
        {
            return hashCode ^ arg0.ToLowerInvariant().GetHashCode() ^ arg1.ToLowerInvariant().GetHashCode() ^ arg2.ToLowerInvariant().GetHashCode();
        }

        /// <summary>
        /// Calcula la diferencia del código hash desde los objetos dados
        /// </summary>
        public static int Get(string arg0, object arg1)
        {
            // The second argument is hashed as-is, so its case matters.
            return hashCode ^ arg0.ToLowerInvariant().GetHashCode() ^ arg1.GetHashCode();
        }

        /// <summary>
        /// Calcula la diferencia del código hash desde los objetos dados
        /// </summary>
        public static int Get(object arg0)
        {
            return hashCode ^ arg0.GetHashCode();
        }
    }
}

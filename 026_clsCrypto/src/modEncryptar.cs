namespace clsCrypto
{
    // The position-dependent substitution of frmRegistro.EncriptarCadena (041): each character found in
    // patron_busqueda is replaced by the character of Patron_encripta found (its position + the string's
    // length + its index) places on, wrapping; any other character passes unchanged. The caller sets
    // both patterns, of the same length, before each call.
    internal static class modEncryptar
    {
        public static string patron_busqueda;
        public static string Patron_encripta;

        public static string EncriptarCadena(string cadena)
        {
            string res = "";
            for (int i = 0; i < cadena.Length; i++)
                res = res + EncriptarCaracter(cadena.Substring(i, 1), cadena.Length, i);
            return res;
        }

        private static string EncriptarCaracter(string caracter, int variable, int a_indice)
        {
            if (patron_busqueda.IndexOf(caracter) != -1)
            {
                int indice = (patron_busqueda.IndexOf(caracter) + variable + a_indice) % patron_busqueda.Length;
                return Patron_encripta.Substring(indice, 1);
            }
            return caracter;
        }
    }
}

/*
 * Spells an amount in Spanish words. NumeroALetras rounds the absolute value to cents, splits it
 * into whole units and cents, and passes the whole part to Convertir. Convertir recurses through
 * millions, thousands and hundreds down to the lookup tables.
 */
namespace QuasaRo.Utilerias
{
    using System;
    using System.Globalization;

    /// <summary>
    /// Amount in words for the printed CFDI: "CIENTO DIECISÉIS PESOS 50/100 M.N." for MXN, the
    /// currency name given otherwise ("... DÓLARES 50/100 USD").
    /// </summary>
    public static class NumeroLetras
    {
        /// <summary>
        /// Numbers 0-29 are written as single words, so they are looked up directly. Index 0 is
        /// empty because it only ever follows other words.
        /// </summary>
        private static readonly string[] Unidades = { "", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE", "DIEZ",
            "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISÉIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE", "VEINTE",
            "VEINTIÚN", "VEINTIDÓS", "VEINTITRÉS", "VEINTICUATRO", "VEINTICINCO", "VEINTISÉIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE" };
        /// <summary>
        /// Indices 0-2 are never read, because Convertir reaches this table only for 30-99.
        /// </summary>
        private static readonly string[] Decenas = { "", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA" };
        private static readonly string[] Centenas = { "", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS" };

        public static string NumeroALetras(decimal numero, string moneda, string claveMoneda)
        {
            // The sign is dropped and midpoints round away from zero. For example, -116.505
            // becomes 116.51, giving entero 116 and centavos 51.
            numero = Math.Round(Math.Abs(numero), 2, MidpointRounding.AwayFromZero);
            long entero = (long)Math.Truncate(numero);
            int centavos = (int)((numero - entero) * 100);
            // Zero is handled here because Convertir would return the empty entry Unidades[0].
            string letras = entero == 0 ? "CERO" : Convertir(entero);
            // Only moneda equal to "MXN" becomes PESO or PESOS; any other value is printed as
            // given.
            string nombre = moneda == "MXN" ? (entero == 1 ? "PESO" : "PESOS") : moneda;
            string sufijo = claveMoneda == "MXN" ? "M.N." : claveMoneda;
            return letras + " " + nombre + " " + centavos.ToString("00", CultureInfo.InvariantCulture) + "/100 " + sufijo;
        }

        /// <summary>
        /// For example, 1234567 becomes "UN MILLÓN" plus Convertir(234567), which gives "DOSCIENTOS
        /// TREINTA Y CUATRO MIL QUINIENTOS SESENTA Y SIETE".
        /// </summary>
        private static string Convertir(long n)
        {
            if (n >= 1000000)
            {
                long millones = n / 1000000;
                string texto = millones == 1 ? "UN MILLÓN" : Convertir(millones) + " MILLONES";
                return n % 1000000 == 0 ? texto : texto + " " + Convertir(n % 1000000);
            }
            if (n >= 1000)
            {
                long miles = n / 1000;
                string texto = miles == 1 ? "MIL" : Convertir(miles) + " MIL";
                return n % 1000 == 0 ? texto : texto + " " + Convertir(n % 1000);
            }
            if (n >= 100)
            {
                // Exactly 100 is "CIEN"; 101-199 use "CIENTO" from the table.
                if (n == 100)
                    return "CIEN";
                return n % 100 == 0 ? Centenas[n / 100] : Centenas[n / 100] + " " + Convertir(n % 100);
            }
            if (n < 30)
                return Unidades[n];
            return n % 10 == 0 ? Decenas[n / 10] : Decenas[n / 10] + " Y " + Unidades[n % 10];
        }
    }
}

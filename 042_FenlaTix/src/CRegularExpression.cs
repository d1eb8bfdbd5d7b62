using System.Linq;
using System.Text.RegularExpressions;

namespace FenlaTix
{
    public static class CRegularExpression
    {
        /// <summary>
        /// Validar si es un correo electronico válido.
        /// </summary>
        /// <param name="input"></param>
        /// <returns></returns>
        public static bool ValidaCorreo(string input)
        {
            // Also accepts a list of addresses separated by commas with an optional space after
            // each comma.
            return
                ValidaExpresion(input,
                @"^([\w+-.%]+@[\w-.]+\.[A-Za-z]{2,10},?\s?)+$");

        }

        /// <summary>
        /// Validar código postal de 5 dígitos
        /// </summary>
        /// <param name="input"></param>
        /// <returns></returns>
        public static bool ValidaCp(string input)
        {
            return ValidaExpresion(input, @"^\d{5}$");

        }

        /// <summary>
        /// Validar expresion regular
        /// </summary>
        /// <param name="input"></param>
        /// <param name="expression"></param>
        /// <returns></returns>
        public static bool ValidaExpresion(string input, string expression)
        {
            if (!CGlobal.ComprobarCampo(input))
            {
                return false;
            }
            // A new Regex is built on every call. Because the anchors come from each pattern, a
            // single match means the whole input fits.
            var regex = new Regex(expression);
            return regex.Matches(input).Count > 0;
        }

        /// <summary>
        /// Validar el número de cuenta (4 o más dígitos)
        /// </summary>
        /// <param name="input"></param>
        /// <returns></returns>
        public static bool ValidaNumeroCuenta(string input)
        {
            return ValidaExpresion(input, @"^(\d{4,})$");
        }

        /// <summary>
        /// Validar RFC, de personas morales o físicas.
        /// </summary>
        /// <param name="input"></param>
        /// <returns></returns>
        public static bool ValidaRfc(string input)
        {
            // The six digits are checked as yyMMdd, and day 31 is allowed for any month. The "|"
            // inside the last class is matched as a literal character.
            return
                ValidaExpresion(input, @"^([A-ZÑ&]{3,4}([0-9]{2})(0[1-9]|1[0-2])(0[1-9]|1[0-9]|2[0-9]|3[0-1])[A-Z|\d]{3})$");
        }


        /// <summary>
        /// Valida el campo UUID de un CFDI/CBB 
        /// </summary>
        /// <param name="input"></param>
        /// <returns></returns>
        public static bool ValidaUuid(string input)
        {
            return
                ValidaExpresion(input,
                                "^[a-f0-9A-F]{8}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{4}-[a-f0-9A-F]{12}$");
        }

		/// <summary>
		/// Valida que el numero de cuenta de 18 posiciones cumplan con la estructura
		/// </summary>
		/// <param name="clabe"></param>
		/// <returns></returns>
		public static bool ValidaClabe(string clabe)
		{
			if (string.IsNullOrEmpty(clabe) || clabe.Length != 18)
			{
				return false;
			}
			// Weights 3,7,1 repeat over the first 17 digits. Each product is reduced mod 10 before
			// it is summed, and the check digit is (10 - sum mod 10) mod 10. For example, a sum of
			// 43 gives 3, so the check digit is 7.
			var ponderacion = new[] { 3, 7, 1, 3, 7, 1, 3, 7, 1, 3, 7, 1, 3, 7, 1, 3, 7 };

			var numeros = clabe.ToCharArray().Take(17).ToArray();

			var suma = 0;

			var pos = 0;
			foreach (var numero in numeros)
			{
				suma += ((numero - '0') * ponderacion[pos]) % 10;
				pos += 1;
			}

			suma %= 10;

			var verificador = (10 - suma) % 10;
			// Returns false when the 18th character is not a digit. The first 17
			// characters are not checked for being digits.
			int verificadorCampo;
			if (!int.TryParse(clabe.Substring(17, 1), out verificadorCampo))
			{
				return false;
			}
			if (verificadorCampo != verificador)
			{
				return false;
			}
			return true;
		}
		
		public static bool ValidarTarjeta(string numeroPlastico)
		{
			// Only numbers of exactly 16 characters are accepted.
			if (string.IsNullOrEmpty(numeroPlastico) || numeroPlastico.Length != 16)
				return false;

			// Algoritmo LUHN
			var sumaLuhn = 0;

			// Adds the digits in odd positions counted from the right, as they are.
			for (var pos = numeroPlastico.Length - 1; pos >= 0; pos -= 2)
			{
				sumaLuhn += numeroPlastico[pos] - '0';
			}

			for (var pos = numeroPlastico.Length - 2; pos >= 0; pos -= 2)
			{
				// Adds the digits of each doubled value, so 8 doubled is 16 and adds 1 + 6 = 7.
				var doble = (numeroPlastico[pos] - '0') * 2;
				while (doble > 0)
				{
					sumaLuhn += doble % 10;
					doble /= 10;
				}
			}

			return sumaLuhn % 10 == 0;
		}

    }
}

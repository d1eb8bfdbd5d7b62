/*
 * Helpers that turn loose input, mostly strings, into cleaned values: trimmed text, decimals,
 * booleans, enums and dates. ComprobarCampo is the shared blank test, and several converters call
 * it first so that blank input yields null, false or zero instead of being parsed. Failures are
 * handled two ways: TryParse-based helpers fall back to defaults, while the non-nullable enum
 * parser and the nullable date parser rethrow a plain Exception carrying the innermost message
 * found by EnvuelveException.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using FenlaTix.Extensions;


namespace FenlaTix
{
    public static partial class CGlobal
    {
	

		public static decimal TruncarDecimales(decimal valor, int decimales)
		{
			// At least two decimals are kept. For example, 3.14159 with 3 decimals becomes
			// 3141.59, the cast to long cuts it to 3141, and dividing by 1000 gives 3.141.
			if (decimales<2)
				decimales=2;
			decimal operador = Convert.ToDecimal(Math.Pow(10,decimales)) ;      
			// The long cast truncates toward zero, so negatives are not rounded down, and a
			// product outside the long range throws OverflowException.
			decimal resultado = ((long)(valor * operador)) / operador ;
			// The value is formatted and parsed with the current culture, so both steps agree on
			// the decimal separator.
			string formato = "{0:#." + new String('0', decimales) + "}" ;
			return decimal.Parse(String.Format(formato,resultado));
		}

	    public static bool? GetSafeBool(this string value, bool allowNull)
	    {
		    if (ComprobarCampo(value))
		    {
			    var b = false;
			    // Text that is not "true" or "false" in any casing leaves b false instead of
			    // throwing.
			    bool.TryParse(value, out b);
			    return b;
		    }
		    else
		    {
			    if (allowNull)
				    return null;
			    else
				    return false;
		    }
	    }

        
        public static decimal? GetSafeDecimal(this string value, bool allowNull)
        {
            if (ComprobarCampo(value))
                return GetSafeDecimal(value);
            else
                return null;
        }

        public static decimal GetSafeDecimal(this string value)
        {
            // NumberStyles.Any accepts signs, thousands separators and currency symbols, but
            // non-numeric text still throws FormatException.
            if (ComprobarCampo(value))
                return decimal.Parse(value, System.Globalization.NumberStyles.Any);
            else
                return 0;
        }

        public static decimal GetSafeDecimal(decimal value, int numeroDecimales, bool soloSignificativos=false)
        {
            return value.GetSafeDecimal(numeroDecimales, soloSignificativos);
        }

        public static bool ComprobarCampo(this object campo)
        {
            bool o = true;
            if (campo != null)
                if (Convert.IsDBNull(campo))
                {
                    o = false;

                }
                else
                {
                    // Any object counts as blank when its ToString is empty after trimming.
                    if (campo.ToString().Trim().Length == 0)
                        o = false;
                }
            else
                o = false;
            return o;
        }

        public static string CleanInvalidChars(string text)
        {
            // The character class spans tab, LF, CR and everything from U+0020 to U+FFFD, so only
            // the other control characters and U+FFFE/U+FFFF are removed.
            const string re = @"[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]";
            return Regex.Replace(text, re, "");
        }

		public static bool IsSpecified(this string value)
		{
            return ComprobarCampo(value);
		}
	
		public static string GetSafeString(this string value, int maxLength)
		{
			value = GetSafeString(value);
            if (value == null)
                return null;
            if (value.Length > maxLength)
            {
                return value.Substring(0, maxLength);
            }
         
            return value;
		}

	    public static string GetSafeString(this string value)
	    {
            if (value == null)
                return null;

			// The blank check comes before the removals, so input such as "<>" returns an empty
			// string, not null.
			value = value.Trim();
			if (value.Length <= 0)
               return null;

			var regex = new Regex(@"\s{2,}");
			// Collapsing runs first means "a\r\nb" becomes "a b", while a lone "\n" in "a\nb" is
			// deleted below, giving "ab".
			value = regex.Replace(value, " ");
			value = value.Replace("\t", "");
			value = value.Replace("\r", "");
			value = value.Replace("\n", "");
			value = value.Replace("<", "");
			value = value.Replace(">", "");
			value = CleanInvalidChars(value);
			return value;
	    }
        
	    public static T? GetSafeEnumParse<T>(this string text, bool allowNull) where T : struct
	    {
            if (string.IsNullOrEmpty(text))
                return null;

            T tipo;
            // Matching ignores case, and numeric strings are accepted as well as member names.
            if(Enum.TryParse(text, true, out tipo))
            {
                return tipo;
            }

            return null;
	    }
     
		public static T GetSafeEnumParse<T>(this string text) where T : struct
	    {
			try
			{
				return (T) Enum.Parse(typeof(T), text, true);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.EnvuelveException().Message);
			}
	    }
     

        public static DateTime? GetSafeDateTime(this string value, bool allowNull)
        {
	        if (!ComprobarCampo(value))
				return null;

			try
			{
				return DateTime.Parse(value);
			}
            catch (Exception e)
            {
                throw new Exception(e.EnvuelveException().Message);
            }
        }

		public static DateTime GetSafeDateTime(string value, FormatoFecha formato)
		{
			var formatchain = "s";

			DateTime fecha;
            // When parsing fails, the default DateTime is returned.
            if (!DateTime.TryParse(value, out fecha))
                return fecha;

			switch (formato)
			{
				case FormatoFecha.YyyyMMddThHmmss:
					formatchain = "s";
					break;
				case FormatoFecha.YyyyMMdd:
					formatchain = "yyyy-MM-dd";
					break;
			}
            
            // The round trip drops precision: "s" removes fractional seconds, and "yyyy-MM-dd"
            // resets the time to midnight.
            fecha = Convert.ToDateTime(fecha.ToString(formatchain));
		    return fecha;
		}

	    public static Exception EnvuelveException(this Exception ex)
	    {
		    var e  = ex;
		    // An exception with no inner exception is returned unchanged.
		    while (e.InnerException != null)
		    {
			    e = e.InnerException;
		    }
		    return e;
	    }
		
    }
}

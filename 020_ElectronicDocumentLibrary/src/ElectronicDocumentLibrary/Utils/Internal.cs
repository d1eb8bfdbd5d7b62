using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace ElectronicDocumentLibrary.Utils
{
    /// <summary>
    /// Reglas compartidas por los documentos: la versión como número ("1.0" es 10, "3.2" es 32), el formato
    /// del RFC y del UUID, y el texto de una excepción.
    /// </summary>
    public static class Internal
    {
        private static readonly Regex Rfc = new Regex(@"^[A-ZÑ&]{3,4}[0-9]{6}[A-Z0-9]{3}$");
        private static readonly Regex Uuid = new Regex(@"^[0-9A-Fa-f]{8}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{12}$");

        /// <summary>
        /// Cero cuando el texto no es una versión.
        /// </summary>
        public static int GetVersion(this string version)
        {
            int value;
            return int.TryParse((version ?? string.Empty).Trim().Replace(".", string.Empty), out value) ? value : 0;
        }

        public static bool IsRFCValid(string rfc)
        {
            return rfc != null && Rfc.IsMatch(rfc.Trim().ToUpperInvariant());
        }

        public static bool IsUUIDValid(string uuid)
        {
            return uuid != null && Uuid.IsMatch(uuid.Trim());
        }

        /// <summary>
        /// Fechas del XML (aaaa-mm-ddThh:mm:ss o aaaa-mm-dd); DateTime.MinValue cuando el texto no es una fecha.
        /// </summary>
        public static DateTime StringToDateTime(string value)
        {
            DateTime date;
            return DateTime.TryParse(value, CultureInfo.InvariantCulture, DateTimeStyles.None, out date) ? date : DateTime.MinValue;
        }

        public static DateTime StringToDate(string value)
        {
            return StringToDateTime(value).Date;
        }

        public static string BuildExceptionMessage(Exception exception, string text = null)
        {
            return string.IsNullOrEmpty(text) ? exception.Message : text + "\n\n" + exception.Message;
        }
    }
}

namespace ElectronicDocumentLibrary.ReporteMensual
{
    internal class Constants
    {
        private const string FormatDateTime = "dd/mm/yyyy hh:nn:ss"; //Formato de fecha y hora
        private const string FormatDate = "dd/mm/yyyy"; //Formato de fecha dd/mm/yyyy

        /// <summary>
        /// Separator placed between fields; a value that contains '|' cannot be told apart from the
        /// boundary.
        /// </summary>
        internal const char Separator = '|';
    }
}

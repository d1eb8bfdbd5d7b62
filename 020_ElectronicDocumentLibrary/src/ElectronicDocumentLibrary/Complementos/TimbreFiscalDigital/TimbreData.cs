/*
 * Is a plain holder for the digital tax stamp values: version, UUID, stamping date, certificate
 * number and seal. It uses ordinary properties rather than the library's field objects.
 */
using System;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    public class TimbreData
    {
        #region Propiedades

        public string Version { get; set; }
        public string UUID { get; set; }
        public DateTime FechaTimbrado { get; set; }
        public string NumeroCertificadoSAT { get; set; }
        public string SelloSAT { get; set; }
        #endregion

        #region Métodos públicos

        /// <summary>
        /// Empties every string and uses DateTime.MinValue to mean no stamping date. Version is
        /// emptied as well.
        /// </summary>
        public void Clear()
        {
            Version = string.Empty;
            UUID = string.Empty;
            FechaTimbrado = DateTime.MinValue;
            NumeroCertificadoSAT = string.Empty;
            SelloSAT = string.Empty;
        }
        #endregion

        #region Constructor

        private TimbreData()
        {
            Clear();
            // Version is set after Clear, so a new instance starts at "1.0". A later Clear call
            // leaves it empty.
            Version = "1.0";
        }
        #endregion

        #region Métodos estaticos

        public static TimbreData NewEntity()
        {
            return new TimbreData();
        }
        #endregion
    }
}

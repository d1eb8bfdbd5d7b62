using System;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante timbreFiscalDigital.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Representa la versión del timbre fiscal digital. 
        /// </summary>
        public const string Version = "version";

        /// <summary>
        /// Representa el identificador único del timbre.
        /// Son 36 caracteres alfanuméricos y guiones que representan, en conjunto, un identificador único para cada CFD emitido por el SAT.
        /// </summary>
        public const string UUID = "UUID";

        /// <summary>
        /// Representa la fecha y hora de la generación del timbre. 
        /// </summary>
        public const string FechaTimbrado = "FechaTimbrado";

        /// <summary>
        /// Representa el sello del Comprobante Fiscal Digital. 
        /// </summary>
        public const string SelloCFD = "selloCFD";

        /// <summary>
        /// Representa el número de certificado del SAT usado para generar el selloSAT.  
        /// </summary>
        public const string NumeroCertificadoSAT = "noCertificadoSAT";

        /// <summary>
        /// Representa el sello digital del SAT que se añadirá al final del comprobante XML
        /// </summary>
        public const string SelloSAT = "selloSAT";
    }
}

using System;


namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Versión del conceptos emitidos por cuenta de terceros
        /// </summary>
        public const string Version = "version";
        /// <summary>
        /// RFC del contribuyente
        /// </summary>
        public const string RFC = "rfc";
        /// <summary>
        /// Nombre del contribuyente
        /// </summary>
        public const string Nombre = "nombre";
    }
}

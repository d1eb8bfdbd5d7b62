using System;

namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Versión del formato Impuestos Locales
        /// </summary>
        public const string Version = "version";

        /// <summary>
        /// Total de las retenciones locales aplicables.
        /// </summary>
        public const string TotalRetenciones = "TotaldeRetenciones";
        /// <summary>
        /// Total de los traslados locales aplicables.
        /// </summary>
        public const string TotalTraslados = "TotaldeTraslados";
    }

}

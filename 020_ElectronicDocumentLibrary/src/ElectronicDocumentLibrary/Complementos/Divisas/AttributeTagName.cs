using System;

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante divisas.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Versión del complemento fecha Divisas
        /// </summary>
        public const string Version = "version";
        /// <summary>
        /// Tipo de Operación monto de la Operación en Divisas serán considerados o no en el Impuesto Especial sobre Producción y Servicios, según corresponda conforme a la Ley de la materia.
        /// </summary>
        public const string TipoOperacion = "tipoOperacion";
    }
}

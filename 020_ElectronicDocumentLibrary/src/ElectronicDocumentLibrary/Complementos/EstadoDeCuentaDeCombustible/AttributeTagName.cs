using System;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class AttributeTagName
    {
        /// <summary>
        /// Versión del factura estado de cuenta combustible
        /// </summary>
        public const string Version = "version";
        /// <summary>
        /// Tipo de operación del estado de cuenta de combustible
        /// </summary>
        public const string TipoOperacion = "tipoOperacion";
        /// <summary>
        /// Número de cuenta
        /// </summary>
        public const string NumeroCuenta = "numeroDeCuenta";
        /// <summary>
        /// Subtotal factura estado de cuenta de combustible
        /// </summary>
        public const string SubTotal = "subTotal";
        /// <summary>
        /// Total factura estado de cuenta de combustible
        /// </summary>
        public const string Total = "total";
    }
}

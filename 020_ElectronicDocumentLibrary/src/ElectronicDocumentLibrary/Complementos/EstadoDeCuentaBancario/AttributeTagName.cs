using System;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante EstadoCuentaBancario.xsd
    /// </summary>
    public static class AttributeTagName
    {

        /// <summary>
        /// Versión del complemento estado de cuenta bancario
        /// </summary>
        public const string Version = "version";

        /// <summary>
        ///Número de cuenta para el que se expide el estado de cuenta.
        /// </summary>
        public const string NumeroCuenta = "numeroCuenta";
        /// <summary>
        /// razón social del contribuyente para el que se expide el estado de cuenta.
        /// </summary>
        public const string NombreCliente = "nombreCliente";
        /// <summary>
        /// hace referencia al periodo comprendido por el estado de cuenta.
        /// </summary>
        public const string Periodo = "periodo";
        /// <summary>
        /// referencia entorno a la sucursal.
        /// </summary>
        public const string Sucursal = "sucursal";
    }
}

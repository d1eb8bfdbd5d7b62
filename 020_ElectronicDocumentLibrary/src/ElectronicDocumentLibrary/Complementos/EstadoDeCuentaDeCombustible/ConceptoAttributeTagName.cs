namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class ConceptoAttributeTagName
    {
        /// <summary>
        /// Identificador de la venta efectuada del servicio de combustible
        /// </summary>
        public const string Identificador = "identificador";
        /// <summary>
        /// Fecha de la venta efectuada del servicio de combustible
        /// </summary>
        public const string Fecha = "fecha";
        /// <summary>
        /// Registro Federal del Contribuyente del proveedor del servicio de combustible
        /// </summary>
        public const string RFC = "rfc";
        /// <summary>
        /// Clave de la estación comercializadora del combustible
        /// </summary>
        public const string ClaveEstacion = "claveEstacion";
        /// <summary>
        /// Cantidad de combustible adquirido
        /// </summary>
        public const string Cantidad = "cantidad";
        /// <summary>
        /// Tipo de combustible adquirido
        /// </summary>
        public const string NombreCombustible = "nombreCombustible";
        /// <summary>
        /// Número de operación del ticket
        /// </summary>
        public const string FolioOperacion = "folioOperacion";
        /// <summary>
        /// Valor unitario del tipo de combustible adquirido
        /// </summary>
        public const string ValorUnitario = "valorUnitario";
        /// <summary>
        /// Importe de la compra efectúada
        /// </summary>
        public const string Importe = "importe";
    }
}

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en EstadoCuentaBancario.xsd relacionadas con los atributos que contienen los movimientos.
    /// </summary>
    public static class MovimientoFiscalAttributeTagName
    {
        /// <summary>
        /// The mixed case, an upper-case RFC followed by lower-case enajenante, must be kept
        /// exactly because XML names are case-sensitive.
        /// </summary>
        public const string RFCEnajenante = "RFCenajenante";
    }
}

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Conceptos Emisión Por Cuenta de Terceros
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento conceptos emisión por cuenta de terceros
        /// </summary>
        public const string NameSpace = "terceros:";

        /// <summary>
        /// Conceptos de Emisión Por Cuenta de Terceros.
        /// </summary>
        public const string PorCuentadeTerceros = "PorCuentadeTerceros";
        /// <summary>
        /// Información Fiscal del tercero.
        /// </summary>
        public const string InformacionFiscalTercero = "InformacionFiscalTercero";
        /// <summary>
        /// Información importación de un producto.
        /// </summary>
        public const string InformacionAduanera = "InformacionAduanera";
        /// <summary>
        /// These element names are written after the terceros: prefix and must keep their exact
        /// case.
        /// </summary>
        public const string Parte = "Parte";
        public const string CuentaPredial = "CuentaPredial";
    }
}

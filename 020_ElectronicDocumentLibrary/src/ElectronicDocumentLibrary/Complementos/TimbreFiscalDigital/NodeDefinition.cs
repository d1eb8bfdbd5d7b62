namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Timbre Fiscal Digital
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento tfd
        /// </summary>
        public const string NameSpace = "tfd:";

        /// <summary>
        /// Timbre Fiscal Digital
        /// </summary>
        public const string TimbreFiscalDigital = "TimbreFiscalDigital";
    }
}

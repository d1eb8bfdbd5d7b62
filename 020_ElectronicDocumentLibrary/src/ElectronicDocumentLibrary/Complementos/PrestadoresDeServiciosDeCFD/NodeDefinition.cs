namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Prestadores De Servicios De CFD
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento prestadores de servicios de comprobantes fiscales digitales
        /// </summary>
        public const string NameSpace = "psgecfd:";


        /// <summary>
        /// Prestadores De Servicios De CFD <PrestadoresDeServiciosDeCFD>
        /// </summary>
        public const string PrestadoresDeServiciosDeCFD = "PrestadoresDeServiciosDeCFD";
    }
}

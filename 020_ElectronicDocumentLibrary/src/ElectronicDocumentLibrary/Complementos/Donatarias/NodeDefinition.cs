namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    /// <summary>
    /// Clase con la definición de nodos del complemento Donatarias
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento donatarias
        /// </summary>
        public const string NameSpace = "donat:";

        /// <summary>
        /// nodo Donatarias -- <Donatarias />
        /// </summary>
        public const string Donatarias = "Donatarias";
    }
}

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Divisas
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento divisas
        /// </summary>
        public const string NameSpace = "divisas:";


        /// <summary>
        /// nodo del complemento Divisas -- <Divisas />
        /// </summary>
        public const string Divisas = "Divisas";
    }
}

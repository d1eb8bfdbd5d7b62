namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Impuestos Locales
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento impuestos locales
        /// </summary>
        public const string NameSpace = "implocal:";


        /// <summary>
        /// nodo raiz del complemento Impuestos Locales
        /// </summary>
        public const string ImpuestosLocales = "ImpuestosLocales";

        /// <summary>
        /// nodo <RetencionesLocales />
        /// </summary>
        public const string RetencionesLocales = "RetencionesLocales";
        /// <summary>
        /// nodo <TrasladosLocales />
        /// </summary>
        public const string TrasladosLocales = "TrasladosLocales";
    }
}

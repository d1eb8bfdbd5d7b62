namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    /// <summary>
    /// Clase con la definición de nodos del complemto Estado De Cuenta De Combustible
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace del complemento estado de cuenta de combustible
        /// </summary>
        public const string NameSpace = "ecc:";
        /// <summary>
        /// Nodo que contiene a los conceptos de combustibles
        /// </summary>
        public const string EstadoDeCuentaDeCombustible = "EstadoDeCuentaCombustible";

        /// <summary>
        /// Nodo <Conceptos />
        /// </summary>
        public const string Conceptos = "Conceptos";
        /// <summary>
        /// Nodo <ConceptoEstadoDeCuentaCombustible />
        /// </summary>
        public const string ConceptoEstadoDeCuentaCombustible = "ConceptoEstadoDeCuentaCombustible";
        /// <summary>
        /// Nodo donde se definen los impuestos aplicables a cada concepto.
        /// </summary>
        public const string Traslados = "Traslados";
        /// <summary>
        /// Nodo donde se define cada impuesto aplicable.
        /// </summary>
        public const string Traslado = "Traslado";
    }
}

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Clase con la definición de nodos del complemto estado de cuenta bancario
    /// </summary>
    public static class NodeDefinition
    {
        /// <summary>
        /// Namespace para EstadoDeCuentaBancario
        /// </summary>
        public const string NameSpace = "ecb:";

        /// <summary>
        /// nodo de EstadoDeCuentaBancario
        /// </summary>
        public const string EstadoDeCuentaBancario = "EstadoDeCuentaBancario";

        /// <summary>
        /// lista de <MovimientoECB/>
        /// </summary>
        public const string Movimientos = "Movimientos";
        /// <summary>
        /// nodo para definir un movimiento ECB.
        /// </summary>
        public const string MovimientoECB = "MovimientoECB";
        /// <summary>
        /// nodo que recibe los atributos fiscales para el movimiento ECB.
        /// </summary>
        public const string MovimientoECBFiscal = "MovimientoECBFiscal";
    }
}

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en EstadoCuentaBancario.xsd relacionadas con los movimientos.
    /// </summary>
    public static class MovimientoAttributeTagName
    {
        /// <summary>
        /// Attribute names of a MovimientoECB node; XML names are case-sensitive, so the spelling
        /// must match exactly.
        /// </summary>
        public const string Fecha = "fecha";
        public const string Referencia = "referencia";
        public const string Descripcion = "descripcion";
        public const string Importe = "importe";

        //Tipo CBBase
        public const string Moneda = "moneda";
        /// <summary>
        /// Balance attribute names; they must keep their exact case.
        /// </summary>
        public const string SaldoInicial = "saldoInicial";
        public const string SaldoAlCorte = "saldoAlCorte";
    }
}

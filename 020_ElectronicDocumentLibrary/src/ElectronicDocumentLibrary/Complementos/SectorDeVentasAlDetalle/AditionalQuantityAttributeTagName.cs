namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de aditionalQuantity usados en comprobante ifegi.xsd
    /// </summary>
    public static class AditionalQuantityAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el tipo de transacción a la que aplica el precio reflejado.
        /// </summary>
        public const string QuantityType = "QuantityType";
    }
}

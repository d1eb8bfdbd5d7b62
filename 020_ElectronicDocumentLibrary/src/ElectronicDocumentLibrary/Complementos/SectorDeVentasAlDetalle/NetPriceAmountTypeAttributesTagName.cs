namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de ammount usados en comprobante ifegi.xsd
    /// </summary>
    public static class NetPriceAmountTypeAttributesTagName
    {
        /// <summary>
        /// Atributo complementario obligatorio, indica el tipo de transacción a la que aplica el precio reflejado.
        /// </summary>
        public const string AmountType = "AmountType";
    }
}

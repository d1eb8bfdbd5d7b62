namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de discountPayment usados en comprobante ifegi.xsd
    /// </summary>
    public static class DiscountPaymentAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el tipo de descuento al que hace referencia los mensajes del cliente
        /// </summary>
        public const string DiscountType = "discountType";
    }
}

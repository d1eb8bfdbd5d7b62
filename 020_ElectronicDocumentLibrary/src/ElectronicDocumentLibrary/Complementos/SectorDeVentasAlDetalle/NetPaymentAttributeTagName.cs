namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de netPayment usados en comprobante ifegi.xsd
    /// </summary>
    public static class NetPaymentAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el tipo de evento que inicia el cálculo del plazo de días para el pago
        /// </summary>
        public const string NetPaymentTermsType = "netPaymentTermsType";
    }
}

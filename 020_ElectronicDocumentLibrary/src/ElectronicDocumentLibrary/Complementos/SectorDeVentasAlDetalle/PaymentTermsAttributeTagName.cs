namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de paymentTerms usados en comprobante ifegi.xsd
    /// </summary>
    public static class PaymentTermsAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el evento de las condiciones de pago
        /// </summary>
        public const string PaymentTermsEvent = "paymentTermsEvent";

        /// <summary>
        /// Atributo complementario que indica la relación de tiempo de las condiciones de pago
        /// </summary>
        public const string PaymentTermsRelationTime = "PaymentTermsRelationTime";
    }
}

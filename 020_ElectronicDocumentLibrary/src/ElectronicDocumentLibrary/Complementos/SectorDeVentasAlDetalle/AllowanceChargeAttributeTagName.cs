namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de allowanceCharge usados en comprobante ifegi.xsd
    /// </summary>
    public static class AllowanceChargeAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica si el nodo AllowanceCharge corresponde a un descuento o recargo
        /// </summary>
        public const string AllowanceChargeType = "allowanceChargeType";

        /// <summary>
        /// Atributo complementario que indica el tipo de liquidación de la bonificación (descuento) o recargo
        /// </summary>
        public const string SettlementType = "settlementType";

        /// <summary>
        /// Consecutivo de descuentos o recargos aplicados a la factura
        /// </summary>
        public const string SequenceNumber = "sequenceNumber";

    }
}

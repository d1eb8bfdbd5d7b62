namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de totalAllowanceCharge usados en comprobante ifegi.xsd
    /// </summary>
    public static class TotalAllowanceChargeAttributeTagName
    {
        /// <summary>
        /// Atributo obligatorio que indica el tipo de descuento o recargo.
        /// </summary>
        public const string AllowanceOrChargeType = "allowanceOrChargeType";
    }
}

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de timePeriodDue usados en comprobante ifegi.xsd
    /// </summary>
    public static class TimePeriodDueAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que es obligatorio, indica el plazo en días en el que vence su pago
        /// </summary>
        public const string TimePeriod = "timePeriod";
    }
}

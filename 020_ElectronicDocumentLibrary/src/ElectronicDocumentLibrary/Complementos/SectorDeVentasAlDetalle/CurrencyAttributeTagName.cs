namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de currency usados en comprobante ifegi.xsd
    /// </summary>
    public static class CurrencyAttributeTagName
    {
        /// <summary>
        /// Código de la moneda para el campo currency
        /// </summary>
        public const string CurrencyIsoCode = "currencyISOCode";
    }
}

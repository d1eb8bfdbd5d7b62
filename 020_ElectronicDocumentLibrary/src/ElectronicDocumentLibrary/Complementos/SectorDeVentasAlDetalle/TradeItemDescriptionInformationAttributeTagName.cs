namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de tradeItemDescriptionInformation usados en comprobante ifegi.xsd
    /// </summary>
    public static class TradeItemDescriptionInformationAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el idioma
        /// </summary>
        public const string Language = "language";
    }
}

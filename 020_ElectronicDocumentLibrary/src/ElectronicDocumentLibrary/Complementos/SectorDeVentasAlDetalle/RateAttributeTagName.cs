namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de rate usados en comprobante ifegi.xsd
    /// </summary>
    public static class RateAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que define la base que se utiliza para el cálculo de la bonificación o recargo
        /// </summary>
        public const string Base = "base";
    }
}

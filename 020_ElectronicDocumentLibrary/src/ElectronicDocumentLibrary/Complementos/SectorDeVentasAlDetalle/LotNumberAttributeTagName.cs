namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de lotNumber usados en comprobante ifegi.xsd
    /// </summary>
    public static class LotNumberAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica la fecha de producción de una partida manufacturada, la fecha de producción indicada funcionará como un identificador del lote de producción
        /// </summary>
        public const string ProductionDate = "productionDate";
    }
}

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de invoicedQuantity usados en comprobante ifegi.xsd
    /// </summary>
    public static class InvoicedQuantityAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica la unidad de medida de la cantidad facturada a la que se refiere la cantidad facturada
        /// </summary>
        public const string UnitOfMeasure = "unitOfMeasure";
    }
}

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de requestForPaymentIdentification usados en comprobante ifegi.xsd
    /// </summary>
    public static class RequestForPaymentIdentificationTypeDefinitionAttributeTagName
    {
       

        /// <summary>
        /// Atributo complementario que indica el código del tipo de entidad
        /// </summary>
        public const string EntityType = "entityType";
    }
}

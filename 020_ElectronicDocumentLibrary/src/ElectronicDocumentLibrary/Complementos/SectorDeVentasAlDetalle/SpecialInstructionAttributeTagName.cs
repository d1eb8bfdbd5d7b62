namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de specialInstruction usados en comprobante ifegi.xsd
    /// </summary>
    public static class SpecialInstructionAttributeTagName
    {
        


        /// <summary>
        /// Atributo complementario que indica el código del catálogo de instrucciones de entrega
        /// </summary>
        public const string Code = "code";
    }
}

using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de alternateTradeItemIdentification usados en comprobante ifegi.xsd
    /// </summary>
    public static class AlternateTradeItemIdentificationAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el tipo de identificador. Por ejemplo: Si el identificador es un GLN, este campo debe tener el valor "GLN"
        /// </summary>
        public const string Type = "type";
    }
}

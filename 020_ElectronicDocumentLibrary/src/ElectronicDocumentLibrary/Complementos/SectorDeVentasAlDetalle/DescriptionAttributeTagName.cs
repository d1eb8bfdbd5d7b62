using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de AdditionalInformation usados en comprobante ifegi.xsd
    /// </summary>
    public static class DescriptionAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el idioma
        /// </summary>
        public const string Type = "type";
    }
}

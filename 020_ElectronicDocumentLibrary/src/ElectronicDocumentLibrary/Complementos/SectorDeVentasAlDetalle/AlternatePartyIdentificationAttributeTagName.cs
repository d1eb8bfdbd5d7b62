using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de alternatePartyIdentification usados en comprobante ifegi.xsd
    /// </summary>
    public static class AlternatePartyIdentificationAttributeTagName
    {
        /// <summary>
        /// Atributo complementario que indica el tipo de identificador de la parte. Si el identificador es S0177, S0099 o cualquier otro número SEDE, el campo debe identificarse con el valor (SEDE)
        /// </summary>
        public const string Type = "type";
    }
}

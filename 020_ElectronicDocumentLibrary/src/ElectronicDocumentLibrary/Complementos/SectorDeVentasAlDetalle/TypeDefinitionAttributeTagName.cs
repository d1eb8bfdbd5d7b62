using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de typeDefinition usados en comprobante ifegi.xsd
    /// </summary>
    public static class TypeDefinitionAttributeTagName
    {

        /// <summary>
        /// Atributo complementario que indica la cuenta aduanera
        /// </summary>
        public const string Type = "type";
    }
}

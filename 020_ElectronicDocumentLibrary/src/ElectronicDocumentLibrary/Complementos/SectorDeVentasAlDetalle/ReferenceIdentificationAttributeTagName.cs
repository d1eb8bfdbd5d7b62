using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de referenceIdentification usados en comprobante ifegi.xsd
    /// </summary>
    public static class ReferenceIdentificationAttributeTagName
    {

        /// <summary>
        /// Atributo complementario que indica el tipo de referencia a la que hace referencia el número de referencia
        /// </summary>
        public const string Type = "type";
    }
}

using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de serialShippingContainerCode usados en comprobante ifegi.xsd
    /// </summary>
    public static class SerialShippingContainerCodeAttributeTagName
    {
        /// <summary>
        ///  Atributo complementario que define si el valor del nodo es la Licencia La también conocido como SSCC
        /// </summary>
        public const string Type = "type";
    }
}

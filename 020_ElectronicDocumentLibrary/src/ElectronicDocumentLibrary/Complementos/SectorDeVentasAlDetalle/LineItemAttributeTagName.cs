using System;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos de LineItem usados en comprobante ifegi.xsd
    /// </summary>
    public static class LineItemAttributeTagName
    {


        /// <summary>
        /// Atributo complementario que indica el tipo de operación de la partida.
        /// </summary>
        public const string Type = "type";

        /// <summary>
        /// Número de la partida, que en conjunto con el grupo de datos de la partida debe ser diferente en cada ocurrencia del campo lineItem
        /// </summary>
        public const string Number = "number";
    }
}

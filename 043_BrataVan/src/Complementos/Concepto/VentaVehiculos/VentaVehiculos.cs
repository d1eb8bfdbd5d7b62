/*
 * Holds the three values of the SAT vehicle-sale concept complement, which XmlSerializer writes as
 * attributes of one element in the ventavehiculos namespace.
 */
using System;
using System.Xml.Serialization;

namespace BrataVan.Complementos.Concepto.VentaVehiculos
{
    /// <summary>
    /// Concept complement VentaVehiculos 1.1 (ventavehiculos11.xsd): the attributes
    /// FachadaVentaVehiculo fills.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/ventavehiculos")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/ventavehiculos", IsNullable = false)]
    public class VentaVehiculos
    {
        /// <summary>
        /// With no name given to XmlAttribute, each attribute is written under its property name,
        /// lowercase version included.
        /// </summary>
        [XmlAttribute]
        public string version { get; set; }

        [XmlAttribute]
        public string ClaveVehicular { get; set; }

        [XmlAttribute]
        public string Niv { get; set; }
    }
}

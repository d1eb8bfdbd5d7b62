/*
 * XmlSerializer classes for three concept complements. Each one maps to a single root element in
 * its SAT namespace and carries its data only as attributes. The facades fill the properties,
 * serialize the object and embed the result. Property names are written as the attribute names, so
 * renaming a property changes the XML.
 */
using System;
using System.Xml.Serialization;

namespace QuasaRo.Complementos.Concepto.VentaVehiculos
{
    /// <summary>Concept complement VentaVehiculos 1.1 (ventavehiculos11.xsd).</summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/ventavehiculos")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/ventavehiculos", IsNullable = false)]
    public class VentaVehiculos
    {
        /// <summary>
        /// FachadaVentaVehiculo always sets this to "1.1".
        /// </summary>
        [XmlAttribute]
        public string version { get; set; }

        [XmlAttribute]
        public string ClaveVehicular { get; set; }

        [XmlAttribute]
        public string Niv { get; set; }
    }
}

namespace QuasaRo.Complementos.Concepto.AcreditamientoIeps
{
    /// <summary>Concept complement acreditamientoIEPS 1.0 (AcreditamientoIEPS10.xsd).</summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/acreditamiento")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/acreditamiento", IsNullable = false)]
    public class acreditamientoIEPS
    {
        /// <summary>
        /// FachadaIeps always sets this to "1.0".
        /// </summary>
        [XmlAttribute]
        public string Version { get; set; }

        [XmlAttribute]
        public string TAR { get; set; }
    }
}

namespace QuasaRo.Complementos.Concepto.Iedu
{
    /// <summary>Concept complement instEducativas 1.0 (iedu.xsd).</summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/iedu")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/iedu", IsNullable = false)]
    public class instEducativas
    {
        [XmlAttribute]
        public string version { get; set; }

        [XmlAttribute]
        public string nombreAlumno { get; set; }

        [XmlAttribute]
        public string CURP { get; set; }

        /// <summary>
        /// This is written as the enum member's name, or as its XmlEnum text when the member has
        /// one.
        /// </summary>
        [XmlAttribute]
        public instEducativasNivelEducativo nivelEducativo { get; set; }

        [XmlAttribute]
        public string autRVOE { get; set; }

        [XmlAttribute]
        public string rfcPago { get; set; }
    }

    /// <summary>
    /// Only the members whose schema text has spaces carry an XmlEnum with that exact text. The
    /// other members serialize under their own names.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/iedu")]
    public enum instEducativasNivelEducativo
    {
        Preescolar,
        Primaria,
        Secundaria,
        /// <summary>
        /// FachadaIedu.NivelEducativo also matches against this text, so editing it changes which
        /// strings that lookup accepts.
        /// </summary>
        [XmlEnum("Profesional técnico")]
        Profesionaltécnico,
        [XmlEnum("Bachillerato o su equivalente")]
        Bachilleratoosuequivalente
    }
}

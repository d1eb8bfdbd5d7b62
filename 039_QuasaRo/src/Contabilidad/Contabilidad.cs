/*
 * Empty XmlSerializer root types for the electronic-accounting documents: five document kinds,
 * each in a 1.1 and a 1.3 namespace. Serializing one yields just its root element in the matching
 * namespace. Because V11 and V13 reuse the same class names, callers choose the version through
 * the C# namespace they import or through fully qualified names.
 */
using System;
using System.Xml.Serialization;

// Documents of the electronic accounting (Contabilidad electrónica 1.1 and 1.3, SAT schemas
// www.sat.gob.mx/esquemas/ContabilidadE/1_x/...): only the roots; CadenaOriginal serializes them
// and nothing reads or fills a member.

namespace QuasaRo.Contabilidad.V11.AuxiliarCtas
{
    /// <summary>
    /// XmlRoot gives no ElementName, so the element written is named after the class, AuxiliarCtas.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/AuxiliarCtas")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/AuxiliarCtas", IsNullable = false)]
    public class AuxiliarCtas
    {
    }
}

namespace QuasaRo.Contabilidad.V11.AuxiliarFolios
{
    /// <summary>
    /// The element is written as RepAuxFol, the class name, and not as AuxiliarFolios.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/AuxiliarFolios")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/AuxiliarFolios", IsNullable = false)]
    public class RepAuxFol
    {
    }
}

namespace QuasaRo.Contabilidad.V11.BalanzaComprobacion
{
    /// <summary>
    /// The element is written as Balanza, and its namespace segment is BalanzaComprobacion.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/BalanzaComprobacion")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/BalanzaComprobacion", IsNullable = false)]
    public class Balanza
    {
    }
}

namespace QuasaRo.Contabilidad.V11.CatalogoCuentas
{
    /// <summary>
    /// The element is written as Catalogo, and its namespace segment is CatalogoCuentas.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/CatalogoCuentas")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/CatalogoCuentas", IsNullable = false)]
    public class Catalogo
    {
    }
}

namespace QuasaRo.Contabilidad.V11.PolizasPeriodo
{
    /// <summary>
    /// The element is written as Polizas, and its namespace segment is PolizasPeriodo.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/PolizasPeriodo")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_1/PolizasPeriodo", IsNullable = false)]
    public class Polizas
    {
    }
}

namespace QuasaRo.Contabilidad.V13.AuxiliarCtas
{
    /// <summary>
    /// This has the same element name as the 1.1 AuxiliarCtas; only the 1_3 namespace tells the two
    /// serialized outputs apart.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/AuxiliarCtas")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/AuxiliarCtas", IsNullable = false)]
    public class AuxiliarCtas
    {
    }
}

namespace QuasaRo.Contabilidad.V13.AuxiliarFolios
{
    /// <summary>
    /// This has the same element name, RepAuxFol, as the 1.1 class; only the namespace differs.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/AuxiliarFolios")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/AuxiliarFolios", IsNullable = false)]
    public class RepAuxFol
    {
    }
}

namespace QuasaRo.Contabilidad.V13.BalanzaComprobacion
{
    /// <summary>
    /// This has the same element name, Balanza, as the 1.1 class; only the namespace differs.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/BalanzaComprobacion")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/BalanzaComprobacion", IsNullable = false)]
    public class Balanza
    {
    }
}

namespace QuasaRo.Contabilidad.V13.CatalogoCuentas
{
    /// <summary>
    /// This has the same element name, Catalogo, as the 1.1 class; only the namespace differs.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/CatalogoCuentas")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/CatalogoCuentas", IsNullable = false)]
    public class Catalogo
    {
    }
}

namespace QuasaRo.Contabilidad.V13.PolizasPeriodo
{
    /// <summary>
    /// This has the same element name, Polizas, as the 1.1 class; only the namespace differs.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/PolizasPeriodo")]
    [XmlRoot(Namespace = "www.sat.gob.mx/esquemas/ContabilidadE/1_3/PolizasPeriodo", IsNullable = false)]
    public class Polizas
    {
    }
}

// Classes of the CFDI 3.2 (Anexo 20, cfdv32.xsd, http://www.sat.gob.mx/cfd/3) and the TFD 1.0: only the nodes,
// attributes and catalogue values the facades of this part use, with the XML serialisation the
// schema gives them (attributes, elements, list wrappers).
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

namespace QuasaRo.Cfdv32
{
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/cfd/3", IsNullable = false)]
    public partial class Comprobante
    {
        /// <summary>
        /// A string attribute is left out of the XML while its property is null. This holds for
        /// every string property in these classes, so none of them is forced into the output.
        /// </summary>
        [XmlAttribute]
        public string version { get; set; }

        /// <summary>
        /// descuento is written only while descuentoSpecified is true. On reading, the serializer
        /// sets descuentoSpecified when the attribute is present, so a discount of 0 and a missing
        /// discount stay distinguishable.
        /// </summary>
        [XmlAttribute]
        public decimal descuento { get; set; }

        /// <summary>
        /// XmlIgnore keeps the flag itself out of the XML. The serializer pairs it with descuento
        /// by the name pattern member plus Specified, so renaming either property breaks the
        /// pairing.
        /// </summary>
        [XmlIgnore]
        public bool descuentoSpecified { get; set; }

        [XmlAttribute]
        public string certificado { get; set; }

        [XmlAttribute]
        public string noCertificado { get; set; }

        [XmlAttribute]
        public string sello { get; set; }

        /// <summary>
        /// subTotal and total have no Specified flag, so they are always written, even as 0.
        /// Decimals are written in invariant culture with their scale kept: 100m gives "100" while
        /// 100.00m gives "100.00".
        /// </summary>
        [XmlAttribute]
        public decimal subTotal { get; set; }

        [XmlAttribute]
        public decimal total { get; set; }

        [XmlAttribute]
        public string serie { get; set; }

        [XmlAttribute]
        public string folio { get; set; }

        /// <summary>
        /// fecha has no Specified flag and is always written as an xs:dateTime. Its text depends on
        /// DateTime.Kind: Unspecified writes no offset, as in 2014-03-01T10:00:00, Local appends
        /// the machine's offset, and Utc appends Z.
        /// </summary>
        [XmlAttribute]
        public DateTime fecha { get; set; }

        [XmlAttribute]
        public string formaDePago { get; set; }

        [XmlAttribute]
        public string condicionesDePago { get; set; }

        [XmlAttribute]
        public string motivoDescuento { get; set; }

        /// <summary>
        /// TipoCambio is a string, so its value goes out exactly as set, with no number formatting
        /// applied.
        /// </summary>
        [XmlAttribute]
        public string TipoCambio { get; set; }

        [XmlAttribute]
        public string Moneda { get; set; }

        /// <summary>
        /// An enum attribute without a Specified flag is always written, using the member name. The
        /// default value 0 is egreso, so a comprobante whose type is never set serializes as
        /// tipoDeComprobante="egreso".
        /// </summary>
        [XmlAttribute]
        public ComprobanteTipoDeComprobante tipoDeComprobante { get; set; }

        [XmlAttribute]
        public string metodoDePago { get; set; }

        [XmlAttribute]
        public string LugarExpedicion { get; set; }

        [XmlAttribute]
        public string NumCtaPago { get; set; }

        [XmlAttribute]
        public string FolioFiscalOrig { get; set; }

        [XmlAttribute]
        public string SerieFolioFiscalOrig { get; set; }

        /// <summary>
        /// These two flags gate FechaFolioFiscalOrig and MontoFolioFiscalOrig below. While a flag
        /// is false its attribute is omitted, even if the property holds a value.
        /// </summary>
        [XmlIgnore]
        public bool FechaFolioFiscalOrigSpecified { get; set; }

        [XmlIgnore]
        public bool MontoFolioFiscalOrigSpecified { get; set; }

        [XmlAttribute]
        public DateTime FechaFolioFiscalOrig { get; set; }

        [XmlAttribute]
        public decimal MontoFolioFiscalOrig { get; set; }

        /// <summary>
        /// Child elements are written in declaration order: Emisor, Receptor, Conceptos, Impuestos,
        /// Complemento, Addenda. Moving a property changes the element order in the output. A null
        /// element property is omitted.
        /// </summary>
        [XmlElement]
        public ComprobanteEmisor Emisor { get; set; }

        [XmlElement]
        public ComprobanteReceptor Receptor { get; set; }

        /// <summary>
        /// The array is wrapped in one Conceptos element with a Concepto child per entry. A null
        /// array omits the wrapper, and an empty array writes an empty Conceptos. Because
        /// IsNullable is false, null entries are skipped rather than written as nil.
        /// </summary>
        [XmlArray("Conceptos")]
        [XmlArrayItem("Concepto", IsNullable = false)]
        public ComprobanteConcepto[] Conceptos { get; set; }

        [XmlElement]
        public ComprobanteImpuestos Impuestos { get; set; }

        [XmlElement]
        public ComprobanteComplemento Complemento { get; set; }

        [XmlElement]
        public ComprobanteAddenda Addenda { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteAddenda
    {
        /// <summary>
        /// On reading, every child element of Addenda lands here as a raw XmlElement. On writing,
        /// the elements are copied out as given, each with its own namespace.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConcepto
    {
        [XmlElement]
        public ComprobanteConceptoComplementoConcepto ComplementoConcepto { get; set; }

        [XmlAttribute]
        public decimal cantidad { get; set; }

        [XmlAttribute]
        public string unidad { get; set; }

        [XmlAttribute]
        public string noIdentificacion { get; set; }

        [XmlAttribute]
        public string descripcion { get; set; }

        [XmlAttribute]
        public decimal valorUnitario { get; set; }

        [XmlAttribute]
        public decimal importe { get; set; }

        /// <summary>
        /// Each non-null entry is written as its own element named Items directly under Concepto,
        /// with no wrapper element around them.
        /// </summary>
        [XmlElement("Items")]
        public object[] Items { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoCuentaPredial
    {
        [XmlAttribute]
        public string numero { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteEmisor
    {
        [XmlAttribute]
        public string rfc { get; set; }

        [XmlAttribute]
        public string nombre { get; set; }

        /// <summary>
        /// DomicilioFiscal uses t_UbicacionFiscal while ExpedidoEn uses t_Ubicacion. The two types
        /// carry the same attributes but are separate classes, so an instance of one cannot be
        /// assigned to the other.
        /// </summary>
        [XmlElement]
        public t_UbicacionFiscal DomicilioFiscal { get; set; }

        [XmlElement]
        public t_Ubicacion ExpedidoEn { get; set; }

        /// <summary>
        /// XmlElement on an array writes no wrapper. Each regimen becomes a RegimenFiscal element
        /// directly inside Emisor, unlike the Conceptos wrapper.
        /// </summary>
        [XmlElement("RegimenFiscal")]
        public ComprobanteEmisorRegimenFiscal[] RegimenFiscal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteEmisorRegimenFiscal
    {
        [XmlAttribute]
        public string Regimen { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteImpuestos
    {
        /// <summary>
        /// Both totals are paired with Specified flags. An Impuestos node with only Traslados can
        /// therefore leave totalImpuestosRetenidos out by keeping its flag false.
        /// </summary>
        [XmlAttribute]
        public decimal totalImpuestosRetenidos { get; set; }

        [XmlIgnore]
        public bool totalImpuestosRetenidosSpecified { get; set; }

        [XmlAttribute]
        public decimal totalImpuestosTrasladados { get; set; }

        [XmlIgnore]
        public bool totalImpuestosTrasladadosSpecified { get; set; }

        [XmlArray("Retenciones")]
        [XmlArrayItem("Retencion", IsNullable = false)]
        public ComprobanteImpuestosRetencion[] Retenciones { get; set; }

        [XmlArray("Traslados")]
        [XmlArrayItem("Traslado", IsNullable = false)]
        public ComprobanteImpuestosTraslado[] Traslados { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteImpuestosRetencion
    {
        [XmlAttribute]
        public decimal importe { get; set; }

        /// <summary>
        /// impuesto has no Specified flag and is always written. Left unset, it defaults to ISR,
        /// the first enum member.
        /// </summary>
        [XmlAttribute]
        public ComprobanteImpuestosRetencionImpuesto impuesto { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteImpuestosTraslado
    {
        /// <summary>
        /// Left unset, impuesto is written as IEPS, the first member of its enum, so an IVA
        /// traslado must set it explicitly.
        /// </summary>
        [XmlAttribute]
        public ComprobanteImpuestosTrasladoImpuesto impuesto { get; set; }

        /// <summary>
        /// tasa keeps its decimal scale in the output: 16m is written as "16" and 16.00m as
        /// "16.00".
        /// </summary>
        [XmlAttribute]
        public decimal tasa { get; set; }

        [XmlAttribute]
        public decimal importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteReceptor
    {
        [XmlAttribute]
        public string rfc { get; set; }

        [XmlAttribute]
        public string nombre { get; set; }

        [XmlElement]
        public t_Ubicacion Domicilio { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital", IsNullable = false)]
    public partial class TimbreFiscalDigital
    {
        /// <summary>
        /// This is the root of its own TimbreFiscalDigital namespace, separate from cfd/3. An
        /// XmlSerializer built for this type can read or write the timbre on its own, whereas
        /// ComprobanteComplemento holds such elements only as raw XmlElement.
        /// </summary>
        [XmlAttribute]
        public string version { get; set; }

        [XmlAttribute]
        public string UUID { get; set; }

        [XmlAttribute]
        public DateTime FechaTimbrado { get; set; }

        [XmlAttribute]
        public string selloCFD { get; set; }

        [XmlAttribute]
        public string noCertificadoSAT { get; set; }

        [XmlAttribute]
        public string selloSAT { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteComplemento
    {
        /// <summary>
        /// Complemento's child elements, in whatever namespace, are kept here as raw XmlElement and
        /// are not mapped to typed classes.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoComplementoConcepto
    {
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class t_Ubicacion
    {
        [XmlAttribute]
        public string calle { get; set; }

        [XmlAttribute]
        public string noExterior { get; set; }

        [XmlAttribute]
        public string noInterior { get; set; }

        [XmlAttribute]
        public string colonia { get; set; }

        [XmlAttribute]
        public string localidad { get; set; }

        [XmlAttribute]
        public string referencia { get; set; }

        [XmlAttribute]
        public string municipio { get; set; }

        [XmlAttribute]
        public string estado { get; set; }

        [XmlAttribute]
        public string pais { get; set; }

        [XmlAttribute]
        public string codigoPostal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class t_UbicacionFiscal
    {
        [XmlAttribute]
        public string calle { get; set; }

        [XmlAttribute]
        public string noExterior { get; set; }

        [XmlAttribute]
        public string noInterior { get; set; }

        [XmlAttribute]
        public string colonia { get; set; }

        [XmlAttribute]
        public string localidad { get; set; }

        [XmlAttribute]
        public string referencia { get; set; }

        [XmlAttribute]
        public string municipio { get; set; }

        [XmlAttribute]
        public string estado { get; set; }

        [XmlAttribute]
        public string pais { get; set; }

        [XmlAttribute]
        public string codigoPostal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class t_InformacionAduanera
    {
        [XmlAttribute]
        public string numero { get; set; }

        /// <summary>
        /// This fecha also has no Specified flag, so it is always written and follows the same
        /// DateTime.Kind rules as Comprobante.fecha.
        /// </summary>
        [XmlAttribute]
        public DateTime fecha { get; set; }

        [XmlAttribute]
        public string aduana { get; set; }
    }

    /// <summary>
    /// Member names are the literal attribute values. Renaming a member changes the text written
    /// and makes XML that carries the old value fail to read.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum ComprobanteImpuestosRetencionImpuesto
    {
        ISR,
        IVA,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum ComprobanteImpuestosTrasladoImpuesto
    {
        IEPS,
        IVA,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum ComprobanteTipoDeComprobante
    {
        /// <summary>
        /// Declaration order sets the underlying values: egreso is 0, ingreso is 1 and traslado is
        /// 2, so egreso is what an unset field holds.
        /// </summary>
        egreso,
        ingreso,
        traslado,
    }

}

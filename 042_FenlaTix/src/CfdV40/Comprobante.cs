/*
 * XmlSerializer classes for a CFDI 4.0 document and for the stamping node added to it. The
 * Comprobante constructor presets the version, the schema location and the cfdi and xsi prefixes,
 * so a fresh object already carries the root declarations. Nested classes map one to one to child
 * nodes, and Order fixes the element sequence. Each bool Specified property decides whether its
 * paired attribute is written at all. Complemento and ComplementoConcepto carry ready-made
 * XmlElements from other namespaces unchanged. Both Serialize methods delegate to
 * CfdiExtensions.Serialize.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

namespace FenlaTix.CfdV40
{
    /// <summary>
    /// CFDI 4.0 (Anexo 20, cfdv40.xsd, namespace http://www.sat.gob.mx/cfd/4): only the nodes and
    /// attributes the facades fill.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/cfd/4", IsNullable = false)]
    public class Comprobante
    {
        public Comprobante()
        {
            // Always "4.0" on a new instance. Since Version has no Specified flag and is not null,
            // it is always written.
            Version = "4.0";
            XsiSchemaLocation = "http://www.sat.gob.mx/cfd/4 http://www.sat.gob.mx/sitio_internet/cfd/4/cfdv40.xsd";
            // A caller adding prefixes for a complement's namespace should add them to this
            // instance rather than replace it, or the cfdi and xsi declarations set here are lost.
            Xmlns = new XmlSerializerNamespaces();
            Xmlns.Add("cfdi", "http://www.sat.gob.mx/cfd/4");
            Xmlns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
        }

        /// <summary>
        /// The serializer writes these prefixes as namespace declarations on the root element.
        /// </summary>
        [XmlNamespaceDeclarations]
        public XmlSerializerNamespaces Xmlns { get; set; }

        /// <summary>
        /// The XSI namespace on the attribute makes it come out as xsi:schemaLocation.
        /// </summary>
        [XmlAttribute("schemaLocation", Namespace = "http://www.w3.org/2001/XMLSchema-instance")]
        public string XsiSchemaLocation { get; set; }

        /// <summary>
        /// Once any element member has Order, XmlSerializer requires Order on every element member
        /// of the class, so new child elements need one too.
        /// </summary>
        [XmlElement(Order = 0)]
        public ComprobanteInformacionGlobal InformacionGlobal { get; set; }

        /// <summary>
        /// One CfdiRelacionados element per list item, with no wrapper; a null list writes nothing.
        /// </summary>
        [XmlElement("CfdiRelacionados", Order = 1)]
        public List<ComprobanteCfdiRelacionados> CfdiRelacionados { get; set; }

        [XmlElement(Order = 2)]
        public ComprobanteEmisor Emisor { get; set; }

        [XmlElement(Order = 3)]
        public ComprobanteReceptor Receptor { get; set; }

        /// <summary>
        /// XmlArray writes a single Conceptos wrapper holding one Concepto per item. A null list
        /// omits the wrapper, but an empty list still writes an empty one.
        /// </summary>
        [XmlArray(Order = 4)]
        [XmlArrayItem("Concepto", IsNullable = false)]
        public List<ComprobanteConcepto> Conceptos { get; set; }

        [XmlElement(Order = 5)]
        public ComprobanteImpuestos Impuestos { get; set; }

        [XmlElement(Order = 6)]
        public ComprobanteComplemento Complemento { get; set; }

        [XmlAttribute]
        public string Version { get; set; }

        [XmlAttribute]
        public string Serie { get; set; }

        [XmlAttribute]
        public string Folio { get; set; }

        /// <summary>
        /// Written in xs:dateTime form; the value's Kind decides whether a zone suffix appears, and
        /// non-zero fractional seconds are written too.
        /// </summary>
        [XmlAttribute]
        public DateTime Fecha { get; set; }

        /// <summary>
        /// Null string attributes are omitted, so an unsigned document simply has no Sello
        /// attribute.
        /// </summary>
        [XmlAttribute]
        public string Sello { get; set; }

        [XmlAttribute]
        public string FormaPago { get; set; }

        /// <summary>
        /// The serializer honours this flag even for a string, so FormaPago is written only while
        /// it is true, whatever its value.
        /// </summary>
        [XmlIgnore]
        public bool FormaPagoSpecified { get; set; }

        [XmlAttribute]
        public string NoCertificado { get; set; }

        [XmlAttribute]
        public string Certificado { get; set; }

        [XmlAttribute]
        public string CondicionesDePago { get; set; }

        /// <summary>
        /// Decimals keep their own scale in the text: 100.5m gives "100.5" and 100.50m gives
        /// "100.50". SubTotal has no flag, so it is always written, as "0" when unset.
        /// </summary>
        [XmlAttribute]
        public decimal SubTotal { get; set; }

        [XmlAttribute]
        public decimal Descuento { get; set; }

        /// <summary>
        /// Descuento is written only while this is true; a set discount with the flag left false
        /// disappears from the XML.
        /// </summary>
        [XmlIgnore]
        public bool DescuentoSpecified { get; set; }

        [XmlAttribute]
        public string Moneda { get; set; }

        [XmlAttribute]
        public decimal TipoCambio { get; set; }

        /// <summary>
        /// Same rule for TipoCambio: only written while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool TipoCambioSpecified { get; set; }

        /// <summary>
        /// Always written, like SubTotal.
        /// </summary>
        [XmlAttribute]
        public decimal Total { get; set; }

        [XmlAttribute]
        public string TipoDeComprobante { get; set; }

        [XmlAttribute]
        public string Exportacion { get; set; }

        [XmlAttribute]
        public string MetodoPago { get; set; }

        /// <summary>
        /// Like FormaPagoSpecified, this gates a string: MetodoPago is dropped whenever the flag is
        /// false.
        /// </summary>
        [XmlIgnore]
        public bool MetodoPagoSpecified { get; set; }

        [XmlAttribute]
        public string LugarExpedicion { get; set; }

        [XmlAttribute]
        public string Confirmacion { get; set; }

        /// <summary>
        /// Delegates serialization of this object to CfdiExtensions.Serialize.
        /// </summary>
        public virtual string Serialize()
        {
            return FenlaTix.Extensions.CfdiExtensions.Serialize(this);
        }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteInformacionGlobal
    {
        [XmlAttribute]
        public string Periodicidad { get; set; }

        [XmlAttribute]
        public string Meses { get; set; }

        /// <summary>
        /// A short with no Specified flag, so it is always written when InformacionGlobal exists,
        /// as 0 if never set.
        /// </summary>
        [XmlAttribute]
        public short Año { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteCfdiRelacionados
    {
        /// <summary>
        /// Repeated CfdiRelacionado elements directly inside the group, one per related UUID.
        /// </summary>
        [XmlElement("CfdiRelacionado")]
        public List<ComprobanteCfdiRelacionadosCfdiRelacionado> CfdiRelacionado { get; set; }

        [XmlAttribute]
        public string TipoRelacion { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteCfdiRelacionadosCfdiRelacionado
    {
        [XmlAttribute]
        public string UUID { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteEmisor
    {
        [XmlAttribute]
        public string Rfc { get; set; }

        [XmlAttribute]
        public string Nombre { get; set; }

        [XmlAttribute]
        public string RegimenFiscal { get; set; }

        [XmlAttribute]
        public string FacAtrAdquirente { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteReceptor
    {
        [XmlAttribute]
        public string Rfc { get; set; }

        [XmlAttribute]
        public string Nombre { get; set; }

        [XmlAttribute]
        public string DomicilioFiscalReceptor { get; set; }

        [XmlAttribute]
        public string ResidenciaFiscal { get; set; }

        [XmlAttribute]
        public string NumRegIdTrib { get; set; }

        [XmlAttribute]
        public string RegimenFiscalReceptor { get; set; }

        [XmlAttribute]
        public string UsoCFDI { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConcepto
    {
        /// <summary>
        /// The order of these elements follows the Order values, not the member names.
        /// </summary>
        [XmlElement(Order = 0)]
        public ComprobanteConceptoImpuestos Impuestos { get; set; }

        [XmlElement(Order = 1)]
        public ComprobanteConceptoACuentaTerceros ACuentaTerceros { get; set; }

        /// <summary>
        /// InformacionAduanera and CuentaPredial repeat directly inside Concepto without a wrapper.
        /// </summary>
        [XmlElement("InformacionAduanera", Order = 2)]
        public List<ComprobanteConceptoInformacionAduanera> InformacionAduanera { get; set; }

        [XmlElement("CuentaPredial", Order = 3)]
        public List<ComprobanteConceptoCuentaPredial> CuentaPredial { get; set; }

        [XmlElement(Order = 4)]
        public ComprobanteConceptoComplementoConcepto ComplementoConcepto { get; set; }

        [XmlAttribute]
        public string ClaveProdServ { get; set; }

        [XmlAttribute]
        public string NoIdentificacion { get; set; }

        /// <summary>
        /// Cantidad, ValorUnitario and Importe are always written; the caller's decimal scale
        /// decides how many digits appear.
        /// </summary>
        [XmlAttribute]
        public decimal Cantidad { get; set; }

        [XmlAttribute]
        public string ClaveUnidad { get; set; }

        [XmlAttribute]
        public string Unidad { get; set; }

        [XmlAttribute]
        public string Descripcion { get; set; }

        [XmlAttribute]
        public decimal ValorUnitario { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }

        [XmlAttribute]
        public decimal Descuento { get; set; }

        /// <summary>
        /// The concept-level discount follows the same rule as the document one: it is written only
        /// while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool DescuentoSpecified { get; set; }

        [XmlAttribute]
        public string ObjetoImp { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoImpuestos
    {
        /// <summary>
        /// An empty Traslados list still writes an empty wrapper element; leave it null to omit it.
        /// </summary>
        [XmlArray(Order = 0)]
        [XmlArrayItem("Traslado", IsNullable = false)]
        public List<ComprobanteConceptoImpuestosTraslado> Traslados { get; set; }

        [XmlArray(Order = 1)]
        [XmlArrayItem("Retencion", IsNullable = false)]
        public List<ComprobanteConceptoImpuestosRetencion> Retenciones { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoImpuestosTraslado
    {
        [XmlAttribute]
        public decimal Base { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public string TipoFactor { get; set; }

        /// <summary>
        /// Written with its stored scale, for example 0.160000m gives "0.160000".
        /// </summary>
        [XmlAttribute]
        public decimal TasaOCuota { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoImpuestosRetencion
    {
        [XmlAttribute]
        public decimal Base { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public string TipoFactor { get; set; }

        [XmlAttribute]
        public decimal TasaOCuota { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoACuentaTerceros
    {
        [XmlAttribute]
        public string RfcACuentaTerceros { get; set; }

        [XmlAttribute]
        public string NombreACuentaTerceros { get; set; }

        [XmlAttribute]
        public string RegimenFiscalACuentaTerceros { get; set; }

        [XmlAttribute]
        public string DomicilioFiscalACuentaTerceros { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoInformacionAduanera
    {
        [XmlAttribute]
        public string NumeroPedimento { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoCuentaPredial
    {
        [XmlAttribute]
        public string Numero { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteConceptoComplementoConcepto
    {
        /// <summary>
        /// Each element is written exactly as given, in its own namespace.
        /// </summary>
        [XmlAnyElement]
        public List<XmlElement> Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteImpuestos
    {
        /// <summary>
        /// At document level Retenciones comes before Traslados, the reverse of the concept-level
        /// order above.
        /// </summary>
        [XmlArray(Order = 0)]
        [XmlArrayItem("Retencion", IsNullable = false)]
        public List<ComprobanteImpuestosRetencion> Retenciones { get; set; }

        [XmlArray(Order = 1)]
        [XmlArrayItem("Traslado", IsNullable = false)]
        public List<ComprobanteImpuestosTraslado> Traslados { get; set; }

        [XmlAttribute]
        public decimal TotalImpuestosRetenidos { get; set; }

        /// <summary>
        /// Each total is written only while its Specified flag is true, so a document with no
        /// withholdings can leave the retained total out.
        /// </summary>
        [XmlIgnore]
        public bool TotalImpuestosRetenidosSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalImpuestosTrasladados { get; set; }

        [XmlIgnore]
        public bool TotalImpuestosTrasladadosSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteImpuestosRetencion
    {
        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteImpuestosTraslado
    {
        [XmlAttribute]
        public decimal Base { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public string TipoFactor { get; set; }

        [XmlAttribute]
        public decimal TasaOCuota { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/4")]
    public class ComprobanteComplemento
    {
        /// <summary>
        /// Carries complement nodes such as the stamp or Carta Porte as prebuilt elements, written
        /// unchanged in list order.
        /// </summary>
        [XmlAnyElement]
        public List<XmlElement> Any { get; set; }
    }

    /// <summary>
    /// Timbre Fiscal Digital 1.1 (TimbreFiscalDigitalv11.xsd) as the PAC adds it.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital", IsNullable = false)]
    public class TimbreFiscalDigital
    {
        public TimbreFiscalDigital()
        {
            // Preset to "1.1" so a new stamp node always carries its version.
            Version = "1.1";
        }

        [XmlAttribute]
        public string Version { get; set; }

        [XmlAttribute]
        public string UUID { get; set; }

        /// <summary>
        /// Serialized in the same xs:dateTime form as Comprobante.Fecha.
        /// </summary>
        [XmlAttribute]
        public DateTime FechaTimbrado { get; set; }

        [XmlAttribute]
        public string RfcProvCertif { get; set; }

        [XmlAttribute]
        public string Leyenda { get; set; }

        [XmlAttribute]
        public string SelloCFD { get; set; }

        [XmlAttribute]
        public string NoCertificadoSAT { get; set; }

        [XmlAttribute]
        public string SelloSAT { get; set; }

        /// <summary>
        /// Serializes the stamp node alone through the same CfdiExtensions.Serialize helper.
        /// </summary>
        public virtual string Serialize()
        {
            return FenlaTix.Extensions.CfdiExtensions.Serialize(this);
        }
    }
}

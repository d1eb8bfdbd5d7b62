// Classes of the CFDI 3.3 (Anexo 20, cfdv33.xsd, http://www.sat.gob.mx/cfd/3), its catalogues and the TFD 1.1: only the nodes,
// attributes and catalogue values the facades of this part use, with the XML serialisation the
// schema gives them (attributes, elements, list wrappers).
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

namespace QuasaRo.Cfdv33
{
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/cfd/3", IsNullable = false)]
    public partial class Comprobante
    {
        /// <summary>
        /// Version has no Specified flag, so it is written whenever it is non-null. The constructor
        /// in the serialisation file sets it to "3.3", and when a document is read, the value in
        /// the XML replaces that.
        /// </summary>
        [XmlAttribute]
        public string Version { get; set; }

        /// <summary>
        /// XmlSerializer pairs Descuento with DescuentoSpecified by name. The attribute is written
        /// only while that flag is true, whatever the amount, and reading an XML that carries
        /// Descuento sets the flag. Decimals are written in the invariant culture and keep their
        /// scale: 12.50m gives "12.50" and 12.5m gives "12.5".
        /// </summary>
        [XmlAttribute]
        public decimal Descuento { get; set; }

        [XmlIgnore]
        public bool DescuentoSpecified { get; set; }

        /// <summary>
        /// SubTotal and Total have no Specified flag, so they are always written, as "0" when
        /// unset. Nothing in these classes computes them from the concepts.
        /// </summary>
        [XmlAttribute]
        public decimal SubTotal { get; set; }

        [XmlAttribute]
        public decimal Total { get; set; }

        [XmlAttribute]
        public string Serie { get; set; }

        [XmlAttribute]
        public string Folio { get; set; }

        /// <summary>
        /// Fecha is always written. A DateTime left unset is written as DateTime.MinValue rather
        /// than left out.
        /// </summary>
        [XmlAttribute]
        public DateTime Fecha { get; set; }

        /// <summary>
        /// FormaPagoSpecified gates this string as well: while it is false the attribute is left
        /// out even if FormaPago holds text.
        /// </summary>
        [XmlAttribute]
        public string FormaPago { get; set; }

        [XmlIgnore]
        public bool FormaPagoSpecified { get; set; }

        [XmlAttribute]
        public string CondicionesDePago { get; set; }

        /// <summary>
        /// TipoCambio is written only while TipoCambioSpecified is true, as with Descuento.
        /// </summary>
        [XmlAttribute]
        public decimal TipoCambio { get; set; }

        [XmlIgnore]
        public bool TipoCambioSpecified { get; set; }

        /// <summary>
        /// Enum attributes are written as the member name, so c_Moneda.USD gives "USD". With no
        /// Specified flag, an unset Moneda is written as "MXN", the first member. Reading a value
        /// that is not a member of the enum throws InvalidOperationException.
        /// </summary>
        [XmlAttribute]
        public c_Moneda Moneda { get; set; }

        /// <summary>
        /// An unset TipoDeComprobante is written as "I", the first member of c_TipoDeComprobante.
        /// </summary>
        [XmlAttribute]
        public c_TipoDeComprobante TipoDeComprobante { get; set; }

        /// <summary>
        /// MetodoPago is left out unless MetodoPagoSpecified is true, so its default PUE never
        /// appears on its own.
        /// </summary>
        [XmlAttribute]
        public c_MetodoPago MetodoPago { get; set; }

        [XmlIgnore]
        public bool MetodoPagoSpecified { get; set; }

        /// <summary>
        /// Null string attributes such as this one are left out of the XML.
        /// </summary>
        [XmlAttribute]
        public string LugarExpedicion { get; set; }

        [XmlAttribute]
        public string Certificado { get; set; }

        [XmlAttribute]
        public string NoCertificado { get; set; }

        [XmlAttribute]
        public string Sello { get; set; }

        [XmlAttribute]
        public string Confirmacion { get; set; }

        /// <summary>
        /// XmlSerializer writes child elements in the order the properties are declared.
        /// CfdiRelacionados, Emisor, Receptor, Conceptos, Impuestos, Complemento and Addenda
        /// therefore come out in this order, and a null reference leaves its element out.
        /// </summary>
        [XmlElement]
        public ComprobanteCfdiRelacionados CfdiRelacionados { get; set; }

        [XmlElement]
        public ComprobanteEmisor Emisor { get; set; }

        [XmlElement]
        public ComprobanteReceptor Receptor { get; set; }

        /// <summary>
        /// Conceptos becomes a Conceptos wrapper holding one Concepto element per entry. A null
        /// array drops the wrapper, while an empty array writes an empty Conceptos element.
        /// </summary>
        [XmlArray("Conceptos")]
        [XmlArrayItem("Concepto", IsNullable = false)]
        public ComprobanteConcepto[] Conceptos { get; set; }

        [XmlElement]
        public ComprobanteImpuestos Impuestos { get; set; }

        /// <summary>
        /// Without XmlArray there is no wrapper: each entry becomes its own Complemento element
        /// directly under the Comprobante, and null writes none. On reading, the Complemento
        /// elements are gathered into this array.
        /// </summary>
        [XmlElement("Complemento")]
        public ComprobanteComplemento[] Complemento { get; set; }

        [XmlElement]
        public ComprobanteAddenda Addenda { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteAddenda
    {
        /// <summary>
        /// Any keeps the addenda's children as raw XmlElement nodes. On reading, every child
        /// element becomes an entry; on writing, the nodes go out with their own names and
        /// namespaces.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteCfdiRelacionados
    {
        [XmlAttribute]
        public string TipoRelacion { get; set; }

        /// <summary>
        /// Each related UUID is a separate CfdiRelacionado element directly inside
        /// CfdiRelacionados, with no extra wrapper.
        /// </summary>
        [XmlElement("CfdiRelacionado")]
        public ComprobanteCfdiRelacionadosCfdiRelacionado[] CfdiRelacionado { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteCfdiRelacionadosCfdiRelacionado
    {
        [XmlAttribute]
        public string UUID { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteComplemento
    {
        /// <summary>
        /// Complement content is held here as XmlElement nodes, not as typed objects such as
        /// TimbreFiscalDigital or Nomina, so typed complements reach the XML only as elements
        /// placed here. To read a stamp, the element's XML text can be given to
        /// TimbreFiscalDigital.Deserialize.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConcepto
    {
        [XmlAttribute]
        public string ClaveProdServ { get; set; }

        [XmlAttribute]
        public string NoIdentificacion { get; set; }

        /// <summary>
        /// Cantidad, ValorUnitario and Importe are always written, as "0" when unset. Importe is
        /// not derived here from Cantidad and ValorUnitario.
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

        /// <summary>
        /// The concept's discount is written only while its own DescuentoSpecified is true.
        /// </summary>
        [XmlAttribute]
        public decimal Descuento { get; set; }

        [XmlIgnore]
        public bool DescuentoSpecified { get; set; }

        [XmlElement]
        public ComprobanteConceptoImpuestos Impuestos { get; set; }

        /// <summary>
        /// Each entry becomes its own InformacionAduanera element, repeated directly under the
        /// Concepto.
        /// </summary>
        [XmlElement("InformacionAduanera")]
        public ComprobanteConceptoInformacionAduanera[] InformacionAduanera { get; set; }

        [XmlElement]
        public ComprobanteConceptoCuentaPredial CuentaPredial { get; set; }

        [XmlElement]
        public ComprobanteConceptoComplementoConcepto ComplementoConcepto { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoCuentaPredial
    {
        [XmlAttribute]
        public string Numero { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoImpuestos
    {
        /// <summary>
        /// As with Conceptos, a null array drops the Traslados or Retenciones wrapper, while an
        /// empty array writes an empty wrapper element.
        /// </summary>
        [XmlArray("Traslados")]
        [XmlArrayItem("Traslado", IsNullable = false)]
        public ComprobanteConceptoImpuestosTraslado[] Traslados { get; set; }

        [XmlArray("Retenciones")]
        [XmlArrayItem("Retencion", IsNullable = false)]
        public ComprobanteConceptoImpuestosRetencion[] Retenciones { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoImpuestosRetencion
    {
        /// <summary>
        /// Every attribute of a concept retention is always written, Importe included. TipoFactor
        /// comes out as "Tasa" when unset.
        /// </summary>
        [XmlAttribute]
        public decimal Base { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public c_TipoFactor TipoFactor { get; set; }

        /// <summary>
        /// TasaOCuota is a string, so its text is written exactly as set; "0.160000" keeps its six
        /// decimals.
        /// </summary>
        [XmlAttribute]
        public string TasaOCuota { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoImpuestosTraslado
    {
        [XmlAttribute]
        public decimal Base { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public c_TipoFactor TipoFactor { get; set; }

        /// <summary>
        /// Although it is a string, TasaOCuota is written only while TasaOCuotaSpecified is true.
        /// Together with ImporteSpecified, this lets a transfer carry only Base, Impuesto and
        /// TipoFactor.
        /// </summary>
        [XmlAttribute]
        public string TasaOCuota { get; set; }

        [XmlIgnore]
        public bool TasaOCuotaSpecified { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }

        [XmlIgnore]
        public bool ImporteSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoInformacionAduanera
    {
        [XmlAttribute]
        public string NumeroPedimento { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteEmisor
    {
        [XmlAttribute]
        public string Rfc { get; set; }

        [XmlAttribute]
        public string Nombre { get; set; }

        [XmlAttribute]
        public string RegimenFiscal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteImpuestos
    {
        /// <summary>
        /// These flags are matched to the totals by name, not by position, so each total is written
        /// only while its own flag is true.
        /// </summary>
        [XmlIgnore]
        public bool TotalImpuestosRetenidosSpecified { get; set; }

        [XmlIgnore]
        public bool TotalImpuestosTrasladadosSpecified { get; set; }

        [XmlAttribute]
        public decimal TotalImpuestosTrasladados { get; set; }

        [XmlAttribute]
        public decimal TotalImpuestosRetenidos { get; set; }

        /// <summary>
        /// Retenciones is declared before Traslados, so the retention wrapper precedes the transfer
        /// wrapper in the output.
        /// </summary>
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
        public string Impuesto { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteImpuestosTraslado
    {
        /// <summary>
        /// In the summary transfers, Importe and TipoFactor have no Specified flag and are always
        /// written. TasaOCuota is left out only when it is null.
        /// </summary>
        [XmlAttribute]
        public string TasaOCuota { get; set; }

        [XmlAttribute]
        public string Impuesto { get; set; }

        [XmlAttribute]
        public decimal Importe { get; set; }

        [XmlAttribute]
        public c_TipoFactor TipoFactor { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteReceptor
    {
        [XmlAttribute]
        public string Rfc { get; set; }

        [XmlAttribute]
        public string Nombre { get; set; }

        /// <summary>
        /// UsoCFDI is always written, as "G01" when unset.
        /// </summary>
        [XmlAttribute]
        public c_UsoCFDI UsoCFDI { get; set; }

        /// <summary>
        /// ResidenciaFiscal is written only while ResidenciaFiscalSpecified is true, even when the
        /// string holds a value.
        /// </summary>
        [XmlAttribute]
        public string ResidenciaFiscal { get; set; }

        [XmlIgnore]
        public bool ResidenciaFiscalSpecified { get; set; }

        [XmlAttribute]
        public string NumRegIdTrib { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/TimbreFiscalDigital", IsNullable = false)]
    public partial class TimbreFiscalDigital
    {
        /// <summary>
        /// TimbreFiscalDigital is a root type in its own namespace, which lets
        /// TimbreFiscalDigital.Deserialize read a stamp node's XML on its own. None of its
        /// attributes has a Specified flag.
        /// </summary>
        [XmlAttribute]
        public string Version { get; set; }

        [XmlAttribute]
        public string UUID { get; set; }

        /// <summary>
        /// FechaTimbrado is always written; unset, it becomes DateTime.MinValue.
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
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/cfd/3")]
    public partial class ComprobanteConceptoComplementoConcepto
    {
        /// <summary>
        /// As with Complemento, each concept complement is carried as raw XmlElement nodes.
        /// </summary>
        [XmlAnyElement]
        public XmlElement[] Any { get; set; }
    }

    /// <summary>
    /// Catalogue enums limit reading and writing to the listed codes, and the member names are the
    /// XML text. c_MetodoPago has two.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum c_MetodoPago
    {
        PUE,
        PPD,
    }

    /// <summary>
    /// c_Moneda holds 14 codes. A document in any other currency cannot be deserialised into
    /// Comprobante, because the enum parse fails.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum c_Moneda
    {
        MXN,
        USD,
        EUR,
        CAD,
        GBP,
        JPY,
        CHF,
        CNY,
        BRL,
        ARS,
        CLP,
        COP,
        PEN,
        XXX,
    }

    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum c_TipoDeComprobante
    {
        I,
        E,
        T,
        N,
        P,
    }

    /// <summary>
    /// Tasa is first, so any Traslado or Retencion whose TipoFactor is never set is written with
    /// "Tasa".
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum c_TipoFactor
    {
        Tasa,
        Cuota,
        Exento,
    }

    /// <summary>
    /// c_UsoCFDI holds 22 codes; reading any other UsoCFDI value throws.
    /// </summary>
    [Serializable]
    [XmlType(Namespace = "http://www.sat.gob.mx/cfd/3")]
    public enum c_UsoCFDI
    {
        G01,
        G02,
        G03,
        I01,
        I02,
        I03,
        I04,
        I05,
        I06,
        I07,
        I08,
        D01,
        D02,
        D03,
        D04,
        D05,
        D06,
        D07,
        D08,
        D09,
        D10,
        P01,
    }

}

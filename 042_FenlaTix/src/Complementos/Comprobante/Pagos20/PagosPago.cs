/*
 * Maps the Pago node of the Pagos 2.0 complement onto classes that XmlSerializer writes into the
 * Pagos20 namespace. A PagosPago holds repeated DoctoRelacionado elements, then one ImpuestosP.
 * Each related document holds an ImpuestosDR with withholding and transfer lists, and ImpuestosP
 * holds the same two lists for the payment. Every type is anonymous, so each element takes its
 * name from the member that holds it. String and byte-array attributes appear only when non-null,
 * while decimal, int and DateTime attributes have no Specified switch and are written even at
 * zero.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace FenlaTix.Complementos.Comprobante.Pagos20
{
    // Nodes of Pagos20.xsd below Pagos (the file beside this one holds Pagos and PagosTotales):
    // only the attributes FachadaPagos20 fills.

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPago
    {
        /// <summary>
        /// With XmlElement and no XmlArray, each item is written as its own DoctoRelacionado child
        /// directly under Pago, with no wrapper, and a null list writes none. Order 0 keeps these
        /// items ahead of ImpuestosP.
        /// </summary>
        [XmlElement("DoctoRelacionado", Order = 0)]
        public List<PagosPagoDoctoRelacionado> DoctoRelacionado { get; set; }

        /// <summary>
        /// Order 1 puts this after every DoctoRelacionado; once any element of a class sets Order,
        /// XmlSerializer requires it on all of them. A null value leaves the element out.
        /// </summary>
        [XmlElement(Order = 1)]
        public PagosPagoImpuestosP ImpuestosP { get; set; }

        /// <summary>
        /// Written as xs:dateTime; the value's Kind decides whether a Z or an offset follows the
        /// time, and Unspecified adds neither.
        /// </summary>
        [XmlAttribute]
        public DateTime FechaPago { get; set; }

        [XmlAttribute]
        public string FormaDePagoP { get; set; }

        [XmlAttribute]
        public string MonedaP { get; set; }

        /// <summary>
        /// Always present: a value left at 0 is written as TipoCambioP="0".
        /// </summary>
        [XmlAttribute]
        public decimal TipoCambioP { get; set; }

        /// <summary>
        /// Decimals are written in invariant culture with the scale they hold, so 100.5m gives
        /// "100.5" and 100.50m gives "100.50". Rounding before assigning sets the digits that
        /// appear.
        /// </summary>
        [XmlAttribute]
        public decimal Monto { get; set; }

        [XmlAttribute]
        public string NumOperacion { get; set; }

        [XmlAttribute]
        public string RfcEmisorCtaOrd { get; set; }

        [XmlAttribute]
        public string NomBancoOrdExt { get; set; }

        [XmlAttribute]
        public string CtaOrdenante { get; set; }

        [XmlAttribute]
        public string RfcEmisorCtaBen { get; set; }

        [XmlAttribute]
        public string CtaBeneficiario { get; set; }

        [XmlAttribute]
        public string TipoCadPago { get; set; }

        /// <summary>
        /// Serialized as Base64 text; a null array leaves the attribute out.
        /// </summary>
        [XmlAttribute(DataType = "base64Binary")]
        public byte[] CertPago { get; set; }

        [XmlAttribute]
        public string CadPago { get; set; }

        [XmlAttribute(DataType = "base64Binary")]
        public byte[] SelloPago { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoDoctoRelacionado
    {
        [XmlElement(Order = 0)]
        public PagosPagoDoctoRelacionadoImpuestosDR ImpuestosDR { get; set; }

        [XmlAttribute]
        public string IdDocumento { get; set; }

        [XmlAttribute]
        public string Serie { get; set; }

        [XmlAttribute]
        public string Folio { get; set; }

        [XmlAttribute]
        public string MonedaDR { get; set; }

        [XmlAttribute]
        public decimal EquivalenciaDR { get; set; }

        /// <summary>
        /// An int with no Specified switch, so a document left at 0 carries NumParcialidad="0".
        /// </summary>
        [XmlAttribute]
        public int NumParcialidad { get; set; }

        [XmlAttribute]
        public decimal ImpSaldoAnt { get; set; }

        [XmlAttribute]
        public decimal ImpPagado { get; set; }

        [XmlAttribute]
        public decimal ImpSaldoInsoluto { get; set; }

        [XmlAttribute]
        public string ObjetoImpDR { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoDoctoRelacionadoImpuestosDR
    {
        /// <summary>
        /// XmlArray wraps the items, so RetencionesDR contains one RetencionDR per entry. A null
        /// list drops the wrapper, but an empty list still writes an empty RetencionesDR element.
        /// Order 0 keeps it ahead of TrasladosDR.
        /// </summary>
        [XmlArray(Order = 0)]
        [XmlArrayItem("RetencionDR", IsNullable = false)]
        public List<PagosPagoDoctoRelacionadoImpuestosDRRetencionDR> RetencionesDR { get; set; }

        [XmlArray(Order = 1)]
        [XmlArrayItem("TrasladoDR", IsNullable = false)]
        public List<PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR> TrasladosDR { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoDoctoRelacionadoImpuestosDRRetencionDR
    {
        [XmlAttribute]
        public decimal BaseDR { get; set; }

        [XmlAttribute]
        public string ImpuestoDR { get; set; }

        [XmlAttribute]
        public string TipoFactorDR { get; set; }

        [XmlAttribute]
        public decimal TasaOCuotaDR { get; set; }

        [XmlAttribute]
        public decimal ImporteDR { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR
    {
        [XmlAttribute]
        public decimal BaseDR { get; set; }

        [XmlAttribute]
        public string ImpuestoDR { get; set; }

        [XmlAttribute]
        public string TipoFactorDR { get; set; }

        [XmlAttribute]
        public decimal TasaOCuotaDR { get; set; }

        [XmlAttribute]
        public decimal ImporteDR { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoImpuestosP
    {
        /// <summary>
        /// Same wrapping as in ImpuestosDR: RetencionesP comes before TrasladosP, each a container
        /// of RetencionP or TrasladoP items. Null omits the container; an empty list leaves it
        /// empty.
        /// </summary>
        [XmlArray(Order = 0)]
        [XmlArrayItem("RetencionP", IsNullable = false)]
        public List<PagosPagoImpuestosPRetencionP> RetencionesP { get; set; }

        [XmlArray(Order = 1)]
        [XmlArrayItem("TrasladoP", IsNullable = false)]
        public List<PagosPagoImpuestosPTrasladoP> TrasladosP { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoImpuestosPRetencionP
    {
        [XmlAttribute]
        public string ImpuestoP { get; set; }

        [XmlAttribute]
        public decimal ImporteP { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosPagoImpuestosPTrasladoP
    {
        [XmlAttribute]
        public decimal BaseP { get; set; }

        [XmlAttribute]
        public string ImpuestoP { get; set; }

        [XmlAttribute]
        public string TipoFactorP { get; set; }

        [XmlAttribute]
        public decimal TasaOCuotaP { get; set; }

        [XmlAttribute]
        public decimal ImporteP { get; set; }
    }
}

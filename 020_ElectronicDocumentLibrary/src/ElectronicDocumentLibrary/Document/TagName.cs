/*
 * Holds string constants for the XML element and attribute names of the document, grouped into
 * static classes by the element they describe. NodeDefinition gives element names and namespace
 * prefixes. Each *TagName class gives the attribute names of one kind of element, such as the root
 * Comprobante, a party, an address, a line item or a tax. XML names are case-sensitive, so the
 * exact spelling and case of each value must be kept.
 */
namespace ElectronicDocumentLibrary.Document
{

    public static class NodeDefinition
    {
        #region Namepaces

        public const string NameSpace = "";
        /// <summary>
        /// The prefix includes its colon, so joining it to an element name needs no separator:
        /// NameSpaceCFDI + Comprobante gives "cfdi:Comprobante".
        /// </summary>
        public const string NameSpaceCFDI = "cfdi:";

        #endregion Namepaces

        #region Graph nodes

        /// <summary>
        /// Element names carry no prefix of their own. Plural and singular pairs such as Conceptos
        /// and Concepto are separate constants.
        /// </summary>
        public const string Comprobante = "Comprobante";
        public const string Emisor = "Emisor";
        public const string DomicilioFiscal = "DomicilioFiscal";
        public const string ExpedidoEn = "ExpedidoEn";
        public const string Receptor = "Receptor";
        public const string Domicilio = "Domicilio";
        public const string Conceptos = "Conceptos";
        public const string Concepto = "Concepto";
        public const string InformacionAduanera = "InformacionAduanera";
        public const string CuentaPredial = "CuentaPredial";
        public const string Parte = "Parte";

        public const string Impuestos = "Impuestos";
        public const string Retenciones = "Retenciones";
        public const string Retencion = "Retencion";
        public const string Traslados = "Traslados";
        public const string Traslado = "Traslado";

        public const string Complemento = "Complemento";
        #endregion Graph nodes
    }

    public static class DocumentTagName
    {
        /// <summary>
        /// Root attributes are lower camelCase except TipoCambio and Moneda, which begin with a
        /// capital letter; that casing is part of the name.
        /// </summary>
        public const string Version = "version";
        public const string Serie = "serie";
        public const string Folio = "folio";
        public const string Fecha = "fecha";
        public const string Sello = "sello";
        public const string FormaPago = "formaDePago";
        public const string NumeroCertificado = "noCertificado";
        public const string Certificado = "certificado";
        public const string CondicionesPago = "condicionesDePago";
        public const string SubTotal = "subTotal";
        public const string Descuento = "descuento";
        public const string MotivoDescuento = "motivoDescuento";
        public const string TipoCambio = "TipoCambio";
        public const string Moneda = "Moneda";
        public const string Total = "total";
        public const string MetodoPago = "metodoDePago";
        public const string TipoComprobante = "tipoDeComprobante";
        public const string NumeroAprobacion = "noAprobacion";
        public const string AnioAprobacion = "anoAprobacion";
    }

    public static class SocioTagName
    {
        public const string RFC = "rfc";
        public const string Nombre = "nombre";
    }

    public static class DomicilioTagName
    {
        public const string Calle = "calle";
        public const string NumeroExterior = "noExterior";
        public const string NumeroInterior = "noInterior";
        public const string Colonia = "colonia";
        public const string Localidad = "localidad";
        public const string Referencia = "referencia";
        public const string Municipio = "municipio";
        public const string Estado = "estado";
        public const string Pais = "pais";
        public const string CodigoPostal = "codigoPostal";
    }

    public static class PartidaTagName
    {
        public const string Cantidad = "cantidad";
        public const string Unidad = "unidad";
        public const string NumeroIdentificacion = "noIdentificacion";
        public const string Descripcion = "descripcion";
        public const string ValorUnitario = "valorUnitario";
        public const string Importe = "importe";
    }

    public static class ImportacionTagName
    {
        public const string Numero = "numero";
        /// <summary>
        /// This is the same string as DocumentTagName.Fecha. Likewise, numero and importe each
        /// appear in two classes, so only the containing class tells the uses apart.
        /// </summary>
        public const string Fecha = "fecha";
        public const string Aduana = "aduana";
    }

    public static class CuentaPredialTagName
    {
        public const string Numero = "numero";
    }

    public static class ImpuestosTagName
    {
        public const string TotalRetenciones = "totalImpuestosRetenidos";
        public const string TotalTraslados = "totalImpuestosTrasladados";
    }

    public static class ImpuestoTagName
    {
        public const string Importe = "importe";
        /// <summary>
        /// Tipo maps to the attribute named impuesto, so the constant name and the XML name differ.
        /// </summary>
        public const string Tipo = "impuesto";
    }

    public static class TrasladoTagName
    {
        /// <summary>
        /// TrasladoTagName holds only tasa, which ImpuestoTagName does not include.
        /// </summary>
        public const string Tasa = "tasa";
    }
}

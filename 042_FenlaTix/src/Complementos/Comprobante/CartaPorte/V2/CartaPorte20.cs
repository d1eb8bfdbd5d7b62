// Classes of the Carta Porte 2.0 complement (CartaPorte20.xsd, http://www.sat.gob.mx/CartaPorte20): only the nodes,
// attributes and catalogue values the facades of this part use, with the XML serialisation the
// schema gives them (attributes, elements, list wrappers).
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

namespace FenlaTix.Complementos.Comprobante.CartaPorte.V2
{
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasMercancia
    {
        /// <summary>
        /// No class in this file declares Order, so elements come out in member order as reflection
        /// returns them, which follows declaration order in practice. Null string attributes such
        /// as this one are simply omitted.
        /// </summary>
        [XmlAttribute]
        public string BienesTransp { get; set; }

        [XmlAttribute]
        public string ClaveSTCC { get; set; }

        [XmlAttribute]
        public string Descripcion { get; set; }

        /// <summary>
        /// Cantidad and PesoEnKg have no Specified flag, so they are always written, as "0" if
        /// never set.
        /// </summary>
        [XmlAttribute]
        public decimal Cantidad { get; set; }

        [XmlAttribute]
        public string ClaveUnidad { get; set; }

        [XmlAttribute]
        public string Unidad { get; set; }

        [XmlAttribute]
        public string Dimensiones { get; set; }

        [XmlAttribute]
        public string MaterialPeligroso { get; set; }

        [XmlAttribute]
        public string CveMaterialPeligroso { get; set; }

        [XmlAttribute]
        public string Embalaje { get; set; }

        [XmlAttribute]
        public string DescripEmbalaje { get; set; }

        [XmlAttribute]
        public decimal PesoEnKg { get; set; }

        [XmlAttribute]
        public decimal ValorMercancia { get; set; }

        /// <summary>
        /// ValorMercancia is written only while this is true, regardless of its value.
        /// </summary>
        [XmlIgnore]
        public bool ValorMercanciaSpecified { get; set; }

        [XmlAttribute]
        public string Moneda { get; set; }

        [XmlAttribute]
        public string FraccionArancelaria { get; set; }

        [XmlAttribute]
        public string UUIDComercioExt { get; set; }

        /// <summary>
        /// XmlElement on a list writes one Pedimentos element per item directly inside Mercancia; a
        /// null list writes none.
        /// </summary>
        [XmlElement("Pedimentos")]
        public List<CartaPorteMercanciasMercanciaPedimentos> Pedimentos { get; set; }

        [XmlElement("GuiasIdentificacion")]
        public List<CartaPorteMercanciasMercanciaGuiasIdentificacion> GuiasIdentificacion { get; set; }

        /// <summary>
        /// Each CantidadTransporta item links this goods line to an origin and a destination by
        /// their ID values.
        /// </summary>
        [XmlElement("CantidadTransporta")]
        public List<CartaPorteMercanciasMercanciaCantidadTransporta> CantidadTransporta { get; set; }

        /// <summary>
        /// A single optional node, omitted when null.
        /// </summary>
        [XmlElement]
        public CartaPorteMercanciasMercanciaDetalleMercancia DetalleMercancia { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteFerroviarioDerechosDePaso
    {
        [XmlAttribute]
        public string TipoDerechoDePaso { get; set; }

        /// <summary>
        /// Always written, as "0" when unset.
        /// </summary>
        [XmlAttribute]
        public decimal KilometrajePagado { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteFerroviarioCarro
    {
        [XmlAttribute]
        public string TipoCarro { get; set; }

        [XmlAttribute]
        public string MatriculaCarro { get; set; }

        [XmlAttribute]
        public string GuiaCarro { get; set; }

        /// <summary>
        /// No Specified flag, so the tonnage is always written.
        /// </summary>
        [XmlAttribute]
        public decimal ToneladasNetasCarro { get; set; }

        /// <summary>
        /// Containers repeat directly inside Carro with no wrapper element.
        /// </summary>
        [XmlElement("Contenedor")]
        public List<CartaPorteMercanciasTransporteFerroviarioCarroContenedor> Contenedor { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasAutotransporteSeguros
    {
        [XmlAttribute]
        public string AseguraRespCivil { get; set; }

        [XmlAttribute]
        public string PolizaRespCivil { get; set; }

        [XmlAttribute]
        public string AseguraMedAmbiente { get; set; }

        [XmlAttribute]
        public string PolizaMedAmbiente { get; set; }

        [XmlAttribute]
        public string AseguraCarga { get; set; }

        [XmlAttribute]
        public string PolizaCarga { get; set; }

        /// <summary>
        /// PrimaSeguro is written only while PrimaSeguroSpecified is true; the insurer and policy
        /// strings appear only when not null.
        /// </summary>
        [XmlAttribute]
        public decimal PrimaSeguro { get; set; }

        [XmlIgnore]
        public bool PrimaSeguroSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteAereo
    {
        /// <summary>
        /// Every attribute here is a string, so an air node writes only the values that were set.
        /// </summary>
        [XmlAttribute]
        public string PermSCT { get; set; }

        [XmlAttribute]
        public string NumPermisoSCT { get; set; }

        [XmlAttribute]
        public string MatriculaAeronave { get; set; }

        [XmlAttribute]
        public string NombreAseg { get; set; }

        [XmlAttribute]
        public string NumPolizaSeguro { get; set; }

        [XmlAttribute]
        public string NumeroGuia { get; set; }

        [XmlAttribute]
        public string LugarContrato { get; set; }

        [XmlAttribute]
        public string CodigoTransportista { get; set; }

        [XmlAttribute]
        public string RFCEmbarcador { get; set; }

        [XmlAttribute]
        public string NumRegIdTribEmbarc { get; set; }

        [XmlAttribute]
        public string ResidenciaFiscalEmbarc { get; set; }

        [XmlAttribute]
        public string NombreEmbarcador { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/CartaPorte20", IsNullable = false)]
    public partial class CartaPorte
    {
        /// <summary>
        /// TotalDistRec is written only while TotalDistRecSpecified is true; declaring the flag
        /// further down does not change that.
        /// </summary>
        [XmlAttribute]
        public decimal TotalDistRec { get; set; }

        /// <summary>
        /// The attributes after this one are plain strings and are omitted whenever they are null.
        /// </summary>
        [XmlAttribute]
        public string TranspInternac { get; set; }

        [XmlAttribute]
        public string EntradaSalidaMerc { get; set; }

        [XmlAttribute]
        public string PaisOrigenDestino { get; set; }

        [XmlAttribute]
        public string ViaEntradaSalida { get; set; }

        [XmlIgnore]
        public bool TotalDistRecSpecified { get; set; }

        /// <summary>
        /// A single Ubicaciones wrapper with one Ubicacion per item. A null list omits it, while an
        /// empty list writes an empty wrapper.
        /// </summary>
        [XmlArray("Ubicaciones")]
        [XmlArrayItem("Ubicacion", IsNullable = false)]
        public List<CartaPorteUbicacion> Ubicaciones { get; set; }

        /// <summary>
        /// The goods node is omitted when null.
        /// </summary>
        [XmlElement]
        public CartaPorteMercancias Mercancias { get; set; }

        /// <summary>
        /// Serializes as a FiguraTransporte wrapper whose items are named TiposFigura, not after
        /// the member's type.
        /// </summary>
        [XmlArray("FiguraTransporte")]
        [XmlArrayItem("TiposFigura", IsNullable = false)]
        public List<CartaPorteTiposFigura> FiguraTransporte { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercancias
    {
        /// <summary>
        /// PesoBrutoTotal has no flag and is always written, in the unit given by UnidadPeso.
        /// </summary>
        [XmlAttribute]
        public decimal PesoBrutoTotal { get; set; }

        [XmlAttribute]
        public string UnidadPeso { get; set; }

        [XmlAttribute]
        public decimal PesoNetoTotal { get; set; }

        /// <summary>
        /// PesoNetoTotal is written only while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool PesoNetoTotalSpecified { get; set; }

        /// <summary>
        /// An int written always, as "0" if never set; nothing here derives it from the Mercancia
        /// list.
        /// </summary>
        [XmlAttribute]
        public int NumTotalMercancias { get; set; }

        [XmlAttribute]
        public decimal CargoPorTasacion { get; set; }

        /// <summary>
        /// CargoPorTasacion is written only while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool CargoPorTasacionSpecified { get; set; }

        /// <summary>
        /// Goods lines repeat as Mercancia elements directly inside Mercancias.
        /// </summary>
        [XmlElement("Mercancia")]
        public List<CartaPorteMercanciasMercancia> Mercancia { get; set; }

        /// <summary>
        /// The transport nodes that follow are each omitted when null, so the caller sets only the
        /// modes that apply.
        /// </summary>
        [XmlElement]
        public CartaPorteMercanciasAutotransporte Autotransporte { get; set; }

        [XmlElement]
        public CartaPorteMercanciasTransporteMaritimo TransporteMaritimo { get; set; }

        [XmlElement]
        public CartaPorteMercanciasTransporteAereo TransporteAereo { get; set; }

        [XmlElement]
        public CartaPorteMercanciasTransporteFerroviario TransporteFerroviario { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteMaritimoContenedor
    {
        /// <summary>
        /// All container attributes are strings, omitted when null.
        /// </summary>
        [XmlAttribute]
        public string MatriculaContenedor { get; set; }

        [XmlAttribute]
        public string TipoContenedor { get; set; }

        [XmlAttribute]
        public string NumPrecinto { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteFerroviario
    {
        /// <summary>
        /// TipoDeServicio and TipoDeTrafico have no flag; as strings they are still omitted when
        /// null.
        /// </summary>
        [XmlAttribute]
        public string TipoDeServicio { get; set; }

        [XmlAttribute]
        public string TipoDeTrafico { get; set; }

        [XmlAttribute]
        public string NombreAseg { get; set; }

        [XmlAttribute]
        public string NumPolizaSeguro { get; set; }

        /// <summary>
        /// Rights of way and cars repeat directly inside TransporteFerroviario without wrappers.
        /// </summary>
        [XmlElement("DerechosDePaso")]
        public List<CartaPorteMercanciasTransporteFerroviarioDerechosDePaso> DerechosDePaso { get; set; }

        [XmlElement("Carro")]
        public List<CartaPorteMercanciasTransporteFerroviarioCarro> Carro { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteMaritimo
    {
        [XmlAttribute]
        public string PermSCT { get; set; }

        [XmlAttribute]
        public string NumPermisoSCT { get; set; }

        [XmlAttribute]
        public string NombreAseg { get; set; }

        [XmlAttribute]
        public string NumPolizaSeguro { get; set; }

        [XmlAttribute]
        public string TipoEmbarcacion { get; set; }

        [XmlAttribute]
        public string Matricula { get; set; }

        [XmlAttribute]
        public string NumeroOMI { get; set; }

        /// <summary>
        /// AnioEmbarcacion is written only while AnioEmbarcacionSpecified is true.
        /// </summary>
        [XmlAttribute]
        public int AnioEmbarcacion { get; set; }

        [XmlIgnore]
        public bool AnioEmbarcacionSpecified { get; set; }

        [XmlAttribute]
        public string NombreEmbarc { get; set; }

        [XmlAttribute]
        public string NacionalidadEmbarc { get; set; }

        /// <summary>
        /// No Specified flag, so UnidadesDeArqBruto is always written, as "0" if never set.
        /// </summary>
        [XmlAttribute]
        public decimal UnidadesDeArqBruto { get; set; }

        [XmlAttribute]
        public string TipoCarga { get; set; }

        [XmlAttribute]
        public string NumCertITC { get; set; }

        [XmlAttribute]
        public decimal Eslora { get; set; }

        /// <summary>
        /// Eslora, Manga and Calado are each written only while their own Specified flag is true.
        /// </summary>
        [XmlIgnore]
        public bool EsloraSpecified { get; set; }

        [XmlAttribute]
        public decimal Manga { get; set; }

        [XmlIgnore]
        public bool MangaSpecified { get; set; }

        [XmlAttribute]
        public decimal Calado { get; set; }

        [XmlIgnore]
        public bool CaladoSpecified { get; set; }

        [XmlAttribute]
        public string LineaNaviera { get; set; }

        [XmlAttribute]
        public string NombreAgenteNaviero { get; set; }

        [XmlAttribute]
        public string NumAutorizacionNaviero { get; set; }

        [XmlAttribute]
        public string NumViaje { get; set; }

        [XmlAttribute]
        public string NumConocEmbarc { get; set; }

        /// <summary>
        /// Maritime containers repeat directly inside TransporteMaritimo.
        /// </summary>
        [XmlElement("Contenedor")]
        public List<CartaPorteMercanciasTransporteMaritimoContenedor> Contenedor { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasMercanciaCantidadTransporta
    {
        /// <summary>
        /// Always written, even when zero.
        /// </summary>
        [XmlAttribute]
        public decimal Cantidad { get; set; }

        [XmlAttribute]
        public string IDOrigen { get; set; }

        [XmlAttribute]
        public string IDDestino { get; set; }

        [XmlAttribute]
        public string CvesTransporte { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasAutotransporte
    {
        /// <summary>
        /// PermSCT and NumPermisoSCT are strings, omitted when null.
        /// </summary>
        [XmlAttribute]
        public string PermSCT { get; set; }

        [XmlAttribute]
        public string NumPermisoSCT { get; set; }

        [XmlElement]
        public CartaPorteMercanciasAutotransporteIdentificacionVehicular IdentificacionVehicular { get; set; }

        [XmlElement]
        public CartaPorteMercanciasAutotransporteSeguros Seguros { get; set; }

        /// <summary>
        /// A Remolques wrapper with one Remolque per item; leave it null to omit the wrapper, since
        /// an empty list still writes one.
        /// </summary>
        [XmlArray("Remolques")]
        [XmlArrayItem("Remolque", IsNullable = false)]
        public List<CartaPorteMercanciasAutotransporteRemolque> Remolques { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteUbicacion
    {
        /// <summary>
        /// ResidenciaFiscal, NumEstacion and the other station strings are omitted when null.
        /// </summary>
        [XmlAttribute]
        public string ResidenciaFiscal { get; set; }

        [XmlAttribute]
        public string NumEstacion { get; set; }

        [XmlAttribute]
        public string NombreEstacion { get; set; }

        [XmlAttribute]
        public string NavegacionTrafico { get; set; }

        /// <summary>
        /// Always written in xs:dateTime form, with a zone suffix depending on the value's Kind, as
        /// "0001-01-01T00:00:00" if never set.
        /// </summary>
        [XmlAttribute]
        public DateTime FechaHoraSalidaLlegada { get; set; }

        [XmlAttribute]
        public string TipoEstacion { get; set; }

        [XmlAttribute]
        public decimal DistanciaRecorrida { get; set; }

        /// <summary>
        /// DistanciaRecorrida is written only while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool DistanciaRecorridaSpecified { get; set; }

        [XmlAttribute]
        public string TipoUbicacion { get; set; }

        [XmlAttribute]
        public string IDUbicacion { get; set; }

        [XmlAttribute]
        public string RFCRemitenteDestinatario { get; set; }

        [XmlAttribute]
        public string NombreRemitenteDestinatario { get; set; }

        [XmlAttribute]
        public string NumRegIdTrib { get; set; }

        /// <summary>
        /// The address node is omitted when null.
        /// </summary>
        [XmlElement]
        public CartaPorteUbicacionDomicilio Domicilio { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteTiposFigura
    {
        /// <summary>
        /// Every figure attribute is a string, omitted when null.
        /// </summary>
        [XmlAttribute]
        public string TipoFigura { get; set; }

        [XmlAttribute]
        public string RFCFigura { get; set; }

        [XmlAttribute]
        public string NumLicencia { get; set; }

        [XmlAttribute]
        public string NombreFigura { get; set; }

        [XmlAttribute]
        public string NumRegIdTribFigura { get; set; }

        [XmlAttribute]
        public string ResidenciaFiscalFigura { get; set; }

        /// <summary>
        /// PartesTransporte elements repeat directly inside each TiposFigura.
        /// </summary>
        [XmlElement("PartesTransporte")]
        public List<CartaPorteTiposFiguraPartesTransporte> PartesTransporte { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasAutotransporteIdentificacionVehicular
    {
        [XmlAttribute]
        public string ConfigVehicular { get; set; }

        [XmlAttribute]
        public string PlacaVM { get; set; }

        /// <summary>
        /// An int with no flag, always written, as "0" if never set.
        /// </summary>
        [XmlAttribute]
        public int AnioModeloVM { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteTiposFiguraPartesTransporteDomicilio
    {
        /// <summary>
        /// A separate class with the same attributes as CartaPorteUbicacionDomicilio, so a change
        /// to one does not reach the other.
        /// </summary>
        [XmlAttribute]
        public string Calle { get; set; }

        [XmlAttribute]
        public string NumeroExterior { get; set; }

        [XmlAttribute]
        public string NumeroInterior { get; set; }

        [XmlAttribute]
        public string Colonia { get; set; }

        [XmlAttribute]
        public string Localidad { get; set; }

        [XmlAttribute]
        public string Referencia { get; set; }

        [XmlAttribute]
        public string Municipio { get; set; }

        [XmlAttribute]
        public string Estado { get; set; }

        [XmlAttribute]
        public string Pais { get; set; }

        [XmlAttribute]
        public string CodigoPostal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasTransporteFerroviarioCarroContenedor
    {
        [XmlAttribute]
        public string TipoContenedor { get; set; }

        /// <summary>
        /// Both weights are always written.
        /// </summary>
        [XmlAttribute]
        public decimal PesoContenedorVacio { get; set; }

        [XmlAttribute]
        public decimal PesoNetoMercancia { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasAutotransporteRemolque
    {
        /// <summary>
        /// Both trailer attributes are strings, omitted when null.
        /// </summary>
        [XmlAttribute]
        public string SubTipoRem { get; set; }

        [XmlAttribute]
        public string Placa { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasMercanciaPedimentos
    {
        /// <summary>
        /// One pedimento number per Pedimentos element.
        /// </summary>
        [XmlAttribute]
        public string Pedimento { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteUbicacionDomicilio
    {
        /// <summary>
        /// Same attributes as the transport-part address, kept as a separate type for Ubicacion.
        /// </summary>
        [XmlAttribute]
        public string Calle { get; set; }

        [XmlAttribute]
        public string NumeroExterior { get; set; }

        [XmlAttribute]
        public string NumeroInterior { get; set; }

        [XmlAttribute]
        public string Colonia { get; set; }

        [XmlAttribute]
        public string Localidad { get; set; }

        [XmlAttribute]
        public string Referencia { get; set; }

        [XmlAttribute]
        public string Municipio { get; set; }

        [XmlAttribute]
        public string Estado { get; set; }

        [XmlAttribute]
        public string Pais { get; set; }

        [XmlAttribute]
        public string CodigoPostal { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasMercanciaDetalleMercancia
    {
        [XmlAttribute]
        public string UnidadPesoMerc { get; set; }

        /// <summary>
        /// PesoBruto, PesoNeto and PesoTara are always written; nothing here checks that bruto
        /// equals neto plus tara.
        /// </summary>
        [XmlAttribute]
        public decimal PesoBruto { get; set; }

        [XmlAttribute]
        public decimal PesoNeto { get; set; }

        [XmlAttribute]
        public decimal PesoTara { get; set; }

        [XmlAttribute]
        public int NumPiezas { get; set; }

        /// <summary>
        /// NumPiezas is written only while this flag is true.
        /// </summary>
        [XmlIgnore]
        public bool NumPiezasSpecified { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteMercanciasMercanciaGuiasIdentificacion
    {
        [XmlAttribute]
        public string NumeroGuiaIdentificacion { get; set; }

        [XmlAttribute]
        public string DescripGuiaIdentificacion { get; set; }

        /// <summary>
        /// Always written, as "0" if never set.
        /// </summary>
        [XmlAttribute]
        public decimal PesoGuiaIdentificacion { get; set; }
    }

    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/CartaPorte20")]
    public partial class CartaPorteTiposFiguraPartesTransporte
    {
        [XmlAttribute]
        public string ParteTransporte { get; set; }

        /// <summary>
        /// Optional address of the transport part, omitted when null.
        /// </summary>
        [XmlElement]
        public CartaPorteTiposFiguraPartesTransporteDomicilio Domicilio { get; set; }
    }

}

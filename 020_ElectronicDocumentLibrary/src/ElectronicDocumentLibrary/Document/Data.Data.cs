/*
 * Holds the main document: its header fields, Emisor, Receptor, Conceptos, Impuestos and the list
 * of complements. Each member is built in the private constructor with the name it is known by in
 * XML. AddToCleanList registers every member in ObjectList, which is what the base class works
 * through when clearing. NewEntity is the only way to create an instance, and it runs the setup
 * steps in a fixed order.
 */
using System;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;

namespace ElectronicDocumentLibrary.Document
{
  public class Data : ObjectBase
  {
    public FieldString Version { get; private set; }
    public FieldString Serie { get; private set; }
    public FieldString Sello { get; private set; }
    public FieldInteger NumeroAprobacion { get; private set; }
    public FieldInteger AnioAprobacion { get; private set; }
    public FieldString FormaPago { get; private set; }
    public FieldInteger Folio { get; private set; }
    public FieldDateTime Fecha { get; private set; }
    public FieldString Certificado { get; private set; }
    public FieldString NumeroCertificado { get; private set; }
    public FieldDouble Descuento { get; private set; }
    public FieldString MotivoDescuento { get; private set; }
    public FieldString MetodoPago { get; private set; }
    public FieldString CondicionesPago { get; private set; }
    public FieldString TipoComprobante { get; private set; }
    public FieldDouble SubTotal { get; private set; }
    public FieldDouble Total { get; private set; }
    public FieldString TipoCambio { get; private set; }
    public FieldString Moneda { get; private set; }
    public Emisor Emisor { get; private set; }
    public Socio Receptor { get; private set; }
    public Conceptos Conceptos { get; private set; }
    public Impuestos Impuestos { get; private set; }
    public ComplementoList Complementos { get; private set; }

    /// <summary>
    /// Every member made in the constructor is registered here. A member that is added to the class
    /// but left out of this list would not be reset by Clear.
    /// </summary>
    protected override void AddToCleanList()
    {
      ObjectList.Add(Version);
      ObjectList.Add(Serie);
      ObjectList.Add(Sello);
      ObjectList.Add(NumeroAprobacion);
      ObjectList.Add(AnioAprobacion);
      ObjectList.Add(FormaPago);
      ObjectList.Add(Folio);
      ObjectList.Add(Fecha);
      ObjectList.Add(Certificado);
      ObjectList.Add(NumeroCertificado);
      ObjectList.Add(Descuento);
      ObjectList.Add(MotivoDescuento);
      ObjectList.Add(MetodoPago);
      ObjectList.Add(CondicionesPago);
      ObjectList.Add(TipoComprobante);
      ObjectList.Add(SubTotal);
      ObjectList.Add(Total);
      ObjectList.Add(TipoCambio);
      ObjectList.Add(Moneda);
      ObjectList.Add(Emisor);
      ObjectList.Add(Receptor);
      ObjectList.Add(Conceptos);
      ObjectList.Add(Impuestos);
      ObjectList.Add(Complementos);
    }

    /// <summary>
    /// The strings passed in are the XML names used as they stand, including the capitalised
    /// TipoCambio and Moneda. Emisor, Receptor, Conceptos, Impuestos and Complementos are nested
    /// objects that get an empty namespace here. The receiver is built as a Socio named Receptor.
    /// </summary>
    private Data()
    {
      Version = FieldString.NewEntity("version");
      Serie = FieldString.NewEntity("serie");
      Sello = FieldString.NewEntity("sello");
      NumeroAprobacion = FieldInteger.NewEntity("noAprobacion");
      AnioAprobacion = FieldInteger.NewEntity("anoAprobacion");
      FormaPago = FieldString.NewEntity("formaDePago");
      Folio = FieldInteger.NewEntity("folio");
      Fecha = FieldDateTime.NewEntity("fecha");
      Certificado = FieldString.NewEntity("certificado");
      NumeroCertificado = FieldString.NewEntity("noCertificado");
      Descuento = FieldDouble.NewEntity("descuento");
      MotivoDescuento = FieldString.NewEntity("motivoDescuento");
      MetodoPago = FieldString.NewEntity("metodoDePago");
      CondicionesPago = FieldString.NewEntity("condicionesDePago");
      TipoComprobante = FieldString.NewEntity("tipoDeComprobante");
      SubTotal = FieldDouble.NewEntity("subTotal");
      Total = FieldDouble.NewEntity("total");
      TipoCambio = FieldString.NewEntity("TipoCambio");
      Moneda = FieldString.NewEntity("Moneda");
      Emisor = Emisor.NewEntity("Emisor", "");
      Receptor = Socio.NewEntity("Receptor", "");
      Conceptos = Conceptos.NewEntity("Conceptos", "");
      Impuestos = Impuestos.NewEntity("Impuestos", "");
      Complementos = ComplementoList.NewEntity("Complemento", "");
    }

    /// <summary>
    /// TagNameField is set in the initializer, before anything else uses the object.
    /// </summary>
    public static Data NewEntity(string tagName, string nameSpace)
    {
      var entity = new Data { TagNameField = tagName };
      // Registration has to happen before SetNameSpace and Clear, because both go through
      // ObjectList. Called in another order, they would reach an empty list and skip the members.
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      // Clear leaves a new instance in the same empty state that a reset one would have.
      entity.Clear();
      return entity;
    }
  }
}

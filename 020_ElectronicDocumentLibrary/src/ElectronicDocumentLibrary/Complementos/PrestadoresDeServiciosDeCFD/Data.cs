using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
  /// <summary>
  /// Seal section for an authorised service provider. XML attribute names come from the strings
  /// passed to NewEntity.
  /// </summary>
  public class Data : ObjectBase
  {
    public FieldString Version { get; private set; }

    /// <summary>
    /// Razón Social del emisor del Comprobante Fiscal al Cual pertenece este Complemento para PSGECFD
    /// </summary>
    public FieldString Nombre { get; private set; }

    /// <summary>
    /// Registro Federal de Contribuyentes del emisor del Comprobante Fiscal al Cual pertenece este Complemento para PSGECFD
    /// </summary>
    public FieldString RFC { get; private set; }
    
    /// <summary>
    /// Numero de certificado de sello digital para PSGECFD
    /// </summary>
    public FieldString NumeroCertificado { get; private set; }
    
    /// <summary>
    /// Fecha en la que se autorizó al PSGECFD para prestar sus servicios
    /// </summary>
    public FieldDate FechaAutorizacion { get; private set; }

    /// <summary>
    /// Numero de 20 digitos dado por el SAT
    /// </summary>
    public FieldString NumeroAutorizacion { get; private set; }

    /// <summary>
    /// Cadena de caracteres que se obtiene al someter a la cadena original específica a los algoritmos establecidos y utilizando el
    /// Certificado de Sello Digital del PSGECFD, el cual avala que la presente cadena de caracteres del complemento fué emitido 
    /// con un certificado vigente del emisor.
    /// </summary>
    public FieldString Sello { get; private set; }

    /// <summary>
    /// Every field is listed so that NewEntity's Clear resets all of them.
    /// </summary>
    protected override void AddToCleanList()
    {
      ObjectList.Add(Version);
      ObjectList.Add(Nombre);
      ObjectList.Add(RFC);
      ObjectList.Add(NumeroCertificado);
      ObjectList.Add(FechaAutorizacion);
      ObjectList.Add(NumeroAutorizacion);
      ObjectList.Add(Sello);
    }

    private Data()
    {
      Version = FieldString.NewEntity("version");
      Nombre = FieldString.NewEntity("nombre");
      RFC = FieldString.NewEntity("rfc");
      NumeroCertificado = FieldString.NewEntity("noCertificado");
      // This is date-only, unlike the invoice's Fecha, which is a FieldDateTime.
      FechaAutorizacion = FieldDate.NewEntity("fechaAutorizacion");
      NumeroAutorizacion = FieldString.NewEntity("noAutorizacion");
      // The XML name is "selloDelPSGECFD", not "sello". Loading and saving depend on this exact
      // name.
      Sello = FieldString.NewEntity("selloDelPSGECFD");
    }

    public static Data NewEntity(string tagName, string nameSpace)
    {
      var entity = new Data {TagNameField = tagName};
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      entity.Clear();
      return entity;
    }
  }
}

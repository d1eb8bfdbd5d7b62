using ElectronicDocumentLibrary.Base;
using System;

namespace ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros
{
  /// <summary>
  /// Third-party issuance data attached to a concept. RFC and Nombre belong to the direct issuer.
  /// </summary>
  public class Data : ObjectBase
  {
    public FieldString Version { get; private set; }

    /// <summary>
    /// Registro Federal de Contribuyentes del emisor directo, es decir que extide el emisor directo en el xml
    /// </summary>
    public FieldString RFC { get; private set; }

    /// <summary>
    /// Nombre o razon social del emisor directo, es decir que extide el emisor directo en el xml
    /// </summary>
    public FieldString Nombre { get; private set; }

    public InformacionFiscalTercero InformacionFiscalTercero { get; private set; }

    /// <summary>
    /// Clear resets everything listed here, including the nested InformacionFiscalTercero section.
    /// </summary>
    protected override void AddToCleanList()
    {
      ObjectList.Add(Version);
      ObjectList.Add(RFC);
      ObjectList.Add(Nombre);
      ObjectList.Add(InformacionFiscalTercero);
    }

    private Data()
    {
      Version = FieldString.NewEntity("version");
      RFC = FieldString.NewEntity("rfc");
      Nombre = FieldString.NewEntity("nombre");
      // The nested section always uses the "terceros:" prefix, whatever namespace is passed to
      // NewEntity.
      InformacionFiscalTercero = InformacionFiscalTercero.NewEntity("InformacionFiscalTercero", "terceros:");
    }

    public static Data NewEntity(string tagName, string nameSpace)
    {
      var entity = new Data { TagNameField = tagName };
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      entity.Clear();
      return entity;
    }
  }
}

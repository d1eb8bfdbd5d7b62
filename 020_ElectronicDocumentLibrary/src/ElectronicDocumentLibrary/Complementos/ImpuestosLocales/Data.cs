/*
 * Holds the local taxes complement: its version, the withholding and transfer totals, and the
 * lists of local transfers and withholdings. Each member is created with the XML name it maps to.
 * NewEntity sets the tag name, adds all five members to ObjectList, applies the namespace and
 * clears, in that order; the private constructor makes it the only way to build one.
 */
using System;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
{
  public class Data : ObjectBase
  {
    public FieldString Version { get; private set; }
    public FieldDouble TotalRetenciones { get; private set; }
    public FieldDouble TotalTraslados { get; private set; }

    public TrasladoList Traslados { get; private set; }
    public RetencionList Retenciones { get; private set; }

    protected override void AddToCleanList()
    {
      ObjectList.Add(this.Version);
      ObjectList.Add(this.TotalRetenciones);
      ObjectList.Add(this.TotalTraslados);
      ObjectList.Add(this.Traslados);
      ObjectList.Add(this.Retenciones);
    }

    private Data()
    {
      this.Version = FieldString.NewEntity("version");
      this.TotalRetenciones = FieldDouble.NewEntity("TotaldeRetenciones");
      this.TotalTraslados = FieldDouble.NewEntity("TotaldeTraslados");
      // Both lists get the "implocal:" prefix here, whatever nameSpace is later passed to
      // NewEntity.
      this.Traslados = TrasladoList.NewEntity("TrasladosLocales", "implocal:");
      this.Retenciones = RetencionList.NewEntity("RetencionesLocales", "implocal:");            
    }

    public static Data NewEntity(string tagName, string nameSpace)
    {
      var result = new Data();
      result.TagNameField = tagName;
      result.AddToCleanList();
      result.SetNameSpace(nameSpace);
      result.Clear();
      return result;
    }
  }
}

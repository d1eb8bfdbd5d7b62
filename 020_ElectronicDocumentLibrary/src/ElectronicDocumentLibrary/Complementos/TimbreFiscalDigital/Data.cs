/*
 * Holds the digital tax stamp: version, UUID, stamp date, CFD seal, SAT certificate number and SAT
 * seal, each created with its XML attribute name. The properties have public setters. NewEntity is
 * internal, so only this assembly creates instances. It sets the tag, adds the six fields to
 * ObjectList, applies the namespace and clears, in that order.
 */
using System;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
  public class Data : ObjectBase
  {  
    public FieldString Version { get; set; }
    public FieldString UUID { get; set; }
    public FieldDateTime FechaTimbrado { get; set; }
    public FieldString SelloCFD { get; set; }
    public FieldString NumeroCertificadoSAT { get; set; }
    public FieldString SelloSAT { get; set; }
    
    protected override void AddToCleanList()
    {
      ObjectList.Add(this.Version);
      ObjectList.Add(this.UUID);
      ObjectList.Add(this.FechaTimbrado);
      ObjectList.Add(this.SelloCFD);
      ObjectList.Add(this.NumeroCertificadoSAT);
      ObjectList.Add(this.SelloSAT);
    }

    private Data()
    {
      this.Version = FieldString.NewEntity("version");
      this.UUID = FieldString.NewEntity("UUID");
      this.FechaTimbrado = FieldDateTime.NewEntity("FechaTimbrado");
      this.SelloCFD = FieldString.NewEntity("selloCFD");
      this.NumeroCertificadoSAT = FieldString.NewEntity("noCertificadoSAT");
      this.SelloSAT = FieldString.NewEntity("selloSAT");
    }

    internal static Data NewEntity(string tagName, string nameSpace)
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

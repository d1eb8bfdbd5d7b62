/*
 * Writes, reads and fingerprints the fuel account statement complement, choosing the
 * implementation by version. Each operation first checks the version through the Base helpers. It
 * then creates the version 10 saver, loader or fingerprint builder on first use and reuses it.
 * Instances come only from NewEntity.
 */
using System;
using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{  
  internal class EstadoDeCuentaDeCombustible : Base
  {
    private FingerPrint10 fingerPrint10;
    private Save10 save10;
    private Load10 load10;

    public bool Save(XmlNode complemento, Data data, bool headerNameSpace, ref string errorText)
    {
      var version = 0;
      // The check fills version from data.Version and sets errorText on failure, so a rejected
      // version returns false before anything is written.
      if (!this.SaveVersion(ComplementoType.EstadoDeCuentaCombustible, data.Version.Value, ref version, ref errorText))
        return false;

      switch (version)
      {
        case 10:
          if (save10 == null)
            save10 = Save10.NewEntity();
          save10.Save(complemento, data, headerNameSpace);
          break;
        default:
          // Reached only when the version check accepts a number other than 10.
          throw new ArgumentOutOfRangeException();
      }

      return true;
    }

    public bool Load(XmlNode complemento, Data data, ref string errorText)
    {
      var version = 0;
      if (!this.LoadVersion(ComplementoType.EstadoDeCuentaCombustible, complemento, ref version, ref errorText))
        return false;

      switch (version)
      {
        case 10:
          if (load10 == null)
            load10 = Load10.NewEntity();
          // The loader reads through an XPath navigator over the complement node, and its result
          // is returned as is.
          return load10.Load(complemento.CreateNavigator(), data);          
        default:
          throw new ArgumentOutOfRangeException();
      }
    }

    public string FingerPrint(Data data)
    {
      // No version check is made here: any version other than 10 gives an empty string rather than
      // an error.
      var version = Utils.Internal.GetVersion(data.Version.Value);
      if (version == 10)
      {
        if (fingerPrint10 == null)
          fingerPrint10 = FingerPrint10.NewEntity();
        return fingerPrint10.Get(data);
      }

      return String.Empty;
    }

    private EstadoDeCuentaDeCombustible()
    {
    }

    public static EstadoDeCuentaDeCombustible NewEntity()
    {
      return new EstadoDeCuentaDeCombustible();
    }
  }
 
}

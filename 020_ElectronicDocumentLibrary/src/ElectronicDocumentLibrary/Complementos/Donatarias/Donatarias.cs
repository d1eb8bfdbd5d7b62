/*
 * Saves, loads and fingerprints a Donatarias complement by first resolving its version number and
 * then handing the work to a helper for that version. Only version 10 has a helper. The helpers
 * are created the first time they are needed and then kept on this instance for later calls.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;
using System;
using System.Xml;

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
  internal class Donatarias : Base
  {
    private FingerPrint10 fingerPrint10;
    private Save10 save10;
    private Load10 load10;

    /// <summary>
    /// Returns false with errorText set when SaveVersion rejects data.Version.Value. A version that
    /// is accepted but is not 10 throws.
    /// </summary>
    public bool Save(XmlNode complemento, Data data, bool headerNameSpace, ref string errorText)
    {
      int version = 0;
      if (!SaveVersion(ComplementoType.Donatarias, data.Version.Value, ref version, ref errorText))
        return false;

      switch (version)
      {
        case 10:
          if (save10 == null)
            save10 = Save10.NewEntity();
          save10.Save(complemento, data, headerNameSpace);
          break;
        default:
          throw new ArgumentOutOfRangeException();
      }
      return true;
    }

    /// <summary>
    /// LoadVersion reads the version from the complement node itself, not from data.
    /// </summary>
    public bool Load(XmlNode complemento, Data data, ref string errorText)
    {
      int version = 0;
      if (!LoadVersion(ComplementoType.Donatarias, complemento, ref version, ref errorText))
        return false;

      switch (version)
      {
        case 10:
          if (load10 == null)
            load10 = Load10.NewEntity();
          // The node is handed on as an XPath navigator, and the helper's result is returned as
          // this method's result.
          return load10.Load(complemento.CreateNavigator(), data);
      }
      throw new ArgumentOutOfRangeException();
    }

    /// <summary>
    /// Unlike Save and Load, an unsupported version here does not throw. It gives string.Empty.
    /// </summary>
    public string FingerPrint(Data data)
    {
      int version = Internal.GetVersion(data.Version.Value);
      switch (version)
      {
        case 10:
          if (fingerPrint10 == null)
            fingerPrint10 = FingerPrint10.NewEntity();
          return fingerPrint10.Get(data);
      }
      return string.Empty;
    }

    #region NewEntity

    private Donatarias()
    {
    }

    public static Donatarias NewEntity()
    {
      return new Donatarias();
    }

    #endregion NewEntity
  }
}

/*
 * Checks a complement's version number against the only version this base accepts, 10. When the
 * check fails, it builds a Spanish error message that names the complement. When reading,
 * LoadVersion takes the number from the node's "version" attribute. When writing, SaveVersion
 * parses the version text and asks the virtual ValidateVersion whether the number is accepted.
 * Subclasses call LoadVersion and SaveVersion directly and can override the two virtual checks to
 * accept other versions.
 */
using System;
using ElectronicDocumentLibrary.Base;
using System.Xml;

namespace ElectronicDocumentLibrary.Complementos
{
  public abstract class Base
  {
    /// <summary>
    /// Load-side check that returns LoadVersion's result and leaves the number read and the message
    /// in the ref arguments.
    /// </summary>
    public bool ValidateVersion(ComplementoType complementoType, XmlNode complemento, ref int version, ref string errorText)
    {
      return this.LoadVersion(complementoType, complemento, ref version, ref errorText);
    }

    /// <summary>
    /// Save-side check; the parsed number stays in a local and is discarded, so the caller gets
    /// only the result and errorText.
    /// </summary>
    public bool ValidateVersion(ComplementoType complementoType, string versionText, ref string errorText)
    {
      var version = 0;
      return this.SaveVersion(complementoType, versionText, ref version, ref errorText);
    }

    /// <summary>
    /// Only the listed complement types have a message; any other value throws
    /// ArgumentOutOfRangeException.
    /// </summary>
    private static string CreateErrorText(ComplementoType complementoType)
    {
      switch (complementoType)
      {
        case ComplementoType.Divisas:
          return "La versión del complemento DIVISAS no es válida.";
        case ComplementoType.Donatarias:
          return "La versión del complemento DONATARIAS no es válida.";
        case ComplementoType.EstadoDeCuentaBancario:
          return "La versión del complemento ESTADO DE CUENTA BANCARIO no es válida.";
        case ComplementoType.EstadoDeCuentaCombustible:
          return "La versión del complemento ESTADO DE CUENTA DE COMBUSTIBLE no es válida.";
        case ComplementoType.ImpuestosLocales:
          return "La versión del complemento IMPUESTOS LOCALES no es válida.";
        case ComplementoType.PrestadoresDeServiciosDeCFD:
          return "La versión del complemento PRESTADORES DE SERVICIO DE CFD no es válida.";
        case ComplementoType.SectorDeVentasAlDetalle:
          return "La versión del complemento DETALLISTA no es válida.";
        case ComplementoType.TimbreFiscalDigital:
          return "La versión del complemento TIMBRE FISCAL DIGITAL no es válida.";
        default:
          throw new ArgumentOutOfRangeException(nameof(complementoType));
      }
    }

    /// <summary>
    /// Accepts a text only when Utils.Internal.GetVersion turns it into exactly 10; overriding this
    /// widens what SaveVersion accepts.
    /// </summary>
    protected virtual bool ValidateVersion(string versionText)
    {
      var version = Utils.Internal.GetVersion(versionText);
      return version == 10;
    }

    /// <summary>
    /// version receives the attribute's number even when it is not 10, and errorText is empty on
    /// success.
    /// </summary>
    protected virtual bool LoadVersion(ComplementoType complementoType, XmlNode complemento, ref int version, ref string errorText)
    {
      version = LoadBase.GetVersionAttribute(complemento, "version");
      errorText = version == 10 ? String.Empty : Base.CreateErrorText(complementoType);
      return version == 10;
    }

    /// <summary>
    /// The virtual ValidateVersion decides acceptance first; on failure version is reset to 0
    /// rather than left at the parsed value.
    /// </summary>
    protected bool SaveVersion(ComplementoType complementoType, string versionText, ref int version, ref string errorText)
    {
      if (ValidateVersion(versionText))
      {
        errorText = String.Empty;
        version = Utils.Internal.GetVersion(versionText);
        return true;
      }

      version = 0;
      errorText = Base.CreateErrorText(complementoType);
      return false;
    }
  }
}

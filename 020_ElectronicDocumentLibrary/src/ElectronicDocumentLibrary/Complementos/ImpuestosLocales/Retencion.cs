namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  using ElectronicDocumentLibrary.Base;
  /// <summary>
  /// Clase para retenciones locales
  /// </summary>
  public class Retencion: ObjectBase {
    /// <summary>
    /// Impuesto local que se retiene.
    /// </summary>
    public FieldString Impuesto {
      get;
      private set;
    }
    /// <summary>
    /// Tasa de retención del impuesto local.
    /// </summary>
    public FieldDouble Tasa {
      get;
      private set;
    }
    /// <summary>
    /// Importe del impuesto local que se retiene.
    /// </summary>
    public FieldDouble Importe {
      get;
      private set;
    }
    /// <summary>
    /// Listar los campos y luego limpiar el objeto
    /// </summary>
    protected override void AddToCleanList() {
      ObjectList.Add(this.Impuesto);
      ObjectList.Add(this.Tasa);
      ObjectList.Add(this.Importe);
    }
    /// <summary>
    /// Constructor a base
    /// </summary>
    private Retencion() {
      // These XML attribute names are mixed case ("TasadeRetencion"); they must match the XML
      // exactly for the loader to find them.
      this.Impuesto = FieldString.NewEntity("ImpLocRetenido");
      this.Tasa = FieldDouble.NewEntity("TasadeRetencion");
      this.Importe = FieldDouble.NewEntity("Importe");
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia de la clase</returns>
    public static Retencion NewEntity(string tagName, string nameSpace) {
      Retencion ret = new Retencion();
      ret.TagNameField = tagName;
      // AddToCleanList must run after the constructor has created the fields and before Clear;
      // otherwise nulls would be registered or the fields would not be reset.
      ret.AddToCleanList();
      ret.SetNameSpace(nameSpace);
      ret.Clear();
      return ret;
    }
  }
}

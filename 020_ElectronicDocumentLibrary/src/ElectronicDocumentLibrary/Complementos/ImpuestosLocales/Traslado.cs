namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  using ElectronicDocumentLibrary.Base;
  /// <summary>
  /// Clase para Traslados locales
  /// </summary>
  public class Traslado: ObjectBase {
    /// <summary>
    /// Impuesto local que se traslada.
    /// </summary>
    public FieldString Impuesto {
      get;
      private set;
    }
    /// <summary>
    /// Tasa de traslado del impuesto local.
    /// </summary>
    public FieldDouble Tasa {
      get;
      private set;
    }
    /// <summary>
    /// Importe del impuesto local que se traslada.
    /// </summary>
    public FieldDouble Importe {
      get;
      private set;
    }
    /// <summary>
    /// Listar los campos y luego limpiar el objeto
    /// </summary>
    protected override void AddToCleanList() {
      ObjectList.Add(Impuesto);
      ObjectList.Add(Tasa);
      ObjectList.Add(Importe);
    }
    /// <summary>
    /// Constructor a base
    /// </summary>
    private Traslado() {
      // The attribute names "ImpLocTrasladado" and "TasadeTraslado" must match the XML exactly,
      // including case.
      this.Impuesto = FieldString.NewEntity("ImpLocTrasladado");
      this.Tasa = FieldDouble.NewEntity("TasadeTraslado");
      this.Importe = FieldDouble.NewEntity("Importe");
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia de la clase</returns>
    public static Traslado NewEntity(string tagName, string nameSpace) {
      Traslado ret = new Traslado();
      ret.TagNameField = tagName;
      // The order matters: the fields are registered, then the namespace is applied, then the
      // fields are cleared.
      ret.AddToCleanList();
      ret.SetNameSpace(nameSpace);
      ret.Clear();
      return ret;
    }
  }
}

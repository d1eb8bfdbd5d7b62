namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario {
  /// <summary>
  /// Movimiento fiscal del estado de cuenta bancario
  /// </summary>
  public class MovimientoFiscal: MovimientoNormal {
    /// <summary>
    /// Campo para el rfc del emisor de cheque
    /// </summary>
    public ElectronicDocumentLibrary.Base.FieldString RFCEnajenante {
      get;
      private set;
    }
    /// <summary>
    /// Listar los campos y luego limpiar el objeto
    /// </summary>
    protected override void AddToCleanList() {
      // The parent's fields are registered first, so RFCEnajenante follows them in the list that
      // Clear walks.
      base.AddToCleanList();
      ObjectList.Add(RFCEnajenante);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private MovimientoFiscal() {
      // The field is created here so that it exists before NewEntity calls AddToCleanList; created
      // later, a null would be registered.
      this.RFCEnajenante = ElectronicDocumentLibrary.Base.FieldString.NewEntity("RFCenajenante");
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia</returns>
    public static new MovimientoFiscal NewEntity(string tagName, string nameSpace) {
      MovimientoFiscal ret = new MovimientoFiscal();
      ret.TagNameField = tagName;
      // This must run before SetNameSpace and Clear, which may act only on the registered fields.
      ret.AddToCleanList();
      ret.SetNameSpace(nameSpace);
      ret.Clear();
      return ret;
    }
  }
  /// <summary>
  /// Lista base para la clase MovimientoFiscal
  /// </summary>
  public class MovimientoFiscalList: ElectronicDocumentLibrary.Base.ListBase<MovimientoFiscal> {
    /// <summary>
    /// Crear un nuevo objeto del tipo de la lista
    /// </summary>
    /// <returns>Retorna una instancia de MovimientoFiscal</returns>
    protected override MovimientoFiscal CreateObjectOfList() {
      // Every item created by the list gets this fixed tag and takes the list's own namespace, not
      // the item's.
      return MovimientoFiscal.NewEntity("MovimientoECBFiscal", this.NameSpace); 
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private MovimientoFiscalList() {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia</returns>
    public static new MovimientoFiscalList NewEntity(string tagName, string nameSpace) {
      MovimientoFiscalList ret = new MovimientoFiscalList();
      ret.TagNameField = tagName;
      ret.SetNameSpace(nameSpace);
      return ret;
    }
  }
}

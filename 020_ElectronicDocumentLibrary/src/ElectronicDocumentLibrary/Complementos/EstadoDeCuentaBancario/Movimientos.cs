namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario {
  /// <summary>
  /// Agrupar los movimientos normales y fiscales
  /// </summary>
  public class Movimientos: ElectronicDocumentLibrary.Base.ObjectBase {
    /// <summary>
    /// Campo para los movimientos normales
    /// </summary>
    public MovimientoNormalList Normales {
      get;
      private set;
    }
    /// <summary>
    /// Campo para los movimientos fiscales
    /// </summary>
    public MovimientoFiscalList Fiscales {
      get;
      private set;
    }

    /// <summary>
    /// Listar los campos y luego limpiar el objeto
    /// </summary>
    protected override void AddToCleanList() {
      // Both lists are registered, so one Clear on the group also empties the normal and fiscal
      // movements.
      ObjectList.Add(Normales);
      ObjectList.Add(Fiscales);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    protected Movimientos() {
      // The child lists always use the "ecb:" prefix, whatever namespace is later passed to
      // NewEntity.
      this.Normales = MovimientoNormalList.NewEntity("MovimientoECB", "ecb:");
      this.Fiscales = MovimientoFiscalList.NewEntity("MovimientoECBFiscal", "ecb:");
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia</returns>
    public static new Movimientos NewEntity(string tagName, string nameSpace) {
      Movimientos ret = new Movimientos();
      ret.TagNameField = tagName;
      ret.AddToCleanList();
      ret.SetNameSpace(nameSpace);
      ret.Clear();
      return ret;
    }
  }
}

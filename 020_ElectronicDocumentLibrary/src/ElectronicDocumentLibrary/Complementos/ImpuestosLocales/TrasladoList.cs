namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  using ElectronicDocumentLibrary.Base;
  /// <summary>
  /// Lista base para la clase Traslado
  /// </summary>
  public class TrasladoList: ListBase<Traslado> {
    /// <summary>
    /// Crear un nuevo objeto del tipo de la lista
    /// </summary>
    /// <returns>Retorna una instancia de la lista</returns>
    protected override Traslado CreateObjectOfList() {
      // Each new item takes the fixed tag "TrasladosLocales" and the list's namespace at the
      // moment it is created.
      return Traslado.NewEntity("TrasladosLocales", this.NameSpace);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private TrasladoList() {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia</returns>
    public static TrasladoList NewEntity(string tagName, string nameSpace) {
      // Only the tag and namespace are stored; items are created on demand through
      // CreateObjectOfList.
      TrasladoList ret = new TrasladoList();
      ret.TagNameField = tagName;
      ret.SetNameSpace(nameSpace);
      return ret;
    }
  }
}

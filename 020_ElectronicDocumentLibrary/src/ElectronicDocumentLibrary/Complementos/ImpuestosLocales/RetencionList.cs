namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  using ElectronicDocumentLibrary.Base;
  /// <summary>
  /// Lista base para la clase Retencion
  /// </summary>
  public class RetencionList: ListBase<Retencion> {
    /// <summary>
    /// Crear un nuevo objeto del tipo de la lista
    /// </summary>
    /// <returns>Retorna una instancia de Retencion</returns>
    protected override Retencion CreateObjectOfList() {
      // Each new item takes the fixed tag "RetencionesLocales" and the list's current namespace,
      // so the list's namespace must be set before items are added.
      return Retencion.NewEntity("RetencionesLocales", this.NameSpace);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private RetencionList() {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <param name="tagName">Nombre del tag</param>
    /// <param name="nameSpace">Espacio de nombre</param>
    /// <returns>Retorna la instancia</returns>
    public static RetencionList NewEntity(string tagName, string nameSpace) {
      // The list registers no fields; the tag and namespace are set so that items created later
      // inherit the namespace.
      RetencionList ret = new RetencionList();
      ret.TagNameField = tagName;
      ret.SetNameSpace(nameSpace);
      return ret;
    }
  }
}

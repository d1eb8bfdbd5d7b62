using System;
using System.Xml.XPath;

namespace ElectronicDocumentLibrary.Complementos.Donatarias {
  using ElectronicDocumentLibrary.Base;
  /// <summary>
  /// Clase para cargar la información 
  /// </summary>
  public class Load10: ElectronicDocumentLibrary.Base.LoadBase {
    /// <summary>
    /// Guardar la información del documento
    /// </summary>
    private Data internalData;
    /// <summary>
    /// Guardar la información de la donataria
    /// </summary>
    /// <param name="complemento">Iterador del complemento</param>
    /// <param name="data">Objeto para guardar la información </param>
    /// <returns>Retorna true en caso de exito sino false</returns>
    public bool Load(XPathNavigator complemento, Data data) {
      this.internalData = data;
      // The data is cleared before the null and tag checks, so even a failed load leaves it empty.
      this.internalData.Clear();
      try {
        if (complemento == null) return false;
        // The node name, including any prefix, must equal the data's TagName exactly, with case
        // taken into account.
        if (String.Compare(complemento.Name, data.TagName) != 0) return false;
        DataDocument10.Donatarias(this.FieldList, this.internalData);
        this.LoadData(complemento);
        return true;
      } finally {
        this.internalData = null;
        this.FieldList.Clear();
      }
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private Load10() {
      this.FieldList = new System.Collections.Generic.List<FieldBase>(5);
      this.internalData = null;
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <returns>Retorna la nueva instancia</returns>
    public static Load10 NewEntity() {
      Load10 ret = new Load10();
      return ret;
    }
  }
}

using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Donatarias {
  /// <summary>
  /// Huella para el documento 
  /// </summary>
  public class FingerPrint10: FingerPrintComplementoBase {
    /// <summary>
    /// Guardar la información del documento
    /// </summary>
    private Data internalData;
    /// <summary>
    /// Obtener la huella del complemento
    /// </summary>
    /// <param name="data"> Objeto con la información</param>
    /// <returns>Retorna la cadena con la huella del complemento</returns>
    public string Get(Data data) {
      // The data is held only for this call; the finally block drops it and empties the field
      // list, so the next call starts from nothing.
      this.internalData = data;
      try {
        return this.Execute();
      } finally {
        this.FieldList.Clear();
        this.internalData = null;
      }
    }
    /// <summary>
    /// Calcular la huella
    /// </summary>
    protected override void Calculate() {
      this.Donatarias();
    }
    /// <summary>
    /// Calcular la huella de donatarias
    /// </summary>
    private void Donatarias() {
      // The order of these adds is the order of the values in the fingerprint string; changing it
      // changes the result.
      this.FieldList.Add(this.internalData.Version);
      this.FieldList.Add(this.internalData.NumeroAutorizacion);
      this.FieldList.Add(this.internalData.FechaAutorizacion);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    protected FingerPrint10() {
      // The capacity of 4 covers the three fields added per call.
      this.FieldList = new System.Collections.Generic.List<FieldBase>(4);
      this.internalData = null;
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <returns>Retorna una instancia de la clase</returns>
    public static FingerPrint10 NewEntity() {
      FingerPrint10 ret = new FingerPrint10();
      return ret;
    }
  }
}

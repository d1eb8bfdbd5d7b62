using System;
using ElectronicDocumentLibrary.Base;
namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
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
      // The header totals come first, then every retention and then every transfer, each as
      // impuesto, tasa and importe. Reordering changes the string.
      this.ImpuestosLocales(this.internalData);
      for (var i = 0; i < this.internalData.Retenciones.Count; i++) {
        this.Retenciones(this.internalData.Retenciones[i]);
      }

      for (var i = 0; i < this.internalData.Traslados.Count; i++) {
        this.Traslados(this.internalData.Traslados[i]);
      }
    }
    /// <summary>
    /// Calcular la huella del traslado
    /// </summary>
    /// <param name="traslado">Traslado a calcular su huella</param>
    private void Traslados(Traslado traslado) {
      this.FieldList.Add(traslado.Impuesto);
      this.FieldList.Add(traslado.Tasa);
      this.FieldList.Add(traslado.Importe);
    }
    /// <summary>
    /// Calcular la huella de la retencion
    /// </summary>
    /// <param name="retencion">Retencion a calcular su huella</param>
    private void Retenciones(Retencion retencion) {
      this.FieldList.Add(retencion.Impuesto);
      this.FieldList.Add(retencion.Tasa);
      this.FieldList.Add(retencion.Importe);
    }
    /// <summary>
    /// Calcular la huella de impuestosLocales
    /// </summary>
    /// <param name="data">Datos del nodo</param>
    private void ImpuestosLocales(Data data) {
      this.FieldList.Add(data.Version);
      this.FieldList.Add(data.TotalRetenciones);
      this.FieldList.Add(data.TotalTraslados);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    protected FingerPrint10() {
      // No capacity is set because the number of fields grows by three for each retention and
      // transfer.
      this.FieldList = new System.Collections.Generic.List<FieldBase>();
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

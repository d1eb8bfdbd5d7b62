using System;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document {
  /// <summary>
  /// Clase para la generación de la huella digital
  /// </summary>
  public class FingerPrint30: FingerPrint20 {

    /// <summary>
    /// Guardar localmente el parámetro de timrado
    /// </summary>
    private bool internalTimbre;

    /// <summary>
    /// Obtener la cadena de la huella del comprobante
    /// </summary>
    /// <param name="data">Objeto con la información del comprobante</param>
    /// <param name="complementoBussines">Objeto para la busqueda de los complementos</param>
    /// <param name="timbre">timrado indica que manera se va a caulcular la huella. En caso de timrado en false incluira la huella de los complementos</param>
    /// <returns>Retorna la cadena de la huella del comprobante</returns>
    public string Get(Data data, Complementos.ComplementoBussines complementoBussines, bool timbre) {
      this.InternalData = data;
      this.InternalComplementoBussines = complementoBussines;
      this.internalTimbre = timbre;
      try {
        return this.Execute();
      } finally {
        this.FieldList.Clear();
        this.InternalData = null;
        this.InternalComplementoBussines = null;
      }
    }

    /// <summary>
    /// Obtener la cadena de la huella del comprobante
    /// </summary>
    /// <returns>Retorna la cadena de la huella del comprobante</returns>
    protected override string Execute() {
      // Without timbre the whole comprobante string is built. With timbre, only the complementos
      // are used, wrapped as "||...|", and nothing at all when they are empty.
      if (!this.internalTimbre) return base.Execute();
      string complementos = this.CalculateComplementos(this.InternalData.Complementos);
      // For example, complementos "1.0|X" gives "||1.0|X|".
      if(!String.IsNullOrEmpty(complementos))
        return "||" + complementos + '|';
      return String.Empty;
    }

    /// <summary>
    /// Obtener la huella del comprobante
    /// </summary>
    protected override void Comprobante() {
      // The order of these fields sets the order of the values in the fingerprint; do not reorder
      // them.
      this.FieldList.Add(this.InternalData.Version);
      this.FieldList.Add(this.InternalData.Fecha);
      this.FieldList.Add(this.InternalData.TipoComprobante);
      this.FieldList.Add(this.InternalData.FormaPago);
      this.FieldList.Add(this.InternalData.CondicionesPago);
      this.FieldList.Add(this.InternalData.SubTotal);
      this.FieldList.Add(this.InternalData.Descuento);
      this.FieldList.Add(this.InternalData.TipoCambio);
      this.FieldList.Add(this.InternalData.Moneda);
      this.FieldList.Add(this.InternalData.Total);
    }
    /// <summary>
    /// Obtener la huella de los complementos
    /// </summary>
    /// <param name="complementos">Lista de complementos</param>
    /// <returns>Retorna la cadena con la huella de los complementos</returns>
    protected override string CalculateComplementos(Complementos.ComplementoList complementos) {
      // The timbre flag is passed on so that each complemento can pick its own form.
      return this.InternalComplementoBussines.FingerPrint(complementos, this.internalTimbre);
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    private FingerPrint30() {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <returns>retorna una nueva instancia de la clase</returns>
    public static FingerPrint30 NewEntity() {
      FingerPrint30 ret = new FingerPrint30();
      return ret;
    }
  }
}

using System;
using System.Text.RegularExpressions;

namespace ElectronicDocumentLibrary.Document {
  /// <summary>
  /// Clase para validaciones del documento
  /// </summary>
  internal class Validate10: IValidate {
    /// <summary>
    /// Guardar la fecha desde la que son validas 
    /// </summary>
    protected DateTime DateStarted;
    /// <summary>
    /// Expresión regular para validar la serie 
    /// </summary>
    protected Regex SeriePattern;
    /// <summary>
    /// Guardar los datos del documento
    /// </summary>
    private Data internalData;
    /// <summary>
    /// Guardar la información interna del error
    /// </summary>
    private string intenalErrorText;
    /// <summary>
    /// Ejecutar las validaciones del documento
    /// </summary>
    /// <param name="data">Datos del documento</param>
    /// <param name="errorText">En caso de error guarda el mensaje</param>
    /// <returns>Retorna true en caso de exito</returns>
    public virtual bool Execute(Data data, ref String errorText) {
      // The checks run in a fixed order and stop at the first failure, so only the first error is
      // reported.
      this.internalData = data;
      errorText = String.Empty;
      try {
        return this.ValidateComprobante() && 
               this.ValidateEmisor() &&
               this.ValidateReceptor() &&
               this.ValidateReceptorDomicilio() &&
               this.ValidateConceptos() &&
               this.ValidateImpuestos();
      } finally {
        this.internalData = null;
        // The message is copied out even on success. It is never reset here, so a later call that
        // passes may still return an earlier message.
        errorText = this.intenalErrorText;
      }
    }
    /// <summary>
    /// Validar los impuestos
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateImpuestos() {
      return true;
    }
    /// <summary>
    /// Validar los conceptos
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateConceptos() {
      return true;
    }
    /// <summary>
    /// Validar el domicilio del receptor
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateReceptorDomicilio() {
      return true;
    }
    /// <summary>
    /// Validar los datos del receptor
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateReceptor() {
      // Only the RFC format is checked here; the name and address are not.
      if (!Utils.Internal.IsRFCValid(this.internalData.Receptor.RFC.Value)) {
        this.intenalErrorText = "EL RFC del receptor no es válido." + "\n\n" + "RFC : " + this.internalData.Receptor.RFC.Value;
        return false;
      }
      return true;
    }
    /// <summary>
    /// Validar los datos del emisor
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateEmisor() {
      if (!Utils.Internal.IsRFCValid(this.internalData.Emisor.RFC.Value)) {
        this.intenalErrorText = "EL RFC del emisor no es válido." + "\n\n" + "RFC : " + this.internalData.Emisor.RFC.Value;
        return false;
      }
      return true;
    }
    /// <summary>
    /// Validar los datos del comprobante
    /// </summary>
    /// <returns>Retorna true si todo es correcto sino false</returns>
    private bool ValidateComprobante() {
      // The serie and folio are checked only when present. For example, "ABC" passes, while "abc"
      // or an eleven-letter serie fails.
      if (this.internalData.Serie.IsAssigned && !this.SeriePattern.IsMatch(this.internalData.Serie.Value)) {
        this.intenalErrorText = "La serie del documento no es válida." + "\n\n" + "Serie : " + this.internalData.Serie.Value;
        return false;
      }

      // A folio of 0 or any negative value is rejected.
      if (this.internalData.Folio.IsAssigned && (this.internalData.Folio.Value <= 0)) {
        this.intenalErrorText = "El folio del documento no puede ser menor o igual a cero." + "\n\n" + "Folio : " + this.internalData.Folio.Value;
        return false;
      }

      // The date is always checked, with no IsAssigned guard; anything before DateStarted fails.
      if (this.internalData.Fecha.Value < this.DateStarted) {
        this.intenalErrorText = "La fecha del documento no puede ser menor al " + this.DateStarted.ToLongDateString() + "\n\n" + "Fecha : " + this.internalData.Fecha.Value.ToLongDateString() + ' ' + this.internalData.Fecha.Value.ToLongTimeString();
        return false;
      }
      return true;
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    protected Validate10() {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <returns>Retorna la instancia de la clase</returns>
    public static Validate10 NewEntity() {
      Validate10 ret = new Validate10();
      ret.DateStarted = new DateTime(2005, 1, 1, 0, 0, 0);
      // Only uppercase letters, commas and Ñ are allowed, from 1 to 10 characters, anchored at
      // both ends.
      ret.SeriePattern = new Regex(@"^[A-Z,Ñ]{1,10}$");
      return ret;
    }
  }
}

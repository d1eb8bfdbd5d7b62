using System;

namespace ElectronicDocumentLibrary.Base
{
    /// <summary>
    /// Operación base64.
    /// </summary>
    [Flags]
    public enum Base64
    {
        /// <summary>
        /// Separate bits, so both operations can be combined.
        /// </summary>
        Encode = (1 << 0),
        Decode = (1 << 1)
    }

    /// <summary>
    /// Tipos de complementos que se pueden incluir en un comprobante.
    /// </summary>
    [Flags]
    public enum ComplementoType
    {
        Divisas = 0, // Nunca cambiar el valor, ya que es base para el arreglo que contiene los objetos que implementan IBase.
        /// <summary>
        /// These values are consecutive indexes, not bits, so combining them with | gives another
        /// member, e.g. Donatarias | EstadoDeCuentaBancario equals EstadoDeCuentaCombustible.
        /// </summary>
        Donatarias = 1,
        EstadoDeCuentaBancario = 2,
        EstadoDeCuentaCombustible = 3,
        ImpuestosLocales = 4,
        PrestadoresDeServiciosDeCFD = 5,
        SectorDeVentasAlDetalle = 6,
        TimbreFiscalDigital = 7,
    }

    /// <summary>
    /// Tipo de huella que se usaran en firmar o timbrar el documento.
    /// </summary>
    public enum DiggestType
    {
        FingerPrint,
        FingerPrintPAC
    }

    /// <summary>
    /// Genera información aleatorea para llenar un objeto.
    /// </summary>
    public interface IRandomData
    {
        /// <summary>
        /// Llena el documento con datos aleatoreos.
        /// </summary>
        void FillWithRandomData();
    }

    /// <summary>
    /// Opciones de carga de un documento.
    /// </summary>
    [Flags]
    public enum LoadOptions
    {
        /// <summary>
        /// Valida el documento con los XML Schema.
        /// </summary>
        ValidateWithSchema = (1 << 0),
        /// <summary>
        /// Valida que la información del comprobante.
        /// </summary>
        ValidateInformation = (1 << 1),
        /// <summary>
        /// Valida el folio con lo autorizado por el SAT.
        /// </summary>
        ValidateWithFoliosAutorizados = (1 << 2),
        /// <summary>
        /// Valida la firma del documento.
        /// </summary>
        ValidateSignature = (1 << 3),
        /// <summary>
        /// Valida la timbre del documento.
        /// </summary>
        ValidateStamp = (1 << 4),
        /// <summary>
        /// Valida el certificado con los CA's del cliente.
        /// </summary>
        ValidateCertificateWithCA = (1 << 5),
        /// <summary>
        /// Valida el certificado con los CRL del cliente.
        /// </summary>
        ValidateCertificateWithCRL = (1 << 6),
        /// <summary>
        /// Valida los datos del certificado con la informacion registrada del contribuyente.
        /// </summary>
        ValidateCertificateSubject = (1 << 7),
        /// <summary>
        /// Agrega el certificado del documento en la gestión de certificados seguros.
        /// </summary>
        AddCertificateToCEL = (1 << 8),
    }

    /// <summary>
    /// Opciones de guardado de un documento.
    /// </summary>
    [Flags]
    public enum SaveOptions
    {
        /// <summary>
        /// Sin validación ni firma: el documento se guarda como está.
        /// </summary>
        None = 0,
        /// <summary>
        /// Valida el documento con los XML Schema.
        /// </summary>
        ValidateWithSchema = (1 << 0),
        /// <summary>
        /// Valida que la información del comprobante.
        /// </summary>
        ValidateInformation = (1 << 1),
        /// <summary>
        /// Valida el folio con lo autorizado por el SAT.
        /// </summary>
        ValidateWithFoliosAutorizados = (1 << 2),
        /// <summary>
        /// Valida el certificado con los CA's del cliente.
        /// </summary>
        ValidateCertificateWithCA = (1 << 3),
        /// <summary>
        /// Valida el certificado con los CRL del cliente.
        /// </summary>
        ValidateCertificateWithCRL = (1 << 4),
        /// <summary>
        /// Valida los datos del certificado con la informacion registrada del contribuyente.
        /// </summary>
        ValidateCertificateSubject = (1 << 5),
        /// <summary>
        /// Valida la timbre del documento.
        /// </summary>
        ValidateStamp = (1 << 6),
        /// <summary>
        /// Agrega los certificados al documento de los certificados seguros.
        /// </summary>
        AddCertificate = (1 << 7),
        /// <summary>
        /// Firma el documento
        /// </summary>
        Sign = (1 << 8)
    }
}

using System;

namespace ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD
{
    /// <summary>
    /// Clase que contiene la nomenclatura de los atributos usados en comprobante ifegi.xsd
    /// </summary>
    public static class AttributeTagName
    {


        /// <summary>
        /// Versión del Prestadores De Servicios De CFD
        /// </summary>
        public const string Version = "version";
        /// <summary>
        /// nombre del PSGE que realiza la digitalización del comprobante impreso
        /// </summary>
        public const string Nombre = "nombre";
        /// <summary>
        /// Registro Federal de Contribuyentes correspondiente al PSGE que realiza la digitalización del comprobante impreso
        /// </summary>
        public const string RFC = "rfc";
        /// <summary>
        /// Número de serie del certificado digital del PSGE que realiza la digitalización del comprobante impreso.
        /// </summary>
        public const string NumeroCertificado = "noCertificado";

        /// <summary>
        /// Corresponde a la fecha de autorización otorgada por el SAT al PSGE que realiza la digitalización del comprobante impreso.
        /// </summary>
        public const string FechaAutorizacion = "fechaAutorizacion";
        /// <summary>
        /// Atributo requerido que indica el número de autorización otorgado por el SAT al PSGE que realiza la digitalización del comprobante impreso.
        /// </summary>
        public const string NumeroAutorizacion = "noAutorizacion";
        /// <summary>
        /// Atributo requerido que contiene el sello digital del PSGECFD.
        /// </summary>
        public const string Sello = "selloDelPSGECFD";


    }
}

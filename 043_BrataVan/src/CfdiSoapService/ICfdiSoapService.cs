/*
 * Declares the SOAP contract and message types that WCF serializes for stamping and cancellation
 * calls. Each operation sends one request object and gets one response object, and six of them
 * reuse CfdiCancelacionRequestSoap as their request. With XmlSerializerFormat, XmlSerializer
 * writes the message classes. Each public property becomes an element of the same name in the
 * tempuri namespace, in declaration order.
 */
namespace BrataVan.CfdiSoapService {

    /// <summary>
    /// Contract of the stamping service (SOAP 1.1, document/literal, XmlSerializer format) that
    /// CfdiSoapServiceClient talks to: the operations it forwards and the message members the
    /// library fills or reads.
    /// </summary>
    [System.ServiceModel.ServiceContract(Namespace = "http://tempuri.org/", ConfigurationName = "BrataVan.CfdiSoapService.ICfdiSoapService")]
    [System.ServiceModel.XmlSerializerFormat]
    public interface ICfdiSoapService {

        /// <summary>
        /// ReplyAction "*" accepts the reply without checking its Action header.
        /// </summary>
        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/Timbrar40", ReplyAction = "*")]
        CfdiResponseSoap Timbrar40(CfdiRequestSoap cfdiRequest);

        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/Cancelar", ReplyAction = "*")]
        CfdiCancelacionResponseSoap Cancelar(CfdiCancelacionRequestSoap cancelacionRequestSoap);

        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/ConsultarEstatusCancelacion", ReplyAction = "*")]
        RespuestaEstatusCancelacionResponseSoap ConsultarEstatusCancelacion(CfdiCancelacionRequestSoap cancelacionRequestSoap);

        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/ConsultarDocumentosRelacionadosCancelacion", ReplyAction = "*")]
        RespuestaDocumentosRelacionadosCancelacionResponseSoap ConsultarDocumentosRelacionadosCancelacion(CfdiCancelacionRequestSoap cancelacionRequestSoap);

        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/ConsultarPeticionesPendientesCancelacion", ReplyAction = "*")]
        ResultadoPeticionesPendientesCancelacionResponseSoap ConsultarPeticionesPendientesCancelacion(CfdiCancelacionRequestSoap cancelacionRequestSoap);

        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/ProcesarRespuestaCancelacion", ReplyAction = "*")]
        ResultadoProcesoRespuestaCancelacionResponseSoap ProcesarRespuestaCancelacion(CfdiCancelacionRequestSoap cancelacionRequestSoap);

        /// <summary>
        /// Returns the same type as ConsultarEstatusCancelacion, so both replies are read through
        /// RespuestaEstatusCancelacionResponseSoap.
        /// </summary>
        [System.ServiceModel.OperationContract(Action = "http://tempuri.org/CancelarRetencion", ReplyAction = "*")]
        RespuestaEstatusCancelacionResponseSoap CancelarRetencion(CfdiCancelacionRequestSoap cancelacionRequestSoap);
    }

    /// <summary>
    /// Has no members, so the Timbrar40 request serializes with no child elements.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class CfdiRequestSoap {
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class CfdiResponseSoap {
        /// <summary>
        /// Null when read back if the reply carries no ErrorMessages element.
        /// </summary>
        public string ErrorMessages { get; set; }
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class CfdiCancelacionRequestSoap {
        public string RfcEmisor { get; set; }
        public string RfcReceptor { get; set; }
        /// <summary>
        /// A string, so the total travels exactly as the caller formats it.
        /// </summary>
        public string TotalCfdi { get; set; }
        public string Uuid { get; set; }
        public string MotivoCancelacion { get; set; }
        public string FolioFiscalSustituye { get; set; }
        public string Respuesta { get; set; }
        /// <summary>
        /// Bool members are always written, as true or false, while a null string member is left
        /// out of the request.
        /// </summary>
        public bool TestMode { get; set; }
        public bool IsPfx { get; set; }
        public string KeyPassword { get; set; }
        public string Base64KeyFile { get; set; }
        public string Base64CerFile { get; set; }
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class CfdiCancelacionResponseSoap {
        public string MensajeError { get; set; }
    }

    /// <summary>
    /// Declares no members, as do the three classes below, so any reply is read into an empty
    /// object. XmlSerializer skips elements it has no member for.
    /// </summary>
    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class RespuestaEstatusCancelacionResponseSoap {
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class RespuestaDocumentosRelacionadosCancelacionResponseSoap {
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class ResultadoPeticionesPendientesCancelacionResponseSoap {
    }

    [System.Xml.Serialization.XmlType(Namespace = "http://tempuri.org/")]
    public class ResultadoProcesoRespuestaCancelacionResponseSoap {
    }
}

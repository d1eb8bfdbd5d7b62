/*
 * Holds one issuer's certificate, private key and password, and builds cancellation requests from
 * them. P00Setup must succeed first: it checks the inputs, reads the certificate to get the issuer
 * RFC, and only then stores all four values. Cancelar packs the stored files as base64 together
 * with the caller's CFDI data and returns the service response from
 * RequestsCollection.SendRequestCfdiCancela unchanged. Setup problems are reported through
 * ErrorMessage and a false return, not by throwing.
 */
using System;
using System.IO;
using BrataVan.CfdiSoapService;
using FenlaTix.Utilerias;

namespace FenlaTix
{
    public class FachadaCancelar
    {
        /// <summary>
        /// These are set together, and only after the certificate has been read successfully.
        /// </summary>
        private byte[] _cerFile;
        private byte[] _keyFile;
        private string _keyPassword;
        /// <summary>
        /// This is taken from the certificate rather than from callers, so every request uses the
        /// RFC of the loaded certificate.
        /// </summary>
        private string _rfcEmisor;

        /// <summary>
        /// Only a failed P00Setup writes this, and a later successful setup does not clear it.
        /// </summary>
        public string ErrorMessage { get; set; }

        public bool P00Setup(string cerPath, string keyPath, string keyPassword)
        {
            // The path overload checks existence and the password before reading anything.
            // File.ReadAllBytes can still throw on access errors.
            if (!File.Exists(cerPath))
            {
                ErrorMessage = string.Format("El certificado {0} no existe el directorio especificado.",
                                             cerPath);
                return false;
            }

            if (!File.Exists(keyPath))
            {
                ErrorMessage = string.Format("La llave {0} no existe el directorio especificado.",
                                             keyPath);
                return false;
            }

            if (string.IsNullOrEmpty(keyPassword))
            {
                ErrorMessage = "El password no ha sido especificado.";
                return false;
            }

            return P00Setup(File.ReadAllBytes(cerPath), File.ReadAllBytes(keyPath), keyPassword);
        }

        /// <summary>
        /// An empty array passes the null checks and is left to Certificado.LeerCertificado to
        /// reject.
        /// </summary>
        public bool P00Setup(byte[] cerFile, byte[] keyFile, string keyPassword)
        {
            if (cerFile == null)
            {
                ErrorMessage = "El certificado no puede ser null.";
                return false;
            }

            if (keyFile == null)
            {
                ErrorMessage = "La llave no puede ser null.";
                return false;
            }

            if (string.IsNullOrEmpty(keyPassword))
            {
                ErrorMessage = "El password no ha sido especificado.";
                return false;
            }

            // Only the certificate is parsed here. The key and password are stored without being
            // checked against it.
            var cert = Certificado.LeerCertificado(cerFile);
            if (!cert.Success)
            {
                ErrorMessage = cert.ErrorMessage;
                return false;
            }
            // The assignments come after every check, so a failed call leaves any earlier setup in
            // place.
            _rfcEmisor = cert.Rfc;
            _cerFile = cerFile;
            _keyFile = keyFile;
            _keyPassword = keyPassword;
            return true;
        }

        /// <summary>
        /// Until P00Setup succeeds, the key and certificate fields stay null, and Cancelar then
        /// throws ArgumentNullException from Convert.ToBase64String.
        /// </summary>
        public FachadaCancelar()
        {
            
        }


        /// <summary>
        /// totalCfdi, motivoCancelacion and folioFiscalSustituye are passed through as given, with
        /// no formatting or validation.
        /// </summary>
        public CfdiCancelacionResponseSoap Cancelar(string rfcReceptor, string totalCfdi, string uuid, string motivoCancelacion, string folioFiscalSustituye, bool esPrueba)
        {
            // IsPfx is false because the certificate and key are sent as two separate base64
            // fields, together with the password. They are re-encoded on every call.
            var ccsr = new CfdiCancelacionRequestSoap
                           {
                               RfcEmisor = _rfcEmisor,
                               RfcReceptor = rfcReceptor,
                               TotalCfdi = totalCfdi,
                               Uuid = uuid,
                               MotivoCancelacion = motivoCancelacion,
                               FolioFiscalSustituye = folioFiscalSustituye,
                               TestMode = esPrueba,
                               IsPfx = false,
                               KeyPassword = _keyPassword,
                               Base64KeyFile = Convert.ToBase64String(_keyFile),
                               Base64CerFile = Convert.ToBase64String(_cerFile)
                           };
            // The response is returned as is, and ErrorMessage is not updated on any outcome.
            return RequestsCollection.SendRequestCfdiCancela(ccsr);
        }

        public RespuestaEstatusCancelacionResponseSoap ConsultarEstatusCancelacion(string rfcEmisor, string rfcReceptor, string totalCfdi, string uuid, bool esPrueba)
        {

            var ccsr = new CfdiCancelacionRequestSoap
                           {
                               RfcEmisor = _rfcEmisor,
                               RfcReceptor = rfcReceptor,
                               TotalCfdi = totalCfdi,
                               Uuid = uuid,
                               TestMode = esPrueba
                           };

            return null;
        }

        public RespuestaDocumentosRelacionadosCancelacionResponseSoap ConsultarDocumentosRelacionadosCancelacion(string rfcReceptor, string uuid, bool esPrueba)
        {
            var ccsr = new CfdiCancelacionRequestSoap
                           {
                               RfcEmisor = _rfcEmisor,
                               RfcReceptor = rfcReceptor,
                               Uuid = uuid,
                               TestMode = esPrueba
                           };
            return null;
        }

        public ResultadoPeticionesPendientesCancelacionResponseSoap ConsultarPeticionesPendientesCancelacion(string rfcReceptor, bool esPrueba)
        {
            var ccsr = new CfdiCancelacionRequestSoap
            {
                RfcEmisor = _rfcEmisor,
                RfcReceptor = rfcReceptor,
                TestMode = esPrueba
            };
            return null;
        }

        public ResultadoProcesoRespuestaCancelacionResponseSoap ProcesarRespuestaCancelacion(string rfcReceptor, string uuid, string totalCfdi, string respuesta, bool esPrueba)
        {

            var ccsr = new CfdiCancelacionRequestSoap
                           {
                               RfcEmisor = _rfcEmisor,
                               RfcReceptor = rfcReceptor,
                               TotalCfdi = totalCfdi,
                               Uuid = uuid,
                               Respuesta = respuesta,
                               TestMode = esPrueba
                           };
            return null;
        }

        public RespuestaEstatusCancelacionResponseSoap CancelarRetencion(string rfcReceptor, string uuid, bool esPrueba)
        {
            var ccsr = new CfdiCancelacionRequestSoap
                           {
                               RfcEmisor = _rfcEmisor,
                               RfcReceptor = rfcReceptor,
                               Uuid = uuid,
                               TestMode = esPrueba
                           };
            return null;
        }
    }
}

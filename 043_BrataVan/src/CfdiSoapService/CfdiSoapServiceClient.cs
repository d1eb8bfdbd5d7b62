/*
 * A WCF SOAP client for the CFDI service, covering stamping (Timbrar40), cancellation,
 * cancellation status and related queries, and retention cancellation. Each constructor only
 * chooses how ClientBase gets its binding and address, either from configuration or from the
 * arguments. Each operation forwards its request object unchanged to the shared channel and
 * returns the service's reply.
 */
namespace BrataVan.CfdiSoapService {
    
    
    /// <summary>
    /// Debuggers step over these members, so stepping into a call lands in the WCF infrastructure
    /// rather than in these one-line wrappers.
    /// </summary>
    [global::System.Diagnostics.DebuggerStepThrough()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class CfdiSoapServiceClient : System.ServiceModel.ClientBase<BrataVan.CfdiSoapService.ICfdiSoapService>, BrataVan.CfdiSoapService.ICfdiSoapService {

        /// <summary>
        /// Takes the binding and address from the single endpoint configured for ICfdiSoapService,
        /// so configuration must hold exactly one such endpoint.
        /// </summary>
        public CfdiSoapServiceClient() {
        }

        public CfdiSoapServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }

        /// <summary>
        /// The binding comes from the named configuration entry, while remoteAddress replaces the
        /// address configured there.
        /// </summary>
        public CfdiSoapServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        public CfdiSoapServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }

        /// <summary>
        /// Needs no configuration file, because the binding and address are supplied by code.
        /// </summary>
        public CfdiSoapServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /// <summary>
        /// ClientBase creates and opens the channel on the first operation call, and transport
        /// errors or SOAP faults reach the caller as exceptions.
        /// </summary>
        public BrataVan.CfdiSoapService.CfdiResponseSoap Timbrar40(BrataVan.CfdiSoapService.CfdiRequestSoap cfdiRequest) {
            return base.Channel.Timbrar40(cfdiRequest);
        }

        public BrataVan.CfdiSoapService.CfdiCancelacionResponseSoap Cancelar(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.Cancelar(cancelacionRequestSoap);
        }

        public BrataVan.CfdiSoapService.RespuestaEstatusCancelacionResponseSoap ConsultarEstatusCancelacion(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.ConsultarEstatusCancelacion(cancelacionRequestSoap);
        }

        public BrataVan.CfdiSoapService.RespuestaDocumentosRelacionadosCancelacionResponseSoap ConsultarDocumentosRelacionadosCancelacion(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.ConsultarDocumentosRelacionadosCancelacion(cancelacionRequestSoap);
        }

        public BrataVan.CfdiSoapService.ResultadoPeticionesPendientesCancelacionResponseSoap ConsultarPeticionesPendientesCancelacion(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.ConsultarPeticionesPendientesCancelacion(cancelacionRequestSoap);
        }

        public BrataVan.CfdiSoapService.ResultadoProcesoRespuestaCancelacionResponseSoap ProcesarRespuestaCancelacion(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.ProcesarRespuestaCancelacion(cancelacionRequestSoap);
        }

        /// <summary>
        /// Takes the same request type as the other cancellation operations and returns the same
        /// reply type as ConsultarEstatusCancelacion.
        /// </summary>
        public BrataVan.CfdiSoapService.RespuestaEstatusCancelacionResponseSoap CancelarRetencion(BrataVan.CfdiSoapService.CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            return base.Channel.CancelarRetencion(cancelacionRequestSoap);
        }
    }
}

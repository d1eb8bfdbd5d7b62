/*
 * Sends stamping (Timbrar40) and cancellation (Cancelar) requests to the CFDI SOAP service. Each
 * call builds a fresh client from WsConfig.GetConfig and disposes it when done. Exceptions are not
 * rethrown: the message goes on a response object that the caller receives.
 */
using System;
using BrataVan.CfdiSoapService;

namespace FenlaTix {
    internal static class  RequestsCollection {
        public static CfdiResponseSoap SendRequestCfdi(CfdiRequestSoap cfdiRequestSoap) {
            // Created up front so the catch block has an object to hold the error; if Timbrar40
            // throws, this empty instance is returned with only ErrorMessages set.
            var cfdiResponse = new CfdiResponseSoap();
            try {
                var ws = WsConfig.GetConfig();
                using (var client = new CfdiSoapServiceClient(ws.Binding, ws.EndpointAddress)) {
                    cfdiResponse = client.Timbrar40(cfdiRequestSoap);

                    return cfdiResponse;
                }
            } catch (Exception ex) {
                cfdiResponse.ErrorMessages = ex.Message;
                return cfdiResponse;
            }
        }
        public static CfdiCancelacionResponseSoap SendRequestCfdiCancela(CfdiCancelacionRequestSoap cancelacionRequestSoap) {
            // Same pattern as the stamping call: if Cancelar throws, this empty instance comes
            // back carrying only MensajeError.
            var cancelacionResponse = new CfdiCancelacionResponseSoap();
            try {
                var ws = WsConfig.GetConfig();
                using (var client = new CfdiSoapServiceClient(ws.Binding, ws.EndpointAddress)) {
                        
                    cancelacionResponse = client.Cancelar(cancelacionRequestSoap);
                    return cancelacionResponse;
                }
            } catch (Exception ex) {
                cancelacionResponse.MensajeError = ex.Message;
                return cancelacionResponse;
            }
        }
    }
}

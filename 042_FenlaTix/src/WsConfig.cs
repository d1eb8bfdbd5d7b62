/*
 * Builds the WCF binding and endpoint that RequestsCollection uses for every call. The binding
 * uses HTTPS transport security without client credentials, raises the message size limits to
 * their maximum and allows cookies. The address comes from the appSettings key
 * "CfdiSoapServiceUrl", with the production URL from EnviromentColletion used when that key is
 * absent.
 */
using System.ServiceModel;
using BrataVan.CfdiSoapService;

namespace FenlaTix {
    public class WsConfig {
        public BasicHttpBinding Binding { get; set; }
        public EndpointAddress EndpointAddress { get; set; }

        public static WsConfig GetConfig() {
            WsConfig wsConfig = new WsConfig();
            var binding = new BasicHttpBinding();

            binding.Security = new BasicHttpSecurity();
            // Transport mode requires an https address; an http URL in the setting is rejected by
            // WCF, and RequestsCollection turns that exception into an error message.
            binding.Security.Mode = BasicHttpSecurityMode.Transport;
            binding.Security.Transport = new HttpTransportSecurity();
            binding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None;
            // MaxBufferSize and MaxReceivedMessageSize are both int.MaxValue (2147483647); with
            // buffered transfer WCF requires the two to match.
            binding.MaxBufferSize = int.MaxValue;
            binding.ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max;
            binding.MaxReceivedMessageSize = 2147483647;
            binding.AllowCookies = true;

            // Aqui se selecciona el entorno
            var endpoint = new EndpointAddress(System.Configuration.ConfigurationManager.AppSettings["CfdiSoapServiceUrl"] ?? EnviromentColletion.GetUrl(EnviromentColletion.Enviroment.Production));
            wsConfig.Binding = binding;
            wsConfig.EndpointAddress = endpoint;

            return wsConfig;
        }
    }

    internal static class EnviromentColletion {
        internal enum Enviroment {
            Local,
            Production
        }

        /// <summary>
        /// Only Local selects the localhost URL; every other value, including undefined enum casts,
        /// yields the production URL.
        /// </summary>
        internal static string GetUrl(Enviroment enviroment) {
            if (enviroment == Enviroment.Local) {
                return "https://localhost:7066/Soap/CfdiSoapService.asmx";
            } else {
                return "https://v4.stamping-service.example/Soap/CfdiSoapService.asmx";
            }
        }
    }
}

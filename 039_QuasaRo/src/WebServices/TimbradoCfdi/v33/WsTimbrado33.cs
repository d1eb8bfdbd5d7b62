/*
 * Synchronous SOAP client for the single Timbrar33 operation. The constructor takes the endpoint
 * from application settings. The call sends the XML bytes, test flag, key and reference as a
 * wrapped literal document request and returns the deserialised RespuestaTFD.
 */
namespace QuasaRo.WebServices.TimbradoCfdi.v33 {
    using System.Web.Services;
    using System.Web.Services.Protocols;

    /// <summary>
    /// SOAP client of the CFDI 3.3 stamping operation (Timbrar33 with a reference), at the address
    /// of the WsTimbrado setting.
    /// </summary>
    [WebServiceBinding(Name = "WsTimbradoSoap", Namespace = "http://tempuri.org/")]
    public class WsTimbrado33 : SoapHttpClientProtocol {

        public WsTimbrado33() {
            // The URL is read once per instance, so a setting changed later affects only clients
            // created afterwards.
            this.Url = Properties.Settings.Default.QuasaRo_WebServicesTimbradoCfdi_WsTimbrado;
        }

        [SoapDocumentMethod("http://tempuri.org/Timbrar33", RequestNamespace = "http://tempuri.org/", ResponseNamespace = "http://tempuri.org/", Use = System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public RespuestaTFD Timbrar33([System.Xml.Serialization.XmlElement(DataType = "base64Binary")] byte[] xmlBytes, bool modoPrueba, string key, string referencia) {
            // The argument order must match the service's parameter order. A SOAP fault surfaces
            // as an exception from Invoke, not as a RespuestaTFD.
            object[] results = this.Invoke("Timbrar33", new object[] { xmlBytes, modoPrueba, key, referencia });
            return (RespuestaTFD)results[0];
        }
    }
}

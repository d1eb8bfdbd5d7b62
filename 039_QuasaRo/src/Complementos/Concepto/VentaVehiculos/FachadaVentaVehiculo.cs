/*
 * Builds the ventavehiculos 1.1 element from the vehicle key and the NIV, serializes it and
 * reparses it with XmlDocument. Its root element then replaces the concept's ComplementoConcepto,
 * after the namespace and schema location are registered on the comprobante. The 3.3 and 3.2
 * overloads differ only in their types and in the argument order of the registration call.
 */
using System.Xml;

namespace QuasaRo.Complementos.Concepto.VentaVehiculos
{
    /// <summary>
    /// Attaches the vehicle-sale concept complement (ventavehiculos 1.1) to a CFDI 3.3 or 3.2 concept.
    /// </summary>
    public class FachadaVentaVehiculo
    {
        public void AgregarComplemento(string claveVehicular, string niv, QuasaRo.Cfdv33.ComprobanteConcepto concepto, QuasaRo.Cfdv33.Comprobante cfd)
        {
            var complemento = new VentaVehiculos { version = "1.1", ClaveVehicular = claveVehicular.GetSafeString(), Niv = niv.GetSafeString() };
            var documento = new XmlDocument();
            documento.LoadXml(complemento.Serialize());
            // The 3.3 comprobante takes the namespace, the schema file and the prefix, in that
            // order.
            cfd.AddXsiSchemaLocationNameSpaces("http://www.sat.gob.mx/ventavehiculos", "http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd", "ventavehiculos");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv33.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }

        public void AgregarComplemento(string claveVehicular, string niv, QuasaRo.Cfdv32.ComprobanteConcepto concepto, QuasaRo.Cfdv32.Comprobante cfd)
        {
            var complemento = new VentaVehiculos { version = "1.1", ClaveVehicular = claveVehicular.GetSafeString(), Niv = niv.GetSafeString() };
            var documento = new XmlDocument();
            documento.LoadXml(complemento.Serialize());
            // The 3.2 comprobante takes the prefix, the namespace and a combined "namespace
            // schema" pair.
            cfd.AddXsiSchemaLocationNameSpaces("ventavehiculos", "http://www.sat.gob.mx/ventavehiculos", "http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv32.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }
    }
}

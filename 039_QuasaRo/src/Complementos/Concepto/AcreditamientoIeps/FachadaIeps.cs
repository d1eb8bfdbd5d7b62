/*
 * Builds the aieps 1.0 element from the TAR value, serializes it and reparses it with XmlDocument,
 * then stores its root XmlElement as the single entry of the concept's ComplementoConcepto.Any.
 * Before that it registers the acreditamiento namespace and schema location on the comprobante.
 * The 3.3 and 3.2 overloads take the same steps and differ only in their types and in the argument
 * order of the schema registration call.
 */
using System.Xml;

namespace QuasaRo.Complementos.Concepto.AcreditamientoIeps
{
    /// <summary>
    /// Attaches the IEPS credit concept complement (aieps 1.0) to a CFDI 3.3 or 3.2 concept.
    /// </summary>
    public class FachadaIeps
    {
        public void AgregarComplementoIeps(string tar, QuasaRo.Cfdv33.ComprobanteConcepto concepto, QuasaRo.Cfdv33.Comprobante cfd)
        {
            var complemento = new acreditamientoIEPS { Version = "1.0", TAR = tar.GetSafeString() };
            var documento = new XmlDocument();
            // The text is parsed again so that DocumentElement can go into the untyped Any array.
            documento.LoadXml(complemento.Serialize());
            // The 3.3 comprobante takes the namespace, the schema file and the prefix, in that
            // order.
            cfd.AddXsiSchemaLocationNameSpaces("http://www.sat.gob.mx/acreditamiento", "http://www.sat.gob.mx/sitio_internet/cfd/acreditamiento/AcreditamientoIEPS10.xsd", "aieps");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv33.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }

        public void AgregarComplementoIeps(string tar, QuasaRo.Cfdv32.ComprobanteConcepto concepto, QuasaRo.Cfdv32.Comprobante cfd)
        {
            var complemento = new acreditamientoIEPS { Version = "1.0", TAR = tar.GetSafeString() };
            var documento = new XmlDocument();
            documento.LoadXml(complemento.Serialize());
            // The 3.2 comprobante takes the prefix, the namespace and a combined "namespace
            // schema" pair instead.
            cfd.AddXsiSchemaLocationNameSpaces("aieps", "http://www.sat.gob.mx/acreditamiento", "http://www.sat.gob.mx/acreditamiento http://www.sat.gob.mx/sitio_internet/cfd/acreditamiento/AcreditamientoIEPS10.xsd");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv32.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }
    }
}

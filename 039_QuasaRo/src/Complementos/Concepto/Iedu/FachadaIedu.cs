/*
 * Builds the iedu 1.0 element from the student data, serializes it and reparses it into an
 * XmlDocument. Its root becomes the only element of the concept's ComplementoConcepto, after the
 * iedu namespace and schema are registered on the comprobante. The 3.3 and 3.2 enum overloads do
 * this directly. The string overload exists for 3.3 only: it maps the schema text to the enum
 * through NivelEducativo and then delegates to the 3.3 enum overload.
 */
using System.Xml;

namespace QuasaRo.Complementos.Concepto.Iedu
{
    /// <summary>
    /// Attaches the private-school concept complement (iedu 1.0) to a CFDI 3.3 or 3.2 concept.
    /// </summary>
    public class FachadaIedu
    {
        public void AgregarComplementoIedu(string nombreAlumno, string curp, instEducativasNivelEducativo nivelEducativo, string autRvoe, string rfcPago, QuasaRo.Cfdv33.ComprobanteConcepto concepto, QuasaRo.Cfdv33.Comprobante cfd)
        {
            var complemento = new instEducativas { version = "1.0", nombreAlumno = nombreAlumno.GetSafeString(), CURP = curp.GetSafeString(), nivelEducativo = nivelEducativo, autRVOE = autRvoe.GetSafeString(), rfcPago = rfcPago.GetSafeString() };
            var documento = new XmlDocument();
            documento.LoadXml(complemento.Serialize());
            // The 3.3 comprobante takes the namespace, the schema file and the prefix, in that
            // order.
            cfd.AddXsiSchemaLocationNameSpaces("http://www.sat.gob.mx/iedu", "http://www.sat.gob.mx/sitio_internet/cfd/iedu/iedu.xsd", "iedu");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv33.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }

        public void AgregarComplementoIedu(string nombreAlumno, string curp, instEducativasNivelEducativo nivelEducativo, string autRvoe, string rfcPago, QuasaRo.Cfdv32.ComprobanteConcepto concepto, QuasaRo.Cfdv32.Comprobante cfd)
        {
            var complemento = new instEducativas { version = "1.0", nombreAlumno = nombreAlumno.GetSafeString(), CURP = curp.GetSafeString(), nivelEducativo = nivelEducativo, autRVOE = autRvoe.GetSafeString(), rfcPago = rfcPago.GetSafeString() };
            var documento = new XmlDocument();
            documento.LoadXml(complemento.Serialize());
            // The 3.2 comprobante takes the prefix, the namespace and a "namespace schema" pair
            // instead.
            cfd.AddXsiSchemaLocationNameSpaces("iedu", "http://www.sat.gob.mx/iedu", "http://www.sat.gob.mx/iedu http://www.sat.gob.mx/sitio_internet/cfd/iedu/iedu.xsd");
            // Replaces any complement already on the concept.
            concepto.ComplementoConcepto = new QuasaRo.Cfdv32.ComprobanteConceptoComplementoConcepto { Any = new[] { documento.DocumentElement } };
        }

        /// <summary>
        /// The level is given by its schema text ("Primaria", "Profesional técnico", ...).
        /// </summary>
        public void AgregarComplementoIedu(string nombreAlumno, string curp, string nivelEducativo, string autRvoe, string rfcPago, QuasaRo.Cfdv33.ComprobanteConcepto concepto, QuasaRo.Cfdv33.Comprobante cfd)
        {
            // The level is resolved before anything is built, so an unknown text throws before the
            // concept or the comprobante is touched.
            AgregarComplementoIedu(nombreAlumno, curp, NivelEducativo(nivelEducativo), autRvoe, rfcPago, concepto, cfd);
        }

        /// <summary>
        /// Walks the enum members in declaration order and returns the first exact, case-sensitive
        /// match. For example, "Profesional técnico" matches through the attribute, and "Primaria"
        /// matches through the member name.
        /// </summary>
        private static instEducativasNivelEducativo NivelEducativo(string texto)
        {
            foreach (instEducativasNivelEducativo nivel in System.Enum.GetValues(typeof(instEducativasNivelEducativo)))
            {
                var campo = typeof(instEducativasNivelEducativo).GetField(nivel.ToString());
                var xmlEnum = (System.Xml.Serialization.XmlEnumAttribute)System.Attribute.GetCustomAttribute(campo, typeof(System.Xml.Serialization.XmlEnumAttribute));
                // && binds tighter than ||, so the test reads: (the attribute exists and its name
                // matches) or the member name matches. That means "Profesionaltécnico" is accepted
                // too.
                if (xmlEnum != null && xmlEnum.Name == texto || nivel.ToString() == texto)
                    return nivel;
            }
            // Reached for null, empty or any other unmatched text; the message carries the
            // rejected text.
            throw new System.ArgumentException("Nivel educativo no válido: " + texto);
        }
    }
}

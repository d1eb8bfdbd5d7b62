/*
 * Builds a "cadena original" string by serializing an object to XML and running an XSLT over it.
 * One method handles a version 4.0 Comprobante, with a stylesheet resolved through
 * EmbeddedResourceResolver. The other handles a TimbreFiscalDigital, with a stylesheet stored as a
 * string resource. Both return a new instance of this class as the result: on success Success is
 * true and CadenaOriginal holds the output. On any exception Success stays false, CadenaOriginal
 * stays null and ErrorMessage is set.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Xsl;
using FenlaTix.CfdV40;

namespace FenlaTix.Utilerias {
    public class CadenaOriginalGenerador {
        public bool Success { get; set; }
        public string ErrorMessage { get; set; }
        public string CadenaOriginal { get; set; }

        public static CadenaOriginalGenerador GenerarCadenaCfdV4(Comprobante cfd) {
            var resultado = new CadenaOriginalGenerador();
            StringWriter sw = null;

            try {
                string xml = cfd.Serialize();
                var xmlDocument = new XmlDocument();
                xmlDocument.LoadXml(xml);

                var xslCompiledTransform = new XslCompiledTransform();
                // document() is allowed for the stylesheet and script blocks stay disabled; the
                // resolver passed to Load supplies "cadenaoriginal.xslt" and anything it includes
                // or imports.
                XsltSettings xsltSettings = new XsltSettings {EnableDocumentFunction = true, EnableScript = false};
                var resolver = new EmbeddedResourceResolver();
                xslCompiledTransform.Load("cadenaoriginal.xslt", xsltSettings, resolver);

                sw = new StringWriter();
                // Null argument list means no XSLT parameters; the whole transform output
                // accumulates in the StringWriter.
                xslCompiledTransform.Transform(xmlDocument.CreateNavigator(), null, sw);

                resultado.Success = true;
                resultado.CadenaOriginal = sw.ToString();
                return resultado;
            } catch (Exception ex) {
                resultado.ErrorMessage = ex.EnvuelveException().Message;
                return resultado;
            } finally {
                // Runs on both paths; sw is still null when the failure happened before the writer
                // was created.
                if (sw != null)
                    sw.Dispose();
            }
        }

        public static CadenaOriginalGenerador GenerarCadenaTimbreFiscal(TimbreFiscalDigital timbreFiscalDigital) {
            var resultado = new CadenaOriginalGenerador();
            StringWriter sw = null;

            try {
                var xml = new XmlDocument();
                 xml.LoadXml(timbreFiscalDigital.Serialize());

                // The stylesheet text is encoded to UTF-8 bytes so XmlReader can read it from a
                // stream.
                var m_byte =System.Text.Encoding.UTF8.GetBytes(Properties.Resources.cadenaoriginal_TFD_1_1);
                var listMemoryStream = new MemoryStream(m_byte);

                XmlReader reader = XmlReader.Create(listMemoryStream);

                var xslCompiledTransform = new XslCompiledTransform();

                // Loaded with default XsltSettings, so document() and scripts are off for this
                // stylesheet.
                xslCompiledTransform.Load(reader);

                sw = new StringWriter();
                xslCompiledTransform.Transform(xml.CreateNavigator(), null, sw);

                resultado.Success = true;
                resultado.CadenaOriginal = sw.ToString();
                return resultado;
            } catch (Exception ex) {
                resultado.ErrorMessage = ex.EnvuelveException().Message;
                return resultado;
            } finally {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Copies the remaining stream content in 8192-byte chunks until Read returns 0; for 20000
        /// bytes that is 8192, 8192, then 3616.
        /// </summary>
        private static byte[] ReadFully(Stream stream) {
            var buffer = new byte[8192];
            using (var ms = new MemoryStream()) {
                int read;
                while ((read = stream.Read(buffer, 0, buffer.Length)) > 0) {
                    ms.Write(buffer, 0, read);
                }

                return ms.ToArray();
            }
        }
    }
}

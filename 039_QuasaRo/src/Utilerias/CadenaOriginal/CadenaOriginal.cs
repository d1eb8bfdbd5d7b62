/*
 * Produces text by running XML through XSLT stylesheets stored as embedded resources. Each method
 * serializes or takes XML, loads it into an XmlDocument, compiles the matching stylesheet, writes
 * the transform result into a StringWriter and returns its contents. The bool-returning instance
 * methods (GenerarCadenaV32, GenerarCadenaV33, GenerarCadenaTimbreFiscal10 and 11) call the
 * private or string-returning helpers and keep the outcome in Cadena, or the failure text in
 * MensajeError, instead of throwing. The static accounting methods and the string-returning
 * instance methods throw, and only the instance ones also record MensajeError. Every call loads
 * and compiles its stylesheet again, with nothing cached between calls.
 */
namespace QuasaRo.Utilerias.CadenaOriginal
{
    using System;
    using System.IO;
    using System.Reflection;
    using System.Xml;
    using System.Xml.Xsl;

    /// <summary>
    /// Holds the result of its last successful bool-returning call in Cadena and the last failure
    /// text in MensajeError. Neither is reset by a later call, so after a false return Cadena can
    /// still hold an earlier result.
    /// </summary>
    public class CadenaOriginal
    {
        /// <summary>
        /// Written only by the bool-returning Generar methods after a transform succeeds, and null
        /// until then.
        /// </summary>
        private string _cadena;
        /// <summary>
        /// Holds the latest error text. Success paths never clear it, so read it only after a false
        /// return or a caught exception.
        /// </summary>
        private string _mensajeError;

        public CadenaOriginal()
        {
        }

        #region INTERNALS

        public String Cadena => this._cadena;
        private void SetCadena(String value) => this._cadena = value;

        public String MensajeError => this._mensajeError;
        private void SetMensajeError(String value) => this._mensajeError = value;

        /// <summary>
        /// Returns the transform text for a complete voucher XML string, and any VersionCfd other
        /// than Cfdv32 selects the 3.3 stylesheet. On failure it sets MensajeError and throws a new
        /// plain Exception carrying only that message, so the caller never sees the original
        /// exception type or stack trace.
        /// </summary>
        public string GenerarCadenaCfd(VersionCfd versionCfd, string xmlCfd)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentCfd = new XmlDocument();
                // With no resolver, LoadXml does not fetch external resources such as DTDs that
                // the input refers to.
                xmlDocumentCfd.XmlResolver = null;
                xmlDocumentCfd.LoadXml(xmlCfd);

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                // The stylesheet bytes are read from the assembly's embedded resources and
                // compiled on every call, which is the costly step when many vouchers are
                // processed.
                xslTransform.Load(XmlReader.Create(versionCfd == VersionCfd.Cfdv32 ? new MemoryStream(EmbeddedResources.cadenaoriginal_3_2()) : new MemoryStream(EmbeddedResources.cadenaoriginal_3_3())));

                sw = new StringWriter();
                // No XsltArgumentList is passed, so any parameters the stylesheet declares take
                // their default values.
                xslTransform.Transform(xmlDocumentCfd.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);
                throw new Exception(this.MensajeError);
            }
            finally
            {
                // sw is still null if loading or compiling fails before it is created, so the
                // check keeps finally from throwing a NullReferenceException.
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Static, so it needs no instance and touches neither Cadena nor MensajeError; errors
        /// reach the caller only as a thrown Exception holding the wrapped message. This overload
        /// takes the V11 model, and C# chooses between it and the V13 overload by the argument's
        /// compile-time type.
        /// </summary>
        public static string GenerarCadenaContabilidadAuxiliarCuentas(QuasaRo.Contabilidad.V11.AuxiliarCtas.AuxiliarCtas auxiliarCtas)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                // The stylesheet works on whatever the model's own Serialize produces, so any
                // change to that serializer changes the resulting text.
                xmlDocumentAuxCta.LoadXml(auxiliarCtas.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_auxiliarctas())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                // Only the message of the wrapped exception is kept; the new Exception has no
                // inner exception.
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Same steps as the V11 overload, but bound to the V13 model type and the _13 auxiliarctas
        /// stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadAuxiliarCuentas(QuasaRo.Contabilidad.V13.AuxiliarCtas.AuxiliarCtas auxiliarCtas)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(auxiliarCtas.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_auxiliarctas_13())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Same pattern for the V11 RepAuxFol model, using the base auxiliarfolios stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadAuxiliarFolios(QuasaRo.Contabilidad.V11.AuxiliarFolios.RepAuxFol repAuxFol)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(repAuxFol.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_auxiliarfolios())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V13 RepAuxFol counterpart, using the auxiliarfolios_13 stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadAuxiliarFolios(QuasaRo.Contabilidad.V13.AuxiliarFolios.RepAuxFol repAuxFol)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(repAuxFol.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_auxiliarfolios_13())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V11 Balanza model with the base balanzadecomprobacion stylesheet; the local name
        /// xmlDocumentAuxCta is reused here, but it holds the Balanza document.
        /// </summary>
        public static string GenerarCadenaContabilidadBalanzaComprobacion(QuasaRo.Contabilidad.V11.BalanzaComprobacion.Balanza balanza)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(balanza.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_balanzadecomprobacion())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V13 Balanza counterpart with the _13 stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadBalanzaComprobacion(QuasaRo.Contabilidad.V13.BalanzaComprobacion.Balanza balanza)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(balanza.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_balanzadecomprobacion_13())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V11 Catalogo model with the base catalogodecuentas stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadCatalogoCuentas(QuasaRo.Contabilidad.V11.CatalogoCuentas.Catalogo catalogo)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(catalogo.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_catalogodecuentas())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V13 Catalogo counterpart with the _13 stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadCatalogoCuentas(QuasaRo.Contabilidad.V13.CatalogoCuentas.Catalogo catalogo)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(catalogo.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_catalogodecuentas_13())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V11 Polizas model with the base polizasperiodo stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadPolizasPeriodo(QuasaRo.Contabilidad.V11.PolizasPeriodo.Polizas poliza)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(poliza.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_polizasperiodo())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// V13 Polizas counterpart with the _13 stylesheet.
        /// </summary>
        public static string GenerarCadenaContabilidadPolizasPeriodo(QuasaRo.Contabilidad.V13.PolizasPeriodo.Polizas poliza)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentAuxCta = new XmlDocument();
                xmlDocumentAuxCta.LoadXml(poliza.Serialize());

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_contabilidad_polizasperiodo_13())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentAuxCta.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                throw new Exception(CGlobal.EnvuelveException(exc).Message);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Instance method for the Retenciones model. It returns the transform text and, like
        /// GenerarCadenaCfd, records MensajeError before throwing; it never sets Cadena.
        /// </summary>
        public string GenerarCadenaRetenciones(QuasaRo.Retenciones.Retenciones retencion)
        {
            StringWriter sw = null;

            try
            {
                XmlDocument xmlDocumentCfd = new XmlDocument();
                xmlDocumentCfd.LoadXml(retencion.Serialize("http://www.w3.org/2001/XMLSchema"));

                XslCompiledTransform xslTransform = new XslCompiledTransform();

                xslTransform.Load(XmlReader.Create(new MemoryStream(EmbeddedResources.cadenaoriginal_retenciones())));

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentCfd.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);
                throw new Exception(this.MensajeError);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Private helper behind the two timbre methods. Here the stylesheets are strings, so they
        /// are encoded to UTF-8 bytes before XmlReader reads them. Any VersionTfd other than Tfd10
        /// selects the _2 stylesheet.
        /// </summary>
        private string GenerarCadenaTfd(VersionTfd versionTfd, String xmlTfd)
        {
            StringWriter sw = null;

            try
            {

                XmlDocument xmlDocumentTfd = new XmlDocument();
                xmlDocumentTfd.LoadXml(xmlTfd);

                XmlReader xmlReaderStream = XmlReader.Create(new MemoryStream(System.Text.Encoding.UTF8.GetBytes(versionTfd == VersionTfd.Tfd10 ? EmbeddedResources.cadenaoriginal_timbrefiscaldigital() : EmbeddedResources.cadenaoriginal_timbrefiscaldigital_2())));

                XslCompiledTransform xslTransform = new XslCompiledTransform();
                xslTransform.Load(xmlReaderStream);

                sw = new StringWriter();
                xslTransform.Transform(xmlDocumentTfd.CreateNavigator(), null, sw);

                return sw.ToString();
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);
                throw new Exception(this.MensajeError);
            }
            finally
            {
                if (sw != null)
                    sw.Dispose();
            }
        }

        /// <summary>
        /// Serializes the Cfdv32 stamp, runs it through the Tfd10 stylesheet and stores the text in
        /// Cadena. The exception rethrown by GenerarCadenaTfd is caught here, and MensajeError is
        /// overwritten with the wrapped message of that rethrown exception, so the method returns
        /// false and never throws.
        /// </summary>
        public bool GenerarCadenaTimbreFiscal10(QuasaRo.Cfdv32.TimbreFiscalDigital tfd)
        {
            try
            {
                var xml = tfd.Serialize();

                this.SetCadena(this.GenerarCadenaTfd(VersionTfd.Tfd10, xml));

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);

                return false;
            }
        }

        /// <summary>
        /// Same flow for the Cfdv33 stamp model with VersionTfd.Tfd11, which selects the _2
        /// stylesheet.
        /// </summary>
        public bool GenerarCadenaTimbreFiscal11(QuasaRo.Cfdv33.TimbreFiscalDigital tfd)
        {
            try
            {
                var xml = tfd.Serialize();

                this.SetCadena(this.GenerarCadenaTfd(VersionTfd.Tfd11, xml));

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);

                return false;
            }
        }

        /// <summary>
        /// Serializes a 3.2 voucher and stores its transform text in Cadena, returning true. Any
        /// failure in serializing or transforming returns false with the reason in MensajeError.
        /// </summary>
        public bool GenerarCadenaV32(QuasaRo.Cfdv32.Comprobante cfdi)
        {
            try
            {
                var xml = cfdi.Serialize("http://www.w3.org/2001/XMLSchema");

                this.SetCadena(this.GenerarCadenaCfd(VersionCfd.Cfdv32, xml));

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);

                return false;
            }
        }

        /// <summary>
        /// The 3.3 counterpart. SetCadena runs only after GenerarCadenaCfd returns, so a failure
        /// leaves the previous Cadena in place.
        /// </summary>
        public bool GenerarCadenaV33(QuasaRo.Cfdv33.Comprobante cfdi)
        {
            try
            {
                var xml = cfdi.Serialize("http://www.w3.org/2001/XMLSchema");

                this.SetCadena(this.GenerarCadenaCfd(VersionCfd.Cfdv33, xml));

                return true;
            }
            catch (Exception exc)
            {
                this.SetMensajeError(CGlobal.EnvuelveException(exc).Message);

                return false;
            }
        }

        private static byte[] StreamToBytes(Stream input)
        {
            byte[] buffer = new byte[8192];

            using (MemoryStream ms = new MemoryStream())
            {
                int read;

                while ((read = input.Read(buffer, 0, buffer.Length)) > 0)
                {
                    ms.Write(buffer, 0, read);
                }

                return ms.ToArray();
            }
        }
        #endregion

        #region ENUMS

        /// <summary>
        /// Chooses the voucher stylesheet in GenerarCadenaCfd. Only Cfdv32 is tested for, so every
        /// other value, including an integer cast outside the enum, falls through to the 3.3
        /// stylesheet.
        /// </summary>
        public enum VersionCfd
        {
            Cfdv32,
            Cfdv33
        }

        /// <summary>
        /// Chooses the timbre stylesheet in GenerarCadenaTfd: Tfd10 picks the base resource and
        /// every other value picks the _2 one.
        /// </summary>
        public enum VersionTfd
        {
            Tfd10,
            Tfd11
        }

        #endregion
    }
}

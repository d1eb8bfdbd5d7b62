/*
 * Builds a CFDI version 3.2 invoice in memory, signs it and sends it to a stamping web service.
 * The numbered methods are meant to be called roughly in order. P01 to P05 fill the shared
 * Comprobante held in Cfd: general data, issuer, receiver, line items and taxes. P06 loads the
 * certificate into it, and P07 turns it into the original string, which is cached in
 * CadenaOriginalCfd. P08 seals that string with the private key and writes the seal back into Cfd.
 * P09 serializes the document, optionally validates it against the schema, stamps it, and reads
 * the stamped XML into ResumenCfdv32. The string-based overloads parse their text with the culture
 * set by the constructor and then delegate to the typed overloads.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Xml;
using QuasaRo.Cfdv32;
using QuasaRo.Complementos.Concepto.AcreditamientoIeps;
using QuasaRo.Complementos.Concepto.Iedu;
using QuasaRo.Complementos.Concepto.VentaVehiculos;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.Certificado;
using QuasaRo.Utilerias.Lector;
using QuasaRo.Utilerias.SelloDigital;
using QuasaRo.Utilerias.Validador;
using QuasaRo.WebServices.TimbradoCfdi;

namespace QuasaRo
{
    /// <summary>
    /// Stateful builder: one instance holds one Comprobante at a time, so a fresh instance, or a
    /// reset of Cfd, is needed per invoice. It is not meant to be shared across threads, because
    /// every step reads and writes the same fields.
    /// </summary>
    public class FachadaCfdv32
    {
        /// <summary>
        /// Cached original string produced by P07. P08 reuses it whenever it is already set.
        /// </summary>
        private string _mCadenaOriginalCfd;
        private Comprobante _mCfd;
        private string _mMensajeError;
        private string _mNombreArchivoXml;
        private string _mNombreArchivoZip;
        /// <summary>
        /// Decimal counts are read each time a value is added. Changing them affects only values
        /// added afterwards, never values already stored in Cfd.
        /// </summary>
        private int _mNumeroDecimalesEnDetalle;
        private int _mNumeroDecimalesEnImpuestos;
        private int _mNumeroDecimalesEnTotales;
        private RespuestaTFD _mRespuestaTfd;
        private ResumenCfdv32 _mResumenCfdv32;
        private string _mSelloDigitalCfd;

        /// <summary>
        /// Sets es-MX as both culture and UI culture of the calling thread, not just of this
        /// object. Every Convert.ToDecimal and Convert.ToDateTime in the string overloads therefore
        /// parses with that culture, as long as they run on the same thread. Other code on that
        /// thread is affected as well.
        /// </summary>
        public FachadaCfdv32()
        {
            CultureInfo usa = CultureInfo.CreateSpecificCulture("es-MX");
            Thread.CurrentThread.CurrentCulture = usa;
            Thread.CurrentThread.CurrentUICulture = usa;
            Cfd = new Comprobante();
            NumeroDecimalesEnTotales = 2;
            NumeroDecimalesEnDetalle = 2;
            NumeroDecimalesEnImpuestos = 2;
        }

        /// <summary>
        /// Written only by P07 on success. Its presence is how P08 decides whether it must call P07
        /// first.
        /// </summary>
        public string CadenaOriginalCfd
        {
            get { return _mCadenaOriginalCfd; }
            private set { _mCadenaOriginalCfd = value; }
        }

        /// <summary>
        /// Public setter: assigning a different Comprobante replaces everything built so far.
        /// CadenaOriginalCfd and SelloDigitalCfd keep their old values until P07 and P08 run again.
        /// </summary>
        public Comprobante Cfd
        {
            get { return _mCfd; }
            set { _mCfd = value; }
        }

        /// <summary>
        /// Holds the message from the most recent failing P06, P07 or P08 call. Successful calls
        /// never clear it, so it is only meaningful right after a false result.
        /// </summary>
        public string MensajeError
        {
            get { return _mMensajeError; }
            private set { _mMensajeError = value; }
        }

        /// <summary>
        /// Set by P01 from serie and folio. This class only stores the name; it never writes any
        /// file with it.
        /// </summary>
        public string NombreArchivoXml
        {
            get { return _mNombreArchivoXml; }
            set { _mNombreArchivoXml = value; }
        }

        public string NombreArchivoZip
        {
            get { return _mNombreArchivoZip; }
            set { _mNombreArchivoZip = value; }
        }

        public int NumeroDecimalesEnDetalle
        {
            get { return _mNumeroDecimalesEnDetalle; }
            set { _mNumeroDecimalesEnDetalle = value; }
        }

        public int NumeroDecimalesEnImpuestos
        {
            get { return _mNumeroDecimalesEnImpuestos; }
            set { _mNumeroDecimalesEnImpuestos = value; }
        }

        public int NumeroDecimalesEnTotales
        {
            get { return _mNumeroDecimalesEnTotales; }
            set { _mNumeroDecimalesEnTotales = value; }
        }

        /// <summary>
        /// Private setter, updated on every P09 attempt, including the early schema-validation
        /// failure. It therefore always reflects the last stamping attempt.
        /// </summary>
        public RespuestaTFD RespuestaTfd
        {
            get { return _mRespuestaTfd; }
            private set { _mRespuestaTfd = value; }
        }

        /// <summary>
        /// Only refreshed when stamping succeeds. After a failed P09 it still holds the summary of
        /// an earlier successful document, if any.
        /// </summary>
        public ResumenCfdv32 ResumenCfdv32
        {
            get { return _mResumenCfdv32; }
            set { _mResumenCfdv32 = value; }
        }

        public string SelloDigitalCfd
        {
            get { return _mSelloDigitalCfd; }
            private set { _mSelloDigitalCfd = value; }
        }

        /// <summary>
        /// Parses the addenda text first, so malformed XML throws before anything else changes. It
        /// then replaces Cfd with the comprobante loaded from xmlFile and overwrites any existing
        /// addenda content with this single element. The file is not rewritten: the result is only
        /// returned as a serialized string.
        /// </summary>
        public string AgregarAddenda(string xmlFile, string addendaXml)
        {
            try
            {
                var doc = new XmlDocument {InnerXml = addendaXml};
                var addenda = doc.DocumentElement;
                // Overwrites the instance's current Cfd. Any document built with P01 to P05 is
                // lost from this point on.
                Cfd = Comprobante.LoadFromFile(xmlFile);
                if (Cfd.Addenda == null) Cfd.Addenda = new ComprobanteAddenda();
                // Assigns a one-element array instead of appending, so calling this twice leaves
                // only the second addenda.
                Cfd.Addenda.Any = new[] {addenda};
                return Cfd.Serialize("cfdv32_7");
            }
            catch (Exception ex)
            {
                // Only the message survives: the new exception carries neither the original
                // exception type nor an inner exception, and its stack trace starts here.
                throw new Exception(ex.EnvuelveException().Message);
            }
        }


        /// <summary>
        /// Typed entry point for the header data and the first step of the sequence. It writes
        /// straight onto the existing Cfd, so repeated calls overwrite the header fields but leave
        /// emitter, receiver, items and taxes untouched.
        /// </summary>
        public void P01DatosGenerales(string serie, string folio, DateTime fecha, string formaDePago,
            string condicionesDePago, decimal subTotal, decimal descuento, string motivoDescuento, string tipoCambio,
            string moneda, decimal total, string tipoDeComprobante, string metodoDePago, string lugarExpedicion,
            string numCtaPago, string folioFiscalOrig, string serieFolioFiscalOrig, DateTime? fechaFolioFiscalOrig,
            decimal? montoFolioFiscalOrig)
        {
            // The name concatenates serie and folio, keeping only the parts ComprobarCampo
            // accepts. For example, serie "A" and folio "15" give "A15.xml" and "A15.zip". If
            // serie is rejected and folio "15" is kept, the names are "15.xml" and "15.zip".
            NombreArchivoXml = string.Format("{0}.xml",
                ((serie.ComprobarCampo() ? serie : string.Empty) + (folio.ComprobarCampo() ? folio : string.Empty)));
            NombreArchivoZip = string.Format("{0}.zip",
                ((serie.ComprobarCampo() ? serie : string.Empty) + (folio.ComprobarCampo() ? folio : string.Empty)));
            Cfd.version = "3.2";
            Cfd.serie = serie.GetSafeString();
            Cfd.folio = folio.GetSafeString();
            // Rebuilding the date keeps only whole seconds, so any milliseconds or ticks are
            // dropped. The resulting DateTime has Unspecified kind.
            Cfd.fecha = new DateTime(fecha.Year, fecha.Month, fecha.Day, fecha.Hour, fecha.Minute, fecha.Second);
            // A formaDePago rejected by ComprobarCampo is replaced by the literal "NO
            // IDENTIFICADO" instead of being left empty.
            Cfd.formaDePago = ((formaDePago.ComprobarCampo()) ? formaDePago.GetSafeString() : "NO IDENTIFICADO");
            Cfd.condicionesDePago = condicionesDePago.GetSafeString();
            Cfd.subTotal = subTotal.GetSafeDecimal(NumeroDecimalesEnTotales);
            Cfd.descuento = descuento.GetSafeDecimal(NumeroDecimalesEnTotales);
            // The discount is flagged as present, and its reason stored, only for a positive
            // amount. A zero or negative descuento leaves descuentoSpecified unset and ignores
            // motivoDescuento.
            if (Cfd.descuento > 0)
            {
                Cfd.descuentoSpecified = true;
                Cfd.motivoDescuento = motivoDescuento.GetSafeString();
            }
            Cfd.TipoCambio = tipoCambio.GetSafeString();
            Cfd.Moneda = moneda.GetSafeString();
            Cfd.total = total.GetSafeDecimal(NumeroDecimalesEnTotales);
            // Case-insensitive match. "ingreso" or "I" select ingreso, and "egreso" or "E" select
            // egreso. Anything else, including null, empty or "T", falls through to traslado.
            Cfd.tipoDeComprobante = string.Equals("ingreso", tipoDeComprobante, StringComparison.InvariantCultureIgnoreCase) || string.Equals("I", tipoDeComprobante, StringComparison.InvariantCultureIgnoreCase)
                    ? ComprobanteTipoDeComprobante.ingreso
                    : (string.Equals("egreso", tipoDeComprobante, StringComparison.InvariantCultureIgnoreCase) || string.Equals("E", tipoDeComprobante, StringComparison.InvariantCultureIgnoreCase)
                        ? ComprobanteTipoDeComprobante.egreso
                        : ComprobanteTipoDeComprobante.traslado);
            Cfd.metodoDePago = metodoDePago.GetSafeString();
            Cfd.LugarExpedicion = lugarExpedicion.GetSafeString();
            Cfd.NumCtaPago = numCtaPago.GetSafeString();
            Cfd.FolioFiscalOrig = folioFiscalOrig.GetSafeString();
            Cfd.SerieFolioFiscalOrig = serieFolioFiscalOrig.GetSafeString();
            // When no date is given, DateTime.Now only fills the non-nullable field. The Specified
            // flag is false, so under the XmlSerializer convention the attribute is left out.
            Cfd.FechaFolioFiscalOrig = fechaFolioFiscalOrig ?? DateTime.Now;
            Cfd.FechaFolioFiscalOrigSpecified = fechaFolioFiscalOrig != null;
            // Same pattern as the date: 0 is only a filler, and MontoFolioFiscalOrigSpecified
            // decides whether the amount is serialized.
            Cfd.MontoFolioFiscalOrig = montoFolioFiscalOrig ?? 0;
            Cfd.MontoFolioFiscalOrigSpecified = montoFolioFiscalOrig != null;
        }


        /// <summary>
        /// Text-based overload. fecha and fechaFolioFiscalOrig go through Convert.ToDateTime using
        /// the thread culture, which is es-MX after the constructor. The amounts go through the
        /// GetSafeDecimal string extension before the typed overload applies the total decimal
        /// count.
        /// </summary>
        public void P01DatosGenerales(string serie, string folio, string fecha, string formaDePago,
            string condicionesDePago, string subTotal, string descuento, string motivoDescuento, string tipoCambio,
            string moneda, string total, string tipoDeComprobante, string metodoDePago, string lugarExpedicion,
            string numCtaPago, string folioFiscalOrig, string serieFolioFiscalOrig, string fechaFolioFiscalOrig,
            string montoFolioFiscalOrig)
        {
            DateTime? dtFolioFiscalOrig = null;
            // A fechaFolioFiscalOrig rejected by ComprobarCampo stays null, which makes the typed
            // overload mark the date as not specified.
            if (fechaFolioFiscalOrig.ComprobarCampo())
            {
                dtFolioFiscalOrig = Convert.ToDateTime(fechaFolioFiscalOrig);
            }
            P01DatosGenerales(serie, folio, Convert.ToDateTime(fecha), formaDePago, condicionesDePago,
                subTotal.GetSafeDecimal(), descuento.GetSafeDecimal(), motivoDescuento, tipoCambio.GetSafeString(), moneda, total.GetSafeDecimal(),
                tipoDeComprobante, metodoDePago, lugarExpedicion, numCtaPago, folioFiscalOrig, serieFolioFiscalOrig,
                dtFolioFiscalOrig, montoFolioFiscalOrig.GetSafeDecimal(true));
        }

        /// <summary>
        /// Must run before P02EmisorDomicilioFiscal, P02EmisorExpedidoEn and
        /// P02EmisorRegimenFiscalAgregar, which do nothing while Emisor is null. It reuses an
        /// existing Emisor, so calling it again keeps the address and regimes.
        /// </summary>
        public void P02Emisor(string rfc, string nombre)
        {
            if (Cfd.Emisor == null) Cfd.Emisor = new ComprobanteEmisor();
            // The RFC is uppercased and only overwritten when ComprobarCampo accepts it, so a
            // rejected value keeps any earlier RFC. nombre, by contrast, is always overwritten.
            if (rfc.ComprobarCampo()) Cfd.Emisor.rfc = rfc.GetSafeString().ToUpper();
            Cfd.Emisor.nombre = nombre.GetSafeString();
        }

        /// <summary>
        /// Returns silently when P02Emisor has not run yet. Otherwise it replaces any previous
        /// fiscal address as a whole.
        /// </summary>
        public void P02EmisorDomicilioFiscal(string calle, string noExterior, string noInterior, string colonia,
            string localidad, string referencia, string municipio, string estado, string pais, string codigoPostal)
        {
            if (Cfd.Emisor == null) return;
            // The postal code goes through GetSafeCodigoPostal, while every other part goes
            // through GetSafeString.
            Cfd.Emisor.DomicilioFiscal = new t_UbicacionFiscal
            {
                calle = calle.GetSafeString(),
                noExterior = noExterior.GetSafeString(),
                noInterior = noInterior.GetSafeString(),
                colonia = colonia.GetSafeString(),
                localidad = localidad.GetSafeString(),
                referencia = referencia.GetSafeString(),
                municipio = municipio.GetSafeString(),
                estado = estado.GetSafeString(),
                pais = pais.GetSafeString(),
                codigoPostal = codigoPostal.GetSafeCodigoPostal()
            };
        }

        /// <summary>
        /// Same guard and whole-object replacement as the fiscal address, but stored as a
        /// t_Ubicacion in ExpedidoEn.
        /// </summary>
        public void P02EmisorExpedidoEn(string calle, string noExterior, string noInterior, string colonia,
            string localidad, string referencia, string municipio, string estado, string pais, string codigoPostal)
        {
            if (Cfd.Emisor == null) return;
            Cfd.Emisor.ExpedidoEn = new t_Ubicacion
            {
                calle = calle.GetSafeString(),
                noExterior = noExterior.GetSafeString(),
                noInterior = noInterior.GetSafeString(),
                colonia = colonia.GetSafeString(),
                localidad = localidad.GetSafeString(),
                referencia = referencia.GetSafeString(),
                municipio = municipio.GetSafeString(),
                estado = estado.GetSafeString(),
                pais = pais.GetSafeString(),
                codigoPostal = codigoPostal.GetSafeCodigoPostal()
            };
        }

        /// <summary>
        /// Appends one regime per call by copying the current array into a list and rebuilding it.
        /// Duplicates are not checked, so calling it twice with the same text yields two entries.
        /// </summary>
        public void P02EmisorRegimenFiscalAgregar(string regimen)
        {
            if (Cfd.Emisor == null) return;
            var listaRegimen = new List<ComprobanteEmisorRegimenFiscal>();
            if (Cfd.Emisor.RegimenFiscal != null) listaRegimen.AddRange(Cfd.Emisor.RegimenFiscal);
            listaRegimen.Add(new ComprobanteEmisorRegimenFiscal {Regimen = regimen.GetSafeString()});
            Cfd.Emisor.RegimenFiscal = listaRegimen.ToArray();
        }

        /// <summary>
        /// Mirrors P02Emisor for the receiver: it creates the node if absent and uppercases an
        /// accepted RFC. It must precede P03ReceptorDomicilio.
        /// </summary>
        public void P03Receptor(string rfc, string nombre)
        {
            if (Cfd.Receptor == null) Cfd.Receptor = new ComprobanteReceptor();
            if (rfc.ComprobarCampo()) Cfd.Receptor.rfc = rfc.GetSafeString().ToUpper();
            Cfd.Receptor.nombre = nombre.GetSafeString();
        }

        /// <summary>
        /// Ignored until P03Receptor has created the receiver. Unlike the issuer addresses, a
        /// rejected pais is replaced with "México".
        /// </summary>
        public void P03ReceptorDomicilio(string calle, string noExterior, string noInterior, string colonia,
            string localidad, string referencia, string municipio, string estado, string pais, string codigoPostal)
        {
            if (Cfd.Receptor == null) return;
            Cfd.Receptor.Domicilio = new t_Ubicacion
            {
                calle = calle.GetSafeString(),
                noExterior = noExterior.GetSafeString(),
                noInterior = noInterior.GetSafeString(),
                colonia = colonia.GetSafeString(),
                localidad = localidad.GetSafeString(),
                referencia = referencia.GetSafeString(),
                municipio = municipio.GetSafeString(),
                estado = estado.GetSafeString(),
                pais = (pais.ComprobarCampo()) ? pais.GetSafeString() : "México",
                codigoPostal = codigoPostal.GetSafeCodigoPostal()
            };
        }


        /// <summary>
        /// Adds one line item and hands it to FachadaIeps together with the tar value and the whole
        /// Cfd. When that helper runs, Cfd.Conceptos does not yet contain this item, because the
        /// array is only rebuilt afterwards.
        /// </summary>
        public void P04ConceptoAcreditamientoIepsAgregar(decimal cantidad, string unidad, string noIdentificacion,
            string descripcion, decimal valorUnitario, decimal importe, string tar)
        {
            // Every concept method copies the current array into a list, appends, and assigns a
            // new array. Earlier items keep their order and the new one goes last.
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = unidad.GetSafeString(),
                noIdentificacion = noIdentificacion.GetSafeString(),
                descripcion = descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            var ieps = new FachadaIeps();
            ieps.AgregarComplementoIeps(tar, concepto, Cfd);
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }


        /// <summary>
        /// Parses the amounts with Convert.ToDecimal under the thread culture. Text that cannot be
        /// parsed throws FormatException straight to the caller.
        /// </summary>
        public void P04ConceptoAcreditamientoIepsAgregar(string cantidad, string unidad, string noIdentificacion,
            string descripcion, string valorUnitario, string importe, string tar)
        {
            P04ConceptoAcreditamientoIepsAgregar(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), tar);
        }


        /// <summary>
        /// Plain line item. With esNomina true, the quantity, unit, identifier and description
        /// arguments are ignored and replaced by fixed values. valorUnitario and importe are still
        /// taken from the arguments.
        /// </summary>
        public void P04ConceptoAgregar(decimal cantidad, string unidad, string noIdentificacion, string descripcion,
            decimal valorUnitario, decimal importe, bool esNomina = false)
        {
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = esNomina ? 1 : cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = esNomina ? "No aplica" : unidad.GetSafeString(),
                noIdentificacion = esNomina ? null : noIdentificacion.GetSafeString(),
                descripcion = esNomina ? "Pago de nómina" : descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }


        /// <summary>
        /// Text overload. The optional esNomina is passed through unchanged, so the same fixed
        /// payroll values apply.
        /// </summary>
        public void P04ConceptoAgregar(string cantidad, string unidad, string noIdentificacion, string descripcion,
            string valorUnitario, string importe, bool esNomina = false)
        {
            P04ConceptoAgregar(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), esNomina);
        }

        /// <summary>
        /// Line item carrying a property tax account. The account number is stored as the only
        /// element of the item's Items array.
        /// </summary>
        public void P04ConceptoConCuentaPredial(decimal cantidad, string unidad, string noIdentificacion,
            string descripcion, decimal valorUnitario, decimal importe, string numeroCuentaPredial)
        {
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = unidad.GetSafeString(),
                noIdentificacion = noIdentificacion.GetSafeString(),
                descripcion = descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            var predial = new ComprobanteConceptoCuentaPredial
            {
                numero = numeroCuentaPredial.GetSafeString()
            };
            // Items is assigned, not appended, so each concept built here carries exactly one
            // predial entry.
            concepto.Items = new object[] {predial};
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }

        /// <summary>
        /// Converts the three amounts with the thread culture and delegates. numeroCuentaPredial is
        /// passed as given.
        /// </summary>
        public void P04ConceptoConCuentaPredial(string cantidad, string unidad, string noIdentificacion,
            string descripcion, string valorUnitario, string importe, string numeroCuentaPredial)
        {
            P04ConceptoConCuentaPredial(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), numeroCuentaPredial);
        }


        /// <summary>
        /// Line item with the education complement. FachadaIedu receives the student data, the new
        /// concept and the whole Cfd before the concept is appended to Conceptos.
        /// </summary>
        public void P04ConceptoIeduAgregar(decimal cantidad, string unidad, string noIdentificacion, string descripcion,
            decimal valorUnitario, decimal importe, string nombreAlumno, string curp,
            instEducativasNivelEducativo nivelEducativo, string autRvoe, string rfcPago)
        {
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = unidad.GetSafeString(),
                noIdentificacion = noIdentificacion.GetSafeString(),
                descripcion = descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            var iedu = new FachadaIedu();
            iedu.AgregarComplementoIedu(nombreAlumno, curp, nivelEducativo, autRvoe, rfcPago, concepto, Cfd);
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }

        /// <summary>
        /// Converts nivelEducativo with the GetSafeEnumParse extension. That is a different path
        /// from the all-text overload below, which matches fixed Spanish labels.
        /// </summary>
        public void P04ConceptoIeduAgregar(decimal cantidad, string unidad, string noIdentificacion, string descripcion,
            decimal valorUnitario, decimal importe, string nombreAlumno, string curp, string nivelEducativo,
            string autRvoe, string rfcPago)
        {
            var nivelEducativoEnum = nivelEducativo.GetSafeEnumParse<instEducativasNivelEducativo>();
            P04ConceptoIeduAgregar(cantidad, unidad, noIdentificacion, descripcion, valorUnitario, importe, nombreAlumno, curp,
                nivelEducativoEnum, autRvoe, rfcPago);
        }

        /// <summary>
        /// Maps the level by case-insensitive comparison with the displayed labels. For example,
        /// "primaria" becomes Primaria and "Bachillerato o su equivalente" becomes
        /// Bachilleratoosuequivalente. Any unmatched text, including null, falls back to Preescolar
        /// instead of failing.
        /// </summary>
        public void P04ConceptoIeduAgregar(string cantidad, string unidad, string noIdentificacion, string descripcion,
            string valorUnitario, string importe, string nombreAlumno, string curp, string nivelEducativo,
            string autRvoe, string rfcPago)
        {
            instEducativasNivelEducativo nivelEducativoEnum;
            if (string.Equals(nivelEducativo, "Preescolar", StringComparison.InvariantCultureIgnoreCase))
                nivelEducativoEnum = instEducativasNivelEducativo.Preescolar;
            else if (string.Equals(nivelEducativo, "Primaria", StringComparison.InvariantCultureIgnoreCase))
                nivelEducativoEnum = instEducativasNivelEducativo.Primaria;
            else if (string.Equals(nivelEducativo, "Secundaria", StringComparison.InvariantCultureIgnoreCase))
                nivelEducativoEnum = instEducativasNivelEducativo.Secundaria;
            else if (string.Equals(nivelEducativo, "Profesional técnico", StringComparison.InvariantCultureIgnoreCase))
                nivelEducativoEnum = instEducativasNivelEducativo.Profesionaltécnico;
            else if (string.Equals(nivelEducativo, "Bachillerato o su equivalente", StringComparison.InvariantCultureIgnoreCase))
                nivelEducativoEnum = instEducativasNivelEducativo.Bachilleratoosuequivalente;
            else
                nivelEducativoEnum = instEducativasNivelEducativo.Preescolar;

            // The amounts are parsed here. A bad number throws only after the level mapping, but
            // before any concept is added.
            P04ConceptoIeduAgregar(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), nombreAlumno, curp, nivelEducativoEnum, autRvoe,
                rfcPago);
        }

        /// <summary>
        /// Line item with customs data. The customs record is the item's only Items element, and
        /// the date is stored exactly as received.
        /// </summary>
        public void P04ConceptoInformacionAduanalAgregar(decimal cantidad, string unidad, string noIdentificacion,
            string descripcion, decimal valorUnitario, decimal importe, string aduanaNumero, DateTime aduanaFecha,
            string aduanaNombre)
        {
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = unidad.GetSafeString(),
                noIdentificacion = noIdentificacion.GetSafeString(),
                descripcion = descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            var aduana = new t_InformacionAduanera
            {
                numero = aduanaNumero.GetSafeString(),
                fecha = aduanaFecha,
                aduana = aduanaNombre.GetSafeString()
            };
            // Assigning a single-element array means one customs record per concept built by this
            // method.
            concepto.Items = new object[] {aduana};
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }

        /// <summary>
        /// aduanaFecha is parsed with Convert.ToDateTime under the thread culture, together with
        /// the three amounts.
        /// </summary>
        public void P04ConceptoInformacionAduanalAgregar(string cantidad, string unidad, string noIdentificacion,
            string descripcion, string valorUnitario, string importe, string aduanaNumero, string aduanaFecha,
            string aduanaNombre)
        {
            P04ConceptoInformacionAduanalAgregar(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), aduanaNumero, Convert.ToDateTime(aduanaFecha),
                aduanaNombre);
        }

        /// <summary>
        /// Line item with the vehicle sale complement. FachadaVentaVehiculo receives the vehicle
        /// key, niv, the new concept and the whole Cfd before the concept is appended.
        /// </summary>
        public void P04ConceptoVentaVehiculosAgregar(decimal cantidad, string unidad, string noIdentificacion,
            string descripcion, decimal valorUnitario, decimal importe, string claveVehicular, string niv)
        {
            var listaConcepto = new List<ComprobanteConcepto>();
            if (Cfd.Conceptos != null) listaConcepto.AddRange(Cfd.Conceptos);
            var concepto = new ComprobanteConcepto
            {
                cantidad = cantidad.GetSafeDecimal(NumeroDecimalesEnDetalle),
                unidad = unidad.GetSafeString(),
                noIdentificacion = noIdentificacion.GetSafeString(),
                descripcion = descripcion.GetSafeString(),
                valorUnitario = valorUnitario.GetSafeDecimal(NumeroDecimalesEnDetalle),
                importe = importe.GetSafeDecimal(NumeroDecimalesEnDetalle)
            };
            var vehiculo = new FachadaVentaVehiculo();
            vehiculo.AgregarComplemento(claveVehicular, niv, concepto, Cfd);
            listaConcepto.Add(concepto);
            Cfd.Conceptos = listaConcepto.ToArray();
        }

        /// <summary>
        /// Converts the amounts with the thread culture and delegates. The vehicle key and niv are
        /// passed as given.
        /// </summary>
        public void P04ConceptoVentaVehiculosAgregar(string cantidad, string unidad, string noIdentificacion,
            string descripcion, string valorUnitario, string importe, string claveVehicular, string niv)
        {
            P04ConceptoVentaVehiculosAgregar(Convert.ToDecimal(cantidad), unidad, noIdentificacion, descripcion,
                Convert.ToDecimal(valorUnitario), Convert.ToDecimal(importe), claveVehicular, niv);
        }

        /// <summary>
        /// Keeps at most one ISR withholding. A new call either adds the entry or adds its amount
        /// to the existing one. The total is then recomputed from all withholdings, IVA included.
        /// </summary>
        public void P05ImpuestosRetencionIsr(decimal importe)
        {
            if (Cfd.Impuestos == null) Cfd.Impuestos = new ComprobanteImpuestos();

            var listaRetenciones = new List<ComprobanteImpuestosRetencion>();
            if (Cfd.Impuestos.Retenciones != null) listaRetenciones.AddRange(Cfd.Impuestos.Retenciones);
            var retencion = new ComprobanteImpuestosRetencion
            {
                importe = importe.GetSafeDecimal(NumeroDecimalesEnImpuestos),
                impuesto = ComprobanteImpuestosRetencionImpuesto.ISR
            };
            // Example: P05ImpuestosRetencionIsr(100) followed by P05ImpuestosRetencionIsr(50)
            // leaves a single ISR entry of 150. After a 16 IVA withholding,
            // totalImpuestosRetenidos becomes 166.
            var isrRetenido = listaRetenciones.FirstOrDefault(i => i.impuesto == ComprobanteImpuestosRetencionImpuesto.ISR);
            if (isrRetenido == null)
            {
                listaRetenciones.Add(retencion);
            }
            else
            {
                // On a merge, the raw argument is added to the stored amount, without the
                // GetSafeDecimal step applied to a new entry.
                isrRetenido.importe += importe;
            }
            Cfd.Impuestos.Retenciones = listaRetenciones.ToArray();

            // The total is summed from every entry, never accumulated, so it always matches the
            // array just assigned.
            Cfd.Impuestos.totalImpuestosRetenidos =
                listaRetenciones.Sum(i => i.importe).GetSafeDecimal(NumeroDecimalesEnImpuestos);
            Cfd.Impuestos.totalImpuestosRetenidosSpecified = true;
        }

        public void P05ImpuestosRetencionIsr(string importe)
        {
            P05ImpuestosRetencionIsr(Convert.ToDecimal(importe));
        }

        /// <summary>
        /// Same merge rule as the ISR withholding, keyed on IVA. The shared total covers both
        /// taxes.
        /// </summary>
        public void P05ImpuestosRetencionIva(decimal importe)
        {
            if (Cfd.Impuestos == null) Cfd.Impuestos = new ComprobanteImpuestos();

            var listaRetenciones = new List<ComprobanteImpuestosRetencion>();
            if (Cfd.Impuestos.Retenciones != null) listaRetenciones.AddRange(Cfd.Impuestos.Retenciones);
            var retencion = new ComprobanteImpuestosRetencion
            {
                importe = importe.GetSafeDecimal(NumeroDecimalesEnImpuestos),
                impuesto = ComprobanteImpuestosRetencionImpuesto.IVA
            };
            var ivaRetenido = listaRetenciones.FirstOrDefault(i => i.impuesto == ComprobanteImpuestosRetencionImpuesto.IVA);
            if (ivaRetenido == null)
            {
                listaRetenciones.Add(retencion);
            }
            else
            {
                ivaRetenido.importe += importe;
            }
            Cfd.Impuestos.Retenciones = listaRetenciones.ToArray();

            Cfd.Impuestos.totalImpuestosRetenidos =
                listaRetenciones.Sum(i => i.importe).GetSafeDecimal(NumeroDecimalesEnImpuestos);
            Cfd.Impuestos.totalImpuestosRetenidosSpecified = true;
        }

        public void P05ImpuestosRetencionIva(string importe)
        {
            P05ImpuestosRetencionIva(Convert.ToDecimal(importe));
        }

        /// <summary>
        /// Transfers merge on the pair of tax and rate, so different rates stay separate entries.
        /// The rate goes through GetSafeDecimal before both the comparison and the stored value, so
        /// equal normalized rates match.
        /// </summary>
        public void P05ImpuestosTrasladoIeps(decimal tasa, decimal importe)
        {
            if (Cfd.Impuestos == null) Cfd.Impuestos = new ComprobanteImpuestos();

            var listaTraslados = new List<ComprobanteImpuestosTraslado>();
            if (Cfd.Impuestos.Traslados != null) listaTraslados.AddRange(Cfd.Impuestos.Traslados);
            tasa = tasa.GetSafeDecimal(NumeroDecimalesEnImpuestos);
            var traslado = new ComprobanteImpuestosTraslado
            {
                impuesto = ComprobanteImpuestosTrasladoImpuesto.IEPS,
                tasa = tasa,
                importe = importe.GetSafeDecimal(NumeroDecimalesEnImpuestos)
            };
            // Example: IEPS at 8 with 80, then IEPS at 8 with 20, gives one entry of 100. IEPS at
            // 8 and then at 25 give two entries.
            var iepsTrasladado = listaTraslados.FirstOrDefault(t => t.impuesto == ComprobanteImpuestosTrasladoImpuesto.IEPS && t.tasa == tasa);
            if (iepsTrasladado == null)
            {
                listaTraslados.Add(traslado);
            }
            else
            {
                iepsTrasladado.importe += importe;
            }
            Cfd.Impuestos.Traslados = listaTraslados.ToArray();

            // Recomputed from all transfers, IVA and IEPS alike, after every call.
            Cfd.Impuestos.totalImpuestosTrasladados =
                listaTraslados.Sum(t => t.importe).GetSafeDecimal(NumeroDecimalesEnImpuestos);
            Cfd.Impuestos.totalImpuestosTrasladadosSpecified = true;
        }

        public void P05ImpuestosTrasladoIeps(string tasa, string importe)
        {
            P05ImpuestosTrasladoIeps(Convert.ToDecimal(tasa), Convert.ToDecimal(importe));
        }

        /// <summary>
        /// Same logic as the IEPS transfer. For example, IVA at 16 with 160, then IVA at 16 with
        /// 40, merge into 200, while IVA at 0 would get its own entry.
        /// </summary>
        public void P05ImpuestosTrasladoIva(decimal tasa, decimal importe)
        {
            if (Cfd.Impuestos == null) Cfd.Impuestos = new ComprobanteImpuestos();

            var listaTraslados = new List<ComprobanteImpuestosTraslado>();
            if (Cfd.Impuestos.Traslados != null) listaTraslados.AddRange(Cfd.Impuestos.Traslados);
            tasa = tasa.GetSafeDecimal(NumeroDecimalesEnImpuestos);
            var traslado = new ComprobanteImpuestosTraslado
            {
                impuesto = ComprobanteImpuestosTrasladoImpuesto.IVA,
                tasa = tasa,
                importe = importe.GetSafeDecimal(NumeroDecimalesEnImpuestos)
            };
            var ivaTrasladado = listaTraslados.FirstOrDefault(t => t.impuesto == ComprobanteImpuestosTrasladoImpuesto.IVA && t.tasa == tasa);
            if (ivaTrasladado == null)
            {
                listaTraslados.Add(traslado);
            }
            else
            {
                ivaTrasladado.importe += importe;
            }
            Cfd.Impuestos.Traslados = listaTraslados.ToArray();

            Cfd.Impuestos.totalImpuestosTrasladados =
                listaTraslados.Sum(t => t.importe).GetSafeDecimal(NumeroDecimalesEnImpuestos);
            Cfd.Impuestos.totalImpuestosTrasladadosSpecified = true;
        }

        public void P05ImpuestosTrasladoIva(string tasa, string importe)
        {
            P05ImpuestosTrasladoIva(Convert.ToDecimal(tasa), Convert.ToDecimal(importe));
        }

        /// <summary>
        /// Reads the certificate bytes, then copies its base64 content and serial number into Cfd
        /// whether or not reading succeeded. On failure it also records the reader's message in
        /// MensajeError.
        /// </summary>
        public bool P06DatosGenerales(byte[] certificado)
        {
            var cert = new Certificado();
            bool resultado = cert.LeerCertificado(certificado);
            Cfd.certificado = cert.CertificadoBase64;
            Cfd.noCertificado = cert.Serie;
            if (resultado)
            {
                return true;
            }
            MensajeError = cert.MensajeError;
            return false;
        }

        /// <summary>
        /// File.ReadAllBytes runs outside any try block, so a missing or unreadable file throws
        /// instead of returning false.
        /// </summary>
        public bool P06DatosGenerales(string rutaCertificado)
        {
            return P06DatosGenerales(System.IO.File.ReadAllBytes(rutaCertificado));
        }

        /// <summary>
        /// Produces the original string for the current Cfd and caches it in CadenaOriginalCfd.
        /// Exceptions are turned into false plus MensajeError. Cfd itself may be changed here,
        /// because a missing Impuestos node is added.
        /// </summary>
        public bool P07GenerarCadenaOriginal()
        {
            try
            {
                var cadenaOriginal = new CadenaOriginal();
                // A document without taxes still gets an Impuestos node. By default both totals
                // are 0 and marked as specified, so they are serialized.
                if (Cfd.Impuestos == null)
                {
                    var agregarImpuestos = true;
                    if (Cfd.Complemento != null && Cfd.Complemento.Any != null && Cfd.Complemento.Any.Length > 0)
                    {
                        foreach (var xmlElement in Cfd.Complemento.Any)
                        {
                            // Case-insensitive search of the complement elements by local name. A
                            // single PFintegranteCoordinado element is enough to suppress the zero
                            // totals.
                            if (string.Equals(xmlElement.LocalName, "PFintegranteCoordinado", StringComparison.InvariantCultureIgnoreCase))
                            {
                                agregarImpuestos = false;
                            }
                        }
                    }
                    Cfd.Impuestos = new ComprobanteImpuestos
                    {
                        totalImpuestosRetenidos = 0,
                        totalImpuestosRetenidosSpecified = true,
                        totalImpuestosTrasladados = 0,
                        totalImpuestosTrasladadosSpecified = true
                    };
                    // In that case the node still exists but both totals are left unspecified, so
                    // neither attribute is serialized.
                    if (!agregarImpuestos)
                    {
                        Cfd.Impuestos.totalImpuestosRetenidosSpecified = false;
                        Cfd.Impuestos.totalImpuestosTrasladadosSpecified = false;
                    }
                }
                if (cadenaOriginal.GenerarCadenaV32(Cfd))
                {
                    CadenaOriginalCfd = cadenaOriginal.Cadena;
                    return true;
                }
                MensajeError = cadenaOriginal.MensajeError;
                return false;
            }
            catch (Exception ex)
            {
                MensajeError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Signs the cached original string with SHA-1 and the given key and password. On success
        /// the seal is stored both in SelloDigitalCfd and in Cfd.sello.
        /// </summary>
        public bool P08GenerarSelloDigital(byte[] keyFile, string passwordKey)
        {
            try
            {
                // P07 only runs here when no original string has been cached yet. After any change
                // to Cfd following an earlier P07, P07 must be called again, or the old string is
                // what gets signed.
                if (!CadenaOriginalCfd.ComprobarCampo())
                {
                    if (!P07GenerarCadenaOriginal()) return false;
                }
                var selloDigital = new SelloDigital();
                if (selloDigital.GenerarSelloDigitalSHA1(keyFile, passwordKey, CadenaOriginalCfd))
                {
                    SelloDigitalCfd = selloDigital.Sello;
                    Cfd.sello = selloDigital.Sello;
                    return true;
                }
                MensajeError = selloDigital.MensajeError;
                return false;
            }
            catch (Exception ex)
            {
                MensajeError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The key file is read before the try block of the byte overload, so a missing file throws
        /// instead of returning false.
        /// </summary>
        public bool P08GenerarSelloDigital(string rutaKey, string passwordKey)
        {
            return P08GenerarSelloDigital(System.IO.File.ReadAllBytes(rutaKey), passwordKey);
        }

        /// <summary>
        /// Stamps the instance's current Cfd, which should already carry the certificate and the
        /// seal from P06 and P08.
        /// </summary>
        public RespuestaTFD P09TimbrarDocumento(bool esPrueba, bool validacionPrevia, string key)
        {
            try
            {
                return P09TimbrarDocumento(Cfd, esPrueba, validacionPrevia, key);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.EnvuelveException().Message);
            }
        }

        /// <summary>
        /// Works on the given comprobante, which need not be this.Cfd. Only RespuestaTfd and
        /// ResumenCfdv32 on this instance are updated.
        /// </summary>
        public RespuestaTFD P09TimbrarDocumento(Comprobante cfd, bool esPrueba, bool validacionPrevia, string key)
        {
            try
            {
                var comprobanteBytes = cfd.SerializeBytes("cfdv32_7");
                // When requested, the serialized bytes are checked against the 3.2 schema first. A
                // failure returns an unsuccessful response without contacting the stamping
                // service.
                if (validacionPrevia)
                {
                    var ve = new ValidaEsquema();
                    if (!ve.Validar(comprobanteBytes, true, "3.2"))
                    {
                        RespuestaTfd = new RespuestaTFD {OperacionExitosa = false, MensajeError = ve.MensajeError};
                        return RespuestaTfd;
                    }
                }
                var ts = new WsTimbrado();
                RespuestaTfd = ts.Timbrar32(comprobanteBytes, esPrueba, key);
                // Only a successful response is parsed. The XmlFile returned by the service is
                // read into the summary.
                if (RespuestaTfd.OperacionExitosa)
                {
                    var lector = new LectorCfdv32();
                    ResumenCfdv32 = lector.LeerXml(RespuestaTfd.XmlFile);
                }
                return RespuestaTfd;
            }
            catch (Exception ex)
            {
                // As in AgregarAddenda, only the message is kept in the rethrown exception.
                throw new Exception(ex.EnvuelveException().Message);
            }
        }

        /// <summary>
        /// Sends the file's bytes exactly as stored, without loading them into Cfd. This instance's
        /// Comprobante is neither used nor changed.
        /// </summary>
        public RespuestaTFD P09TimbrarDocumento(string rutaXml, bool esPrueba, bool validacionPrevia, string key)
        {
            try
            {
                // The existence check gives a clear message, but it is rewrapped by the catch
                // below like any other error.
                if (!System.IO.File.Exists(rutaXml)) throw new Exception("No se encuentra el archivo: " + rutaXml);
                var comprobanteBytes = System.IO.File.ReadAllBytes(rutaXml);
                if (validacionPrevia)
                {
                    var ve = new ValidaEsquema();
                    if (!ve.Validar(comprobanteBytes, true, "3.2"))
                    {
                        RespuestaTfd = new RespuestaTFD {OperacionExitosa = false, MensajeError = ve.MensajeError};
                        return RespuestaTfd;
                    }
                }
                var ts = new WsTimbrado();
                RespuestaTfd = ts.Timbrar32(comprobanteBytes, esPrueba, key);
                if (RespuestaTfd.OperacionExitosa)
                {
                    var lector = new LectorCfdv32();
                    ResumenCfdv32 = lector.LeerXml(RespuestaTfd.XmlFile);
                }
                return RespuestaTfd;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.EnvuelveException().Message);
            }
        }
    }
}

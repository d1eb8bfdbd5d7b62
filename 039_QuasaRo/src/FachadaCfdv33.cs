using System;
using System.Globalization;
using System.IO;
using System.Threading;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using QuasaRo.Cfdv33;
using QuasaRo.Complementos.Concepto.AcreditamientoIeps;
using QuasaRo.Complementos.Concepto.Iedu;
using QuasaRo.Complementos.Concepto.VentaVehiculos;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.Certificado;
using QuasaRo.Utilerias.Lector;
using QuasaRo.Utilerias.SelloDigital;
using QuasaRo.Utilerias.Validador;
using QuasaRo.WebServices.TimbradoCfdi;
using QuasaRo.WebServices.TimbradoCfdi.v33;
using cfdv33 = QuasaRo.Cfdv33;
using wsc33 = QuasaRo.WebServices.TimbradoCfdi.v33;

namespace QuasaRo
{
	/// <summary>
	/// Fachada para la elaboración del Cfdi versión 3.3.
	/// </summary>
	public partial class FachadaCfdv33
	{
		#region [Variables privadas & constructores]

		private byte[] _cerFile;
		private byte[] _keyFile;
		private string _passwordKey;
		private string _cadenaOriginal;
		private Comprobante _cfd;
		private string _mensajeError;
		private string _nombreArchivo;
		private string _nombreArchivoZip;
		private string _csdBase64;
		private string _csdSerie;
		private int _numeroDecimalesEnDetalle;
		private int _numeroDecimalesEnImpuestos;
		private int _numeroDecimalesEnTotales;
		private RespuestaCancelacion _respuestaCancelacion;
		private RespuestaTFD _respuestaTimbrado;
		private ResumenCfdv33 _resumen;

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <remarks>
		/// Se establece la cultura de español mexicano "es-MX" en el thread actual
		/// y se inicializa un nuevo objeto Comprobante,
		/// además de los ajustes a la representación impresa.
		/// </remarks>
		public FachadaCfdv33()
		{
			// Setting the culture to es-MX on the calling thread changes number and date parsing
			// for everything else that runs on that thread, including the Convert.ToDateTime and
			// Convert.ToDecimal calls in the string overloads. Input strings are read with Mexican
			// conventions, so "1,234.50" is read as one thousand two hundred thirty-four and a
			// half.
			var cultura = CultureInfo.CreateSpecificCulture("es-MX");
			Thread.CurrentThread.CurrentCulture = cultura;
			Thread.CurrentThread.CurrentUICulture = cultura;
			this.Cfd = new Comprobante();
			// The three decimal settings start at 2 so a facade that never calls P00Setup still
			// rounds line items to two places.
			this.NumeroDecimalesEnTotales = 2;
			this.NumeroDecimalesEnDetalle = 2;
			this.NumeroDecimalesEnImpuestos = 2;
		}

		#endregion

		#region [Propiedades públicas]

		/// <summary>
		/// Cadena original calculada del Cfdi.
		/// </summary>
		public string CadenaOriginalCfd
		{
			get { return this._cadenaOriginal; }
		}

		private void Set(string value)
		{
			this._cadenaOriginal = value;
		}

		/// <summary>
		/// Información del comprobante CFDI.
		/// </summary>
		public Comprobante Cfd
		{
			get { return this._cfd; }
			set { this._cfd = value; }
		}

		/// <summary>
		/// Último mensaje de error ocurrido.
		/// </summary>
		public string MensajeError
		{
			get { return this._mensajeError; }
		}

		private void SetMensajeError(string value)
		{
			this._mensajeError = value;
		}

		/// <summary>
		/// Nombre del archivo generado o procesado.
		/// </summary>
		public string NombreArchivoXml
		{
			get { return this._nombreArchivo; }
			set { this._nombreArchivo = value; }
		}

		/// <summary>
		/// Nombre del archivo zip que contiene todos los archivos.
		/// </summary>
		public string NombreArchivoZip
		{
			get { return this._nombreArchivoZip; }
			set { this._nombreArchivoZip = value; }
		}

		/// <summary>
		/// Certificado usado para generar el CFDI, en base 64.
		/// </summary>
		public string CsdBase64
		{
			get { return this._csdBase64; }
		}
		
		private void SetCsdBase64(string value)
		{
			this._csdBase64 = value;
		}

		/// <summary>
		/// Número de serie del certificado usado para generar el CFDI.
		/// </summary>
		public string CsdSerie
		{
			get { return this._csdSerie; }
		}
		
		private void SetCsdSerie(string value)
		{
			this._csdSerie = value;
		}

		/// <summary>
		/// Mostrar los decimales en el detalle de la representación impresa.
		/// </summary>
		public int NumeroDecimalesEnDetalle
		{
			get { return this._numeroDecimalesEnDetalle; }
			set { this._numeroDecimalesEnDetalle = value; }
		}


		/// <summary>
		/// Mostrar los decimales en los impuestos de la representación impresa.
		/// </summary>
		public int NumeroDecimalesEnImpuestos
		{
			get { return this._numeroDecimalesEnImpuestos; }
			set { this._numeroDecimalesEnImpuestos = value; }
		}

		/// <summary>
		/// Mostrar los decimales en los totales de la representación impresa.
		/// </summary>
		public int NumeroDecimalesEnTotales
		{
			get { return this._numeroDecimalesEnTotales; }
			set { this._numeroDecimalesEnTotales = value; }
		}

		/// <summary>
		/// Respuesta en cancelación al PAC.
		/// </summary>
		public RespuestaCancelacion RespuestaCancelacion
		{
			get { return this._respuestaCancelacion; }
		}
		
		private void Set(RespuestaCancelacion value)
		{
			this._respuestaCancelacion = value;
		}

		/// <summary>
		/// Respuesta de timbrado al PAC.
		/// </summary>
		public RespuestaTFD RespuestaTfd
		{
			get { return this._respuestaTimbrado; }
		}
		
		private void Set(RespuestaTFD value)
		{
			this._respuestaTimbrado = value;
		}

		/// <summary>
		/// Contiene la información del xml timbrado por el PAC que ha sido procesado.
		/// </summary>
		/// <remarks>
		/// Después de haber usado el método: <see cref="P09TimbrarDocumento"/> se asigna automáticamente
		/// la información del objeto en esta propiedad.
		/// Pero de igual manera se puede capturar la información de cualquier xml
		/// usando el método <see cref="LectorCfdv33.LeerXml"/>.
		/// </remarks>
		public ResumenCfdv33 ResumenCfdv33
		{
			get { return this._resumen; }
			set { this._resumen = value; }
		}

		#endregion

		#region [Proceso]

		#region [Fase 0: Opcional]

		/// <summary>
		/// Paso opcional para indicar la configuración del emisor y la forma en que se integrarán los datos del Cfdi.
		/// </summary>
		/// <param name="numeroDecimalesEnTotales">Éste número indica el número de decimales que se tomarán en cuenta en los totales.</param>
		/// <param name="numeroDecimalesEnDetalle">Éste número indica el número de decimales que se tomarán en cuenta en los detalles.</param>
		/// <param name="numeroDecimalesEnImpuestos">Éste número indica el número de decimales que se tomarán en cuenta en los impuestos.</param>
		/// <param name="cerFile">El archivo .cer leido como bytes</param>
		/// <param name="keyFile">El archivo .key leido como bytes</param>
		/// <param name="passwordKey">El passord del archivo .key</param>
		public void P00Setup(int numeroDecimalesEnTotales, int numeroDecimalesEnDetalle, int numeroDecimalesEnImpuestos, Byte[] cerFile, Byte[] keyFile, string passwordKey)
		{
			this.NumeroDecimalesEnTotales = numeroDecimalesEnTotales;
			this.NumeroDecimalesEnDetalle = numeroDecimalesEnDetalle;
			this.NumeroDecimalesEnImpuestos = numeroDecimalesEnImpuestos;
			this._cerFile = cerFile;
			this._keyFile = keyFile;
			this._passwordKey = passwordKey;

			// The certificate is read before the key pair is checked, so a malformed .cer fails
			// with the certificate reader's message and never reaches the pair check.
			var c0 = new Certificado();
			if (c0.LeerCertificado(this._cerFile) == false)
				throw new Exception(c0.MensajeError);
			// An e.firma certificate parses like a seal certificate, so the type has to be checked
			// explicitly. Signing with it would produce a seal that does not match the CSD
			// expected for invoices.
			if (c0.TipoCertificado == TipoCertificado.Fiel)
				throw new Exception("Se detectó un archivo FIEl (e.firma) en el lugar de un CSD (sello digital).");
			// CsdSerie and CsdBase64 are set before the key pair is checked. If ValidarPareja then
			// throws, these properties still hold the values from this certificate.
			SetCsdSerie(c0.Serie);
			SetCsdBase64(c0.CertificadoBase64);

			var s1 = new SelloDigital();
			// The key and password are kept in fields before this check runs. A mismatched pair
			// throws here, but the rejected key stays stored and P08 would still try to use it.
			if (s1.ValidarPareja(cerFile, keyFile, passwordKey) == false)
				throw new Exception(s1.MensajeError);
		}

		/// <summary>
		/// Paso opcional para indicar la configuración del emisor y la forma en que se integrarán los datos del Cfdi.
		/// </summary>
		/// <param name="numeroDecimalesEnTotales">Éste número indica el número de decimales que se tomarán en cuenta en los totales.</param>
		/// <param name="numeroDecimalesEnDetalle">Éste número indica el número de decimales que se tomarán en cuenta en los detalles.</param>
		/// <param name="numeroDecimalesEnImpuestos">Éste número indica el número de decimales que se tomarán en cuenta en los impuestos.</param>
		/// <param name="cerFile">El archivo .cer leido como bytes</param>
		/// <param name="keyFile">El archivo .key leido como bytes</param>
		/// <param name="passwordKey">El passord del archivo .key</param>
		public void P00Setup(int numeroDecimalesEnTotales, int numeroDecimalesEnDetalle, int numeroDecimalesEnImpuestos, string cerFile, string keyFile, string passwordKey)
		{
			// Both paths are checked before either file is read, so a missing .key is reported by
			// name instead of surfacing as an IOException from ReadAllBytes.
			if (File.Exists(cerFile) == false)
				throw new Exception("El archivo de certificado indicado \"" + cerFile + "\" no existe.");
			if (File.Exists(keyFile) == false)
				throw new Exception("El archivo del sello digital indicado \"" + keyFile + "\" no existe.");
			P00Setup(numeroDecimalesEnTotales, numeroDecimalesEnDetalle, numeroDecimalesEnImpuestos, File.ReadAllBytes(cerFile), File.ReadAllBytes(keyFile), passwordKey);
		}
		#endregion [Fase 0: Opcional]

		#region [Fase 1: Obligatoria]

		/// <summary>
		/// Paso obligatorio: para establecer los datos del comprobante.
		/// </summary>
		/// <param name="serie">El valor de la serie a integrar</param>
		/// <param name="folio">El valor del folio a integrar</param>
		/// <param name="fecha">La fecha de expedición.</param>
		/// <param name="formaPago">Exclusivo cuando no es un comprobante de egreso, indica el método de pago.</param>
		/// <param name="condicionesDePago">Las condificiones de pago.</param>
		/// <param name="subTotal">La suma de importes del comprobante.</param>
		/// <param name="descuento">El descuento aplicado al comprobante.</param>
		/// <param name="moneda">La moneda a usar.</param>
		/// <param name="tipoCambio">El tipo de cambio calculado.</param>
		/// <param name="total">La suma de importes, descuentos, retenciones, impuestos del comprobante </param>
		/// <param name="tipoDeComprobante">El tipo del comprobante ('I', 'E', 'T' y soontros.</param>
		/// <param name="metodoPago">Exclusivo cuando es un comprobante tipo ingreso (I), indica el tipo de método de pago</param>
		/// <param name="lugarExpedicion">La ubicación de expedición del documento.</param>
		/// <param name="confirmacion">El código de confirmación otorgado por el PAC.</param>
		public void P01DatosGenerales(
			string serie,
			string folio,
			DateTime fecha,
			string formaPago,
			string condicionesDePago,
			decimal subTotal,
			decimal? descuento,
			string moneda,
			decimal? tipoCambio,
			decimal total,
			c_TipoDeComprobante tipoDeComprobante,
			c_MetodoPago? metodoPago,
			string lugarExpedicion,
			string confirmacion)
		{
			// Serie and folio are concatenated with no separator, and an empty part is dropped.
			// For example, serie "A" with folio "15" gives cfdi_A15.xml, and with no serie and no
			// folio the name is cfdi_.xml.
			this.NombreArchivoXml = string.Format("cfdi_{0}.xml", ((serie.ComprobarCampo() ? serie : string.Empty) + (folio.ComprobarCampo() ? folio : string.Empty)));
			this.NombreArchivoZip = string.Format("cfdi_{0}.zip", ((serie.ComprobarCampo() ? serie : string.Empty) + (folio.ComprobarCampo() ? folio : string.Empty)));

			this.Cfd.Serie = serie.GetSafeString();
			this.Cfd.Folio = folio.GetSafeString();
			// The date is rebuilt from its components to drop the milliseconds, because the stamp
			// format carries whole seconds only. The Kind of the input is also lost, so the result
			// is always Unspecified.
			this.Cfd.Fecha = new DateTime(fecha.Year, fecha.Month, fecha.Day, fecha.Hour, fecha.Minute, fecha.Second);
			// A null formaPago stores "99" but marks the attribute as not specified, so the
			// attribute is left out of the serialized document even though the property holds a
			// value.
			this.Cfd.FormaPago = formaPago ?? "99";
			this.Cfd.FormaPagoSpecified = formaPago != null;
			this.Cfd.CondicionesDePago = condicionesDePago.GetSafeString();
			// Payment receipts (type P) always carry SubTotal 0 and Total 0, whatever the caller
			// passes.
			this.Cfd.SubTotal = (tipoDeComprobante == c_TipoDeComprobante.P) ? 0 : subTotal.GetSafeDecimal(2);
			this.Cfd.Descuento = (descuento ?? Decimal.Zero).GetSafeDecimal(2);
			this.Cfd.DescuentoSpecified = descuento != null;
			this.Cfd.Moneda = moneda.GetSafeEnumParse<cfdv33.c_Moneda>();
			// Only MXN and XXX skip TipoCambio. Any other currency always emits the attribute, so
			// a foreign currency with no tipoCambio writes an exchange rate of 0.
			if (moneda != "MXN" && moneda != "XXX")
			{ this.Cfd.TipoCambio = (tipoCambio ?? Decimal.Zero).GetSafeDecimal(2); this.Cfd.TipoCambioSpecified = true; }
			else
			{ this.Cfd.TipoCambio = Decimal.Zero; this.Cfd.TipoCambioSpecified = false; }
			this.Cfd.Total = (tipoDeComprobante == c_TipoDeComprobante.P) ? 0 : total.GetSafeDecimal(2);
			this.Cfd.TipoDeComprobante = tipoDeComprobante;
			// When metodoPago is null, the property holds the enum's default value, but
			// MetodoPagoSpecified=false keeps it out of the XML.
			this.Cfd.MetodoPago = metodoPago.GetValueOrDefault();
			this.Cfd.MetodoPagoSpecified = metodoPago != null;
			this.Cfd.LugarExpedicion = lugarExpedicion.GetSafeCodigoPostal();
			this.Cfd.Confirmacion = confirmacion.GetSafeString();
		}

		/// <summary>
		/// Paso obligatorio: para establecer los datos del comprobante.
		/// </summary>
		/// <param name="serie">El valor de la serie a integrar</param>
		/// <param name="folio">El valor del folio a integrar</param>
		/// <param name="fecha">La fecha de expedición.</param>
		/// <param name="formaPago">Exclusivo cuando no es un comprobante de egreso, indica el método de pago.</param>
		/// <param name="condicionesDePago">Las condificiones de pago.</param>
		/// <param name="subTotal">La suma de importes del comprobante.</param>
		/// <param name="descuento">El descuento aplicado al comprobante.</param>
		/// <param name="moneda">La moneda a usar.</param>
		/// <param name="tipoCambio">El tipo de cambio calculado.</param>
		/// <param name="total">La suma de importes, descuentos, retenciones, impuestos del comprobante </param>
		/// <param name="tipoDeComprobante">El tipo del comprobante ('I', 'E', 'T' y soontros.</param>
		/// <param name="metodoPago">Exclusivo cuando es un comprobante tipo ingreso (I), indica el tipo de método de pago</param>
		/// <param name="lugarExpedicion">La ubicación de expedición del documento.</param>
		/// <param name="confirmacion">El código de confirmación otorgado por el PAC.</param>
		public void P01DatosGenerales(
			string serie,
			string folio,
			string fecha,
			string formaPago,
			string condicionesDePago,
			string subTotal,
			string descuento,
			string moneda,
			string tipoCambio,
			string total,
			string tipoDeComprobante,
			string metodoPago,
			string lugarExpedicion,
			string confirmacion)
		{
			// Empty descuento or tipoCambio strings become null rather than zero, so the optional
			// attributes are omitted instead of written as 0.
			decimal? q1 = null;
			if (descuento.ComprobarCampo())
				q1 = descuento.GetSafeDecimal();

			decimal? q2 = null;
			if (tipoCambio.ComprobarCampo())
				q2 = tipoCambio.GetSafeDecimal();

			var q3 = tipoDeComprobante.GetSafeEnumParse<cfdv33.c_TipoDeComprobante>();

			// The true argument to GetSafeEnumParse is passed only for metodoPago, the one
			// nullable enum here, so an empty string can map to null.
			var q4 = metodoPago.GetSafeEnumParse<cfdv33.c_MetodoPago>(true);

			this.P01DatosGenerales(
				serie,
				folio,
				Convert.ToDateTime(fecha),
				formaPago,
				condicionesDePago,
				Convert.ToDecimal(subTotal),
				q1,
				moneda,
				q2,
				Convert.ToDecimal(total),
				q3,
				q4,
				lugarExpedicion,
				confirmacion);
		}
		#endregion [Fase 1: Obligatoria]

		#region [Fase 2: Opcional]

		/// <summary>
		/// Paso opcional: 
		/// </summary>
		/// <param name="relacion">El tipo de relación a declarar</param>
		/// <param name="uuid">El (los) UUID de los comprobantes que se relacionan</param>
		public void P02CfdiRelacionadosAgregarOpcional(string relacion, string uuid)
		{
			// TipoRelacion is taken only from the first call. Later calls append more UUIDs but
			// ignore their relacion argument.
			if (this.Cfd.CfdiRelacionados == null)
				this.Cfd.CfdiRelacionados = new ComprobanteCfdiRelacionados { TipoRelacion = relacion.GetSafeString() };
			// The array is copied into a list and written back as a new array on every call. Each
			// append therefore costs O(n), which is acceptable only for the small counts an
			// invoice holds.
			var tmpCfdiRelacionados = new List<ComprobanteCfdiRelacionadosCfdiRelacionado>();
			if (this.Cfd.CfdiRelacionados.CfdiRelacionado != null)
				tmpCfdiRelacionados.AddRange(this.Cfd.CfdiRelacionados.CfdiRelacionado);
			tmpCfdiRelacionados.Add(new ComprobanteCfdiRelacionadosCfdiRelacionado { UUID = uuid.GetSafeString() });
			this.Cfd.CfdiRelacionados.CfdiRelacionado = tmpCfdiRelacionados.ToArray();
		}

		#endregion [Fase 2: Opcional]

		#region [Fase 3: Obligatoria]

		/// <summary>
		/// Paso obligatorio: para establecer los datos del emisor.
		/// </summary>
		/// <param name="rfc">El RFC del emisor</param>
		/// <param name="nombre">El nombre del emisor</param>
		/// <param name="regimenFiscal">El regimen fiscal del emisor</param>
		public void P03Emisor(string rfc, string nombre, string regimenFiscal)
		{
			// The object is updated in place when it already exists, so calling P03 again
			// overwrites the issuer without touching any other fields on it.
			if (this.Cfd.Emisor == null)
				this.Cfd.Emisor = new ComprobanteEmisor
					{
						Rfc = rfc.GetSafeString(),
						Nombre = nombre.GetSafeString(),
						RegimenFiscal = regimenFiscal,
					};
			else
			{
				this.Cfd.Emisor.Rfc = rfc.GetSafeString();
				this.Cfd.Emisor.Nombre = nombre.GetSafeString();
				this.Cfd.Emisor.RegimenFiscal = regimenFiscal;
			}
		}

		/// <summary>
		/// Paso obligatorio: para establecer los datos del receptor.
		/// </summary>
		/// <param name="rfc">El RFC del emirecptorsor</param>
		/// <param name="nombre">El nombre del receptor</param>
		/// <param name="residenciaFiscal">La residencia fiscal del receptor, para el extrangero es obligatorio</param>
		/// <param name="numRegIdTrib">El número de registro de identidad fiscal del receptor, para el extrangero es obligatorio</param>
		/// <param name="usoCfdi">El uso que le da a este documento el receptor.</param>
		public void P04Receptor(string rfc, string nombre, string residenciaFiscal, string numRegIdTrib, c_UsoCFDI usoCfdi)
		{
			if (this.Cfd.Receptor == null)
				this.Cfd.Receptor = new ComprobanteReceptor();
			this.Cfd.Receptor.Rfc = rfc.GetSafeString();
			this.Cfd.Receptor.Nombre = nombre.GetSafeString();
			this.Cfd.Receptor.ResidenciaFiscal = residenciaFiscal.GetSafeString();
			// ResidenciaFiscal is emitted only when a value is given. NumRegIdTrib has no
			// Specified flag, so its handling when empty depends on the serializer.
			this.Cfd.Receptor.ResidenciaFiscalSpecified = residenciaFiscal.ComprobarCampo();
			this.Cfd.Receptor.NumRegIdTrib = numRegIdTrib.GetSafeString();
			this.Cfd.Receptor.UsoCFDI = usoCfdi;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los datos del receptor.
		/// </summary>
		/// <param name="rfc">El RFC del emirecptorsor</param>
		/// <param name="nombre">El nombre del receptor</param>
		/// <param name="residenciaFiscal">La residencia fiscal del receptor, para el extrangero es obligatorio</param>
		/// <param name="numRegIdTrib">El número de registro de identidad fiscal del receptor, para el extrangero es obligatorio</param>
		/// <param name="usoCfdi">El uso que le da a este documento el receptor.</param>
		public void P04Receptor(string rfc, string nombre, string residenciaFiscal, string numRegIdTrib, string usoCfdi)
		{
			var tmpUsoCfdi = usoCfdi.GetSafeEnumParse<c_UsoCFDI>();
			this.P04Receptor(rfc, nombre, residenciaFiscal, numRegIdTrib, tmpUsoCfdi);
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		public ComprobanteConcepto P05ConceptosAgregar(
			string claveProdServ, 
			string noIdentificacion, 
			decimal cantidad, 
			string claveUnidad, 
			string unidad, 
			string descripcion,
			decimal valorUnitario, 
			decimal importe, 
			decimal? descuento)
		{
			// Conceptos is rebuilt on every call. A ComprobanteConcepto returned earlier is still
			// the same instance that ends up in the new array, so later edits to it still take
			// effect.
			var tmpListaConceptos = new List<ComprobanteConcepto>();
			if (this.Cfd.Conceptos != null)
				tmpListaConceptos.AddRange(this.Cfd.Conceptos);
			var tmpConcepto = new ComprobanteConcepto
				{
					ClaveProdServ = claveProdServ.GetSafeString(),
					NoIdentificacion = noIdentificacion.GetSafeString(),
					ClaveUnidad = claveUnidad.GetSafeString(),
					Unidad = unidad.GetSafeString(),
					Descripcion = descripcion.GetSafeString(),
					Descuento = (descuento ?? Decimal.Zero).GetSafeDecimal(this.NumeroDecimalesEnDetalle),
					DescuentoSpecified = descuento != null,
				};
			// The branch depends on TipoDeComprobante, so P01 must run before any concept is
			// added. If it has not, the type is still the enum default and the values are handled
			// by whatever branch that default selects.
			if (this.Cfd.TipoDeComprobante == c_TipoDeComprobante.P)
			{
				//Si es complemento de pago
				tmpConcepto.Cantidad = 1;
				tmpConcepto.ValorUnitario = (decimal)0;
				tmpConcepto.Importe = (decimal)0;
			}
			else if (this.Cfd.TipoDeComprobante == c_TipoDeComprobante.N)
			{
				//Si es complemento de nómina
				tmpConcepto.ClaveProdServ = "84111505";
				tmpConcepto.NoIdentificacion = null;
				tmpConcepto.Cantidad = 1;
				tmpConcepto.ClaveUnidad = "ACT";
				tmpConcepto.Unidad = null;
				tmpConcepto.Descripcion = "Pago de nómina"; 
				// This reassignment replaces the Cantidad=1 set a few lines above, so the caller's
				// quantity is the one that ends up in the concept.
				tmpConcepto.Cantidad = cantidad.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.ValorUnitario = valorUnitario.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.Importe = importe.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.Descuento = (descuento ?? Decimal.Zero).GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.DescuentoSpecified = descuento != null;
			}
			else
			{
				// Amounts are rounded to NumeroDecimalesEnDetalle, which defaults to 2. For
				// example, a valorUnitario of 10.12345 becomes 10.12. The importe is rounded on
				// its own and is not recomputed from cantidad and valorUnitario.
				tmpConcepto.Cantidad = cantidad.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.ValorUnitario = valorUnitario.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
				tmpConcepto.Importe = importe.GetSafeDecimal(this.NumeroDecimalesEnDetalle);
			}
			tmpListaConceptos.Add(tmpConcepto);
			this.Cfd.Conceptos = tmpListaConceptos.ToArray();
			// The concept is returned so the caller can attach taxes, customs data, a property
			// account or complements to it.
			return tmpConcepto;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		public ComprobanteConcepto P05ConceptosAgregar(
			string claveProdServ,
			string noIdentificacion,
			string cantidad,
			string claveUnidad,
			string unidad,
			string descripcion,
			string valorUnitario,
			string importe,
			string descuento)
		{
			decimal? tmpDcto = null;
			if (descuento.ComprobarCampo())
				tmpDcto = descuento.GetSafeDecimal();
			var x = this.P05ConceptosAgregar(
				claveProdServ,
				noIdentificacion,
				cantidad.GetSafeDecimal(),
				claveUnidad,
				unidad,
				descripcion,
				valorUnitario.GetSafeDecimal(),
				importe.GetSafeDecimal(),
				tmpDcto);
			return x;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="tar">Tasa de acreditamiento de Ieps</param>
		public ComprobanteConcepto P05ConceptosAgregarAcreditamientoIeps(
			string claveProdServ, 
			string noIdentificacion, 
			decimal cantidad, 
			string claveUnidad, 
			string unidad, 
			string descripcion,
			decimal valorUnitario, 
			decimal importe, 
			decimal? descuento, 
			string tar)
		{
			// The concept is added to the invoice before the IEPS complement is attached to it, so
			// the complement is built for a concept that already sits in Conceptos.
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var ieps = new FachadaIeps();
			ieps.AgregarComplementoIeps(tar, x, this.Cfd);
			return x;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="tar">Tasa de acreditamiento de Ieps</param>
		public ComprobanteConcepto P05ConceptosAgregarAcreditamientoIeps(
			string claveProdServ,
			string noIdentificacion,
			string cantidad,
			string claveUnidad,
			string unidad,
			string descripcion,
			string valorUnitario,
			string importe,
			string descuento,
			string tar)
		{
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var ieps = new FachadaIeps();
			ieps.AgregarComplementoIeps(tar, x, this.Cfd);
			return x;
		}

		#region [Complementos de concepto]

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="nombreAlumno">El nombre del alumno</param>
		/// <param name="curp">Clave única de registro de población</param>
		/// <param name="nivelEducativo">Nivel educativo válido ante la Secretaría de Educación Pública</param>
		/// <param name="autRvoe">El número de reconocimiento de validez oficial de estudios de la institución educativa</param>
		/// <param name="rfcPago">RFC alternativo en caso de que sea distinto al del receptor del comprobante</param>
		public ComprobanteConcepto P05ConceptosIeduAgregar(
			string claveProdServ,
			string noIdentificacion,
			decimal cantidad,
			string claveUnidad,
			string unidad,
			string descripcion,
			decimal valorUnitario,
			decimal importe,
			decimal? descuento,
			string nombreAlumno,
			string curp,
			instEducativasNivelEducativo nivelEducativo,
			string autRvoe,
			string rfcPago)
		{
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var iedu = new FachadaIedu();
			iedu.AgregarComplementoIedu(nombreAlumno, curp, nivelEducativo, autRvoe, rfcPago, x, this.Cfd);
			return x;
		}

		/// <summary>
		/// Integra en el concepto información de alumnos de colegiaturas, puede ser una o varias alumnos.
		/// </summary>
		/// <param name="nombreAlumno">El nombre del alumno</param>
		/// <param name="curp">Clave única de registro de población</param>
		/// <param name="nivelEducativo">Nivel educativo válido ante la Secretaría de Educación Pública</param>
		/// <param name="autRvoe">El número de reconocimiento de validez oficial de estudios de la institución educativa</param>
		/// <param name="rfcPago">RFC alternativo en caso de que sea distinto al del receptor del comprobante</param>
		/// <param name="concepto">Concepto del comprobante que ya está creado previamente.</param>
		public ComprobanteConcepto P05ConceptosIeduAgregar(
			string nombreAlumno,
			string curp,
			string nivelEducativo,
			string autRvoe,
			string rfcPago,
			ComprobanteConcepto concepto)
		{
			var iedu = new FachadaIedu();
			// This overload attaches the education complement to a concept that already exists,
			// which lets one concept carry more than one student.
			iedu.AgregarComplementoIedu(nombreAlumno, curp, nivelEducativo, autRvoe, rfcPago, concepto, this.Cfd);
			return concepto;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="nombreAlumno">El nombre del alumno</param>
		/// <param name="curp">Clave única de registro de población</param>
		/// <param name="nivelEducativo">Nivel educativo válido ante la Secretaría de Educación Pública</param>
		/// <param name="autRvoe">El número de reconocimiento de validez oficial de estudios de la institución educativa</param>
		/// <param name="rfcPago">RFC alternativo en caso de que sea distinto al del receptor del comprobante</param>
		public ComprobanteConcepto P05ConceptosIeduAgregar(
			string claveProdServ, 
			string noIdentificacion, 
			string cantidad, 
			string claveUnidad, 
			string unidad, 
			string descripcion, 
			string valorUnitario, 
			string importe, 
			string descuento, 
			string nombreAlumno, 
			string curp, 
			string nivelEducativo, 
			string autRvoe, 
			string rfcPago)
		{
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var iedu = new FachadaIedu();
			iedu.AgregarComplementoIedu(nombreAlumno, curp, nivelEducativo, autRvoe, rfcPago, x, this.Cfd);
			return x;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="claveVehicular">Clave vehicular</param>
		/// <param name="niv">Número de identificación vehicular</param>
		public ComprobanteConcepto P05ConceptosVentaVehiculosAgregar(
			string claveProdServ, 
			string noIdentificacion, 
			decimal cantidad, 
			string claveUnidad, 
			string unidad, 
			string descripcion,
			decimal valorUnitario, 
			decimal importe, 
			decimal? descuento, 
			string claveVehicular, 
			string niv)
		{
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var iedu = new FachadaVentaVehiculo();
			iedu.AgregarComplemento(claveVehicular, niv, x, this.Cfd);
			return x;
		}

		/// <summary>
		/// Paso obligatorio: para establecer los conceptos del comprobante.
		/// Incluye 
		/// </summary>
		/// <param name="claveProdServ">La clave del producto o servicio de catalogo SAT</param>
		/// <param name="noIdentificacion">La clave interna con la que se identidica el concepto</param>
		/// <param name="cantidad">La cantidad de producto o servicio</param>
		/// <param name="claveUnidad">La clave de unidad de medida de catalogo SAT</param>
		/// <param name="unidad">La descripción de la unidad de medida</param>
		/// <param name="descripcion">La descripción del producto o servicio que se enajena</param>
		/// <param name="valorUnitario">El precio unitario de venta</param>
		/// <param name="importe">El resultado de la operación de cantidad x valorUnitario</param>
		/// <param name="descuento">Descuento aplicado al concepto</param>
		/// <param name="claveVehicular">Clave vehicular</param>
		/// <param name="niv">Número de identificación vehicular</param>
		public ComprobanteConcepto P05ConceptosVentaVehiculosAgregar(
			string claveProdServ,
			string noIdentificacion,
			string cantidad,
			string claveUnidad,
			string unidad,
			string descripcion,
			string valorUnitario,
			string importe,
			string descuento,
			string claveVehicular,
			string niv)
		{
			var x = this.P05ConceptosAgregar(claveProdServ, noIdentificacion, cantidad, claveUnidad, unidad, descripcion, valorUnitario, importe, descuento);
			var iedu = new FachadaVentaVehiculo();
			iedu.AgregarComplemento(claveVehicular, niv, x, this.Cfd);
			return x;
		}
		#endregion [Complementos de concepto]
		#endregion [Fase 3: Obligatoria]

		#region [Fase 4: Opcional]
		#region [Complemento de cuenta predial]
		/// <summary>
		/// Integra el número de cuenta predial en el concepto.
		/// </summary>
		/// <param name="numero">El número de Cuenta Predial</param>
		/// <param name="concepto">El concepto del comprobante ya previamente creado.</param>
		public void P05ConceptoAgregarCuentaPredial(string numero, ComprobanteConcepto concepto)
		{
			// A null concept is ignored without any error. The same is true in the tax and customs
			// methods below.
			if (concepto == null)
				return;
			if (concepto.CuentaPredial == null)
				concepto.CuentaPredial = new ComprobanteConceptoCuentaPredial();
			concepto.CuentaPredial.Numero = numero.GetSafeString();
		}
		#endregion [Complemento de cuenta predial]
		#region [Impuestos de conceptos]
		/// <summary>
		/// Paso opcional: para establecer las retenciones del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto)</param>
		/// <param name="impuesto">El identificador del impuesto a retener</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa de impuesto usado como decimal</param>
		/// <param name="importe">Impote del impuesto</param>
		public void P05ConceptoAgregarImpuestoRetencion(decimal baseCalculoImpuesto, 
			string impuesto, 
			c_TipoFactor tipoFactor, 
			decimal tasaOCuota, 
			decimal importe, 
			ComprobanteConcepto concepto)
		{
			if (concepto == null)
				return;
			
			if (concepto.Impuestos == null)
				concepto.Impuestos = new ComprobanteConceptoImpuestos();

			var tmpListaRetenciones = new List<ComprobanteConceptoImpuestosRetencion>();
			if (concepto.Impuestos.Retenciones != null)
				tmpListaRetenciones.AddRange(concepto.Impuestos.Retenciones);

			var tmpRetencion = new ComprobanteConceptoImpuestosRetencion
				{
					Base = baseCalculoImpuesto.GetSafeDecimal(2),
					Impuesto = impuesto,
					TipoFactor = tipoFactor,
					TasaOCuota = tasaOCuota.ToString("0.000000"),
					Importe = importe.GetSafeDecimal(2),
				};
			tmpListaRetenciones.Add(tmpRetencion);
			concepto.Impuestos.Retenciones = tmpListaRetenciones.ToArray();
		}

		/// <summary>
		/// Paso opcional: para establecer las retenciones del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto), una cadena con algún valor</param>
		/// <param name="impuesto">El identificador del impuesto a retener</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa del impuesto como cadena</param>
		/// <param name="importe">El importe del concepto como cadena con valor</param>
		public void P05ConceptoAgregarImpuestoRetencion(string baseCalculoImpuesto, 
			string impuesto, 
			c_TipoFactor tipoFactor, 
			string tasaOCuota, 
			string importe, 
			ComprobanteConcepto concepto)
		{
			// Retention amounts go through GetSafeDecimal without the true flag. Traslados use
			// GetSafeDecimal(true), which lets an empty tasa or importe become null.
			this.P05ConceptoAgregarImpuestoRetencion(
				baseCalculoImpuesto.GetSafeDecimal(), 
				impuesto, 
				tipoFactor, 
				tasaOCuota.GetSafeDecimal(), 
				importe.GetSafeDecimal(), 
				concepto);
		}

		/// <summary>
		/// Paso opcional: para establecer las retenciones del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto), una cadena con algún valor</param>
		/// <param name="impuesto">El identificador del impuesto a retener</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa del impuesto como cadena</param>
		/// <param name="importe">El importe del concepto como cadena con valor</param>
		public void P05ConceptoAgregarImpuestoRetencion(string baseCalculoImpuesto, 
			string impuesto, 
			string tipoFactor, 
			string tasaOCuota, 
			string importe, 
			ComprobanteConcepto concepto)
		{
			var x = tipoFactor.GetSafeEnumParse<c_TipoFactor>();
			this.P05ConceptoAgregarImpuestoRetencion(baseCalculoImpuesto, impuesto, x, tasaOCuota, importe, concepto);
		}

		/// <summary>
		/// Paso opcional: para establecer los traslados del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto)</param>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa de cálculo de impuesto</param>
		/// <param name="importe">El importe calculado para el impuesto.</param>
		public void P05ConceptoAgregarImpuestoTraslado(
			decimal baseCalculoImpuesto, 
			string impuesto, 
			c_TipoFactor tipoFactor, 
			decimal? tasaOCuota,
			decimal? importe, 
			ComprobanteConcepto concepto)
		{
			if (concepto == null)
				return;

			if (concepto.Impuestos == null)
				concepto.Impuestos = new ComprobanteConceptoImpuestos();

			var tmpListaTraslados = new List<ComprobanteConceptoImpuestosTraslado>();
			if (concepto.Impuestos.Traslados != null) 
				tmpListaTraslados.AddRange(concepto.Impuestos.Traslados);

			var tmpTraslado = new ComprobanteConceptoImpuestosTraslado
				{
					Base = baseCalculoImpuesto.GetSafeDecimal(2),
					Impuesto = impuesto,
					TipoFactor = tipoFactor,
					TasaOCuota = tasaOCuota == null ? null : tasaOCuota.Value.ToString("0.000000"),
					TasaOCuotaSpecified = tasaOCuota != null,
					Importe = (importe ?? Decimal.Zero).GetSafeDecimal(2),
					ImporteSpecified = importe != null,
				};
			tmpListaTraslados.Add(tmpTraslado);
			concepto.Impuestos.Traslados = tmpListaTraslados.ToArray();
		}

		/// <summary>
		/// Paso opcional: para establecer los traslados del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto)</param>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa de cálculo de impuesto</param>
		/// <param name="importe">El importe calculado para el impuesto.</param>
		public void P05ConceptoAgregarImpuestoTraslado(string baseCalculoImpuesto, 
			string impuesto, 
			c_TipoFactor tipoFactor, 
			string tasaOCuota, 
			string importe, 
			ComprobanteConcepto concepto)
		{
			this.P05ConceptoAgregarImpuestoTraslado(
				baseCalculoImpuesto.GetSafeDecimal(), 
				impuesto, 
				tipoFactor, 
				tasaOCuota.GetSafeDecimal(true), 
				importe.GetSafeDecimal(true), 
				concepto);
		}

		/// <summary>
		/// Paso opcional: para establecer los traslados del concepto del comprobante.
		/// </summary>
		/// <param name="baseCalculoImpuesto">La cantidad que se toma para calcular impuestos (no necesariamante el mismo importe del concepto)</param>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="tasaOCuota">La tasa de cálculo de impuesto</param>
		/// <param name="importe">El importe calculado para el impuesto.</param>
		public void P05ConceptoAgregarImpuestoTraslado(string baseCalculoImpuesto, 
			string impuesto, 
			string tipoFactor, 
			string tasaOCuota, 
			string importe, 
			ComprobanteConcepto concepto)
		{
			var x = tipoFactor.GetSafeEnumParse<c_TipoFactor>();
			this.P05ConceptoAgregarImpuestoTraslado(baseCalculoImpuesto, impuesto, x, tasaOCuota, importe, concepto);
		}

		#endregion [Impuestos de conceptos]
		#region [Complemento de información aduanera]

		/// <summary>
		/// Número del pedimento.
		/// </summary>
		public void P05ConceptoAgregarInformacionAduanal(string numeroPedimento, ComprobanteConcepto concepto)
		{
			if (concepto == null)
				return;

			var tLista = new List<ComprobanteConceptoInformacionAduanera>();
			if (concepto.InformacionAduanera != null)
				tLista.AddRange(concepto.InformacionAduanera);
			tLista.Add(new ComprobanteConceptoInformacionAduanera { NumeroPedimento = numeroPedimento.GetSafeString() });
			concepto.InformacionAduanera = tLista.ToArray();
		}

		#endregion [Complemento de información aduanera]
		#endregion [Fase 4: Opcional]

		/// <summary>
		/// Paso opcional: para establecer los impuestos de forma global (arriba de los conceptos del comprobante). Hace el cálculo de acuerdo a los conceptos agregados.
		/// </summary>
		public void P06ImpuestosCrearResumenPorConceptos()
		{
			// Impuestos is created even when there are no concepts, so the node exists even when
			// nothing is added to it.
			if (this.Cfd.Impuestos == null)
				this.Cfd.Impuestos = new ComprobanteImpuestos();
			if (this.Cfd.Conceptos == null)
				return;
			foreach (var concepto in this.Cfd.Conceptos)
			{
				if (concepto.Impuestos == null)
					continue;
				if (concepto.Impuestos.Traslados != null)
				{
					var tmpTrasladosLista = new List<ComprobanteImpuestosTraslado>();
					if (this.Cfd.Impuestos.Traslados != null) 
						tmpTrasladosLista.AddRange(this.Cfd.Impuestos.Traslados);
					foreach (var traslado in concepto.Impuestos.Traslados) 
					{
						var tempTraslado = traslado;
						// Transfers are grouped by tax and rate. For example, two IVA transfers at
						// "0.160000" of 10 and 5 merge into one entry of 15. The rate is compared
						// as a string, so the six-decimal formatting has to match exactly for two
						// entries to merge.
						var resumen = tmpTrasladosLista.FirstOrDefault(x => x.Impuesto == tempTraslado.Impuesto && x.TasaOCuota == tempTraslado.TasaOCuota);
						if (resumen == null)
						{
							var rTraslado = new ComprobanteImpuestosTraslado
							{
								Importe = traslado.Importe.GetSafeDecimal(2),
								Impuesto = traslado.Impuesto,
								TasaOCuota = traslado.TasaOCuota,
								TipoFactor = traslado.TipoFactor,
							};
							tmpTrasladosLista.Add(rTraslado);
						}
						else
						{
							// The merged entry's Importe is updated through the shared reference,
							// so the change reaches both the list and the array built from it.
							resumen.Importe += traslado.Importe.GetSafeDecimal(2);
						}
						// The array is rebuilt after each transfer instead of once per concept.
						// The result is the same, but the total also grows for every transfer.
						this.Cfd.Impuestos.Traslados = tmpTrasladosLista.ToArray();
						// TotalImpuestosTrasladados is added to, never reset. Calling this method
						// twice, or after P06ImpuestosTrasladosAgregar, counts the same taxes
						// twice.
						this.Cfd.Impuestos.TotalImpuestosTrasladados += (traslado.Importe.GetSafeDecimal(2));
						this.Cfd.Impuestos.TotalImpuestosTrasladadosSpecified = true;
					}
				}
				// This check runs after every concept. Summaries that are all zero are dropped,
				// and a later concept with a positive transfer starts a new list.
				if (this.Cfd.Impuestos.Traslados != null && this.Cfd.Impuestos.Traslados.Where(x => x.Importe > 0).Count() == 0)
				{
					//No tiene sentido integrarlo porque el atributo importe tiene como mínimo 0.
					this.Cfd.Impuestos.Traslados = null;
				}
				if (concepto.Impuestos.Retenciones != null)
				{
					var tmpRetencionesLista = new List<ComprobanteImpuestosRetencion>();
					if (this.Cfd.Impuestos.Retenciones != null)
						tmpRetencionesLista.AddRange(this.Cfd.Impuestos.Retenciones);
					foreach (var retencion in concepto.Impuestos.Retenciones)
					{
						var tempRetencion = retencion;
						// Retentions are grouped by tax alone, since the global retention node
						// carries no rate. For example, two ISR retentions of 3 and 2 become one
						// entry of 5.
						var resumen = tmpRetencionesLista.FirstOrDefault(x => x.Impuesto == tempRetencion.Impuesto);
						if (resumen == null)
						{
							var rRetencion = new ComprobanteImpuestosRetencion
							{
								Importe = retencion.Importe.GetSafeDecimal(2),
								Impuesto = retencion.Impuesto,
							};
							tmpRetencionesLista.Add(rRetencion);
						}
						else
						{
							resumen.Importe += retencion.Importe.GetSafeDecimal(2);
						}
						this.Cfd.Impuestos.Retenciones = tmpRetencionesLista.ToArray();
						this.Cfd.Impuestos.TotalImpuestosRetenidos += (retencion.Importe.GetSafeDecimal(2));
						this.Cfd.Impuestos.TotalImpuestosRetenidosSpecified = true;
					}
				}
			}
		}

		/// <summary>
		/// Paso opcional: para establecer las retenciones de forma global (arriba de los conceptos del comprobante).
		/// Los cálculos no se realizan de forma automática.
		/// </summary>
		/// <param name="impuesto">El identificador del impuesto a retener</param>
		/// <param name="importe">El importe a retener del impuesto glabal</param>
		public void P06ImpuestosRetencionAgregar(string impuesto, decimal importe)
		{
			// The manual add methods append without merging, so an impuesto already present from
			// P06ImpuestosCrearResumenPorConceptos shows up twice and its total is counted twice.
			if (this.Cfd.Impuestos == null)
				this.Cfd.Impuestos = new ComprobanteImpuestos();
			var tmpListaRetenciones = new List<ComprobanteImpuestosRetencion>();
			if (this.Cfd.Impuestos.Retenciones != null)
				tmpListaRetenciones.AddRange(this.Cfd.Impuestos.Retenciones);
			var tmpRetencion = new ComprobanteImpuestosRetencion { Impuesto = impuesto, Importe = importe.GetSafeDecimal(2), };
			tmpListaRetenciones.Add(tmpRetencion);
			this.Cfd.Impuestos.Retenciones = tmpListaRetenciones.ToArray();
			this.Cfd.Impuestos.TotalImpuestosRetenidos += (tmpRetencion.Importe.GetSafeDecimal(2));
			this.Cfd.Impuestos.TotalImpuestosRetenidosSpecified = true;
		}

		/// <summary>
		/// Paso opcional: para establecer las retenciones de forma global (arriba de los conceptos del comprobante).
		/// Los cálculos no se realizan de forma automática.
		/// </summary>
		/// <param name="impuesto">El identificador del impuesto a retener</param>
		/// <param name="importe">El importe a retener del impuesto glabal</param>
		public void P06ImpuestosRetencionAgregar(string impuesto, string importe)
		{
			this.P06ImpuestosRetencionAgregar(impuesto, importe.GetSafeDecimal());
		}

		/// <summary>
		/// Paso opcional: para establecer los impuestos trasladados de forma global (arriba de los conceptos del comprobante).
		/// Los cálculos no se realizan de forma automática.
		/// </summary>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tasaOCuota">La tasa del impuesto a trasladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="importe">El importe del impuesto</param>
		public void P06ImpuestosTrasladosAgregar(string impuesto, c_TipoFactor tipoFactor, decimal tasaOCuota, decimal importe)
		{
			if (this.Cfd.Impuestos == null)
				this.Cfd.Impuestos = new ComprobanteImpuestos();
			var tmpLista = new List<ComprobanteImpuestosTraslado>();
			if (this.Cfd.Impuestos.Traslados != null)
				tmpLista.AddRange(this.Cfd.Impuestos.Traslados);
			var tmp = new ComprobanteImpuestosTraslado
			{
				Impuesto = impuesto,
				TipoFactor = tipoFactor,
				TasaOCuota = tasaOCuota.ToString("0.000000"),
				Importe = importe.GetSafeDecimal(2),
			};
			tmpLista.Add(tmp);
			this.Cfd.Impuestos.Traslados = tmpLista.ToArray();
			this.Cfd.Impuestos.TotalImpuestosTrasladados += (tmp.Importe.GetSafeDecimal(2));
			this.Cfd.Impuestos.TotalImpuestosTrasladadosSpecified = true;
		}

		/// <summary>
		/// Paso opcional: para establecer los impuestos trasladados de forma global (arriba de los conceptos del comprobante).
		/// Los cálculos no se realizan de forma automática.
		/// </summary>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tasaOCuota">La tasa del impuesto a trasladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="importe">El importe del impuesto</param>
		public void P06ImpuestosTrasladosAgregar(string impuesto, c_TipoFactor tipoFactor, string tasaOCuota, string importe)
		{
			this.P06ImpuestosTrasladosAgregar(
				impuesto,
				tipoFactor,
				tasaOCuota.GetSafeDecimal(),
				importe.GetSafeDecimal());
		}

		/// <summary>
		/// Paso opcional: para establecer los impuestos trasladados de forma global (arriba de los conceptos del comprobante).
		/// Los cálculos no se realizan de forma automática.
		/// </summary>
		/// <param name="impuesto">El identificador del impuesto a transladar</param>
		/// <param name="tasaOCuota">La tasa del impuesto a trasladar</param>
		/// <param name="tipoFactor">El tipo de factor para el impuesto</param>
		/// <param name="importe">El importe del impuesto</param>
		public void P06ImpuestosTrasladosAgregar(string impuesto, string tipoFactor, string tasaOCuota, string importe)
		{
			var x = tipoFactor.GetSafeEnumParse<c_TipoFactor>();
			this.P06ImpuestosTrasladosAgregar(impuesto, x, tasaOCuota, importe);
		}

		/// <summary>
		/// Paso obligatorio: Genera la cadena original de acuerdo a la información proporcionada en el Cdfi.
		/// </summary>
		public string P07GenerarCadenaOriginal()
		{
			// Fija algunos campos necesarios para el generador de la cadena original
			this.Cfd.NoCertificado = this.CsdSerie;
			this.Cfd.Certificado = this.CsdBase64;

			var cGen = new CadenaOriginal();
			if (cGen.GenerarCadenaV33(this.Cfd) == false)
				throw new Exception(cGen.MensajeError);
			// The stored string is replaced on every call. If the invoice changes after it is
			// built, P07 has to run again, because P08 reuses any string already present.
			Set(cGen.Cadena);
			return this.CadenaOriginalCfd;
		}

		/// <summary>
		/// Paso obligatorio: Genera el sello digital y lo anexa al Cfdi.
		/// </summary>
		/// <returns>El sello digital generado y en base 64.</returns>
		public string P08GenerarSelloDigital()
		{
			// P07 runs only when no original string exists. If one is already stored, it is signed
			// as it is, even when the invoice has changed since.
			if (string.IsNullOrEmpty(this.CadenaOriginalCfd))
				P07GenerarCadenaOriginal();
			var sellador = new SelloDigital();
			// The seal is made with the key bytes and password stored by P00Setup, so the setup
			// step is required before sealing.
			if (sellador.GenerarSelloDigitalSHA2(this._keyFile, this._passwordKey, this.CadenaOriginalCfd) == false)
				throw new Exception(sellador.MensajeError);
			this.Cfd.Sello = sellador.Sello;
			return sellador.Sello;
		}

		/// <summary>
		/// Paso obligatorio si está tomando el servicio de un PAC: Envía el Cfdi al PAC para la validación y timbrado del documento
		/// y recibe ya el xml timbrado para procesarlo.
		/// </summary>
		/// <param name="esPrueba">Indica si la petición es una prueba en cuyo caso ya no se consume timbres</param>
		/// <param name="validacionPrevia">Indica si se hace una validación del documento antes de enviarlo al PAC</param>
		/// <param name="key">Es la clave usada en el PAC</param>
		/// <returns>Información relacionada a la respuesta del PAC a la petición de timbrado</returns>
		public RespuestaTFD P09TimbrarDocumento(bool esPrueba, bool validacionPrevia, string key)
		{
			// "RFAC" is the default reference sent to the stamping service.
			return this.P09TimbrarDocumento(esPrueba, validacionPrevia, key, "RFAC");
		}

		/// <summary>
		/// Paso obligatorio si está tomando el servicio de un PAC: Envía el Cfdi al PAC para la validación y timbrado del documento
		/// y recibe ya el xml timbrado para procesarlo.
		/// </summary>
		/// <param name="esPrueba">Indica si la petición es una prueba en cuyo caso ya no se consume timbres</param>
		/// <param name="validacionPrevia">Indica si se hace una validación del documento antes de enviarlo al PAC</param>
		/// <param name="key">Es la clave usada en el PAC</param>
		/// <param name="referencia">Un identificador de la operación que se manda al PAC para que maneje logotipo en el xml resultante</param>
		/// <returns>Información relacionada a la respuesta del PAC a la petición de timbrado</returns>
		public RespuestaTFD P09TimbrarDocumento(bool esPrueba, bool validacionPrevia, string key, string referencia)
		{
			try
			{
				// The document is serialized as UTF-8 bytes, and those exact bytes are both
				// validated and sent. It must already carry its seal from P08.
				var xml = Cfd.SerializeBytes("UTF-8");
				if (validacionPrevia)
				{
					var xvv = new ValidaEsquema();
					// A schema failure does not throw. It returns a failed RespuestaTFD, which is
					// also stored in RespuestaTfd, and the service is never called.
					if (!xvv.Validar(xml, true, "Version=3.3"))
					{
						var noValida = new RespuestaTFD { OperacionExitosa = false, MensajeError = xvv.MensajeError };
						Set(noValida);
						return this.RespuestaTfd;
					}
				}
				var pac = new WsTimbrado33();
				// The response is stored before it is checked, so RespuestaTfd holds the last
				// reply even when the operation failed.
				Set(pac.Timbrar33(xml, esPrueba, key, referencia));
				if (this.RespuestaTfd.OperacionExitosa)
				{
					var lector = new LectorCfdv33();
					// ResumenCfdv33 is refreshed only on success. After a failure it keeps any
					// earlier value.
					this.ResumenCfdv33 = lector.LeerXml(this.RespuestaTfd.XmlFile);
				}
				return this.RespuestaTfd;
			}
			catch (Exception o)
			{
				// Every exception is rewrapped with only the message from EnvuelveException. The
				// original exception type and stack trace are lost.
				throw new Exception(o.EnvuelveException().Message);
			}
		}

		/// <summary>
		/// Paso opcional si está tomando el servicio de un PAC: Envía el Cfdi al PAC para la validación y timbrado del documento
		/// y recibe ya el xml timbrado para procesarlo.
		/// </summary>
		/// <param name="rutaXml">Ruta en donde se encuentra el xml a timbrar previamente generado</param>
		/// <param name="esPrueba">Indica si la petición es una prueba en cuyo caso ya no se consume timbres</param>
		/// <param name="validacionPrevia">Indica si se hace una validación del documento antes de enviarlo al PAC</param>
		/// <param name="key">Es la clave usada en el PAC</param>
		/// <returns>Información relacionada a la respuesta del PAC a la petición de timbrado</returns>
		public RespuestaTFD P09TimbrarDocumento(string rutaXml, bool esPrueba, bool validacionPrevia, string key)
		{
			return this.P09TimbrarDocumento(rutaXml, esPrueba, validacionPrevia, key, "RFAC");
		}

		/// <summary>
		/// Paso opcional si está tomando el servicio de un PAC: Envía el Cfdi al PAC para la validación y timbrado del documento
		/// y recibe ya el xml timbrado para procesarlo.
		/// </summary>
		/// <param name="rutaXml">Ruta en donde se encuentra el xml a timbrar previamente generado</param>
		/// <param name="esPrueba">Indica si la petición es una prueba en cuyo caso ya no se consume timbres</param>
		/// <param name="validacionPrevia">Indica si se hace una validación del documento antes de enviarlo al PAC</param>
		/// <param name="key">Es la clave usada en el PAC</param>
		/// <param name="referencia">Un identificador de la operación que se manda al PAC para que maneje logotipo en el xml resultante</param>
		/// <returns>Información relacionada a la respuesta del PAC a la petición de timbrado</returns>
		public RespuestaTFD P09TimbrarDocumento(string rutaXml, bool esPrueba, bool validacionPrevia, string key, string referencia)
		{
			try
			{
				// A missing file is reported through the wrapping catch below, so it also reaches
				// the caller as a plain Exception.
				if (!File.Exists(rutaXml))
					throw new Exception("La ruta del archivo xml no existe..." + rutaXml);
				var xml = File.ReadAllBytes(rutaXml);
				if (validacionPrevia)
				{
					var xvv = new ValidaEsquema();
					if (!xvv.Validar(xml, true, "Version=3.3"))
					{
						var noValida = new RespuestaTFD { OperacionExitosa = false, MensajeError = xvv.MensajeError };
						Set(noValida);
						return this.RespuestaTfd;
					}
				}
				var pac = new WsTimbrado33();
				Set(pac.Timbrar33(xml, esPrueba, key, referencia));
				if (this.RespuestaTfd.OperacionExitosa)
				{
					var lector = new LectorCfdv33();
					this.ResumenCfdv33 = lector.LeerXml(this.RespuestaTfd.XmlFile);
				}
				return this.RespuestaTfd;
			}
			catch (Exception o)
			{
				throw new Exception(o.EnvuelveException().Message);
			}
		}
		#region [Integración de complementos]

		/// <summary>
		/// Integra en la colección de complementos del comprobante un nuevo nodo de complemento previamente obtenido o generado.
		/// </summary>
		/// <param name="nodoComplementoXml">El nodo del complemento serializado para su integración.</param>
		public void P30IntegrarComplementoComprobante(string nodoComplementoXml)
		{
			try
			{
				// Each call adds one more Complemento node, so calling it twice adds two nodes
				// with the same content.
				var x = ComprobanteComplemento.Deserialize(nodoComplementoXml);
				if (Cfd.Complemento == null)
					Cfd.Complemento = new[] { x };
				else
				{
					var lista = new List<ComprobanteComplemento>(Cfd.Complemento);
					lista.Add(x);
					Cfd.Complemento = lista.ToArray();
				}
			}
			catch (Exception o)
			{
				throw new Exception(o.Message);
			}
		}

		/// <summary>
		/// Integra en la colección de addendas del comprobante un nuevo nodo de addenda previamente obtenido o generado y lo escribe
		/// en el documento en una ruta nueva.
		/// </summary>
		/// <param name="rutaXmlOrigen">La ruta del archivo donde está guardado el comprobante.</param>
		/// <param name="rutaXmlDestino">La ruta del archivo donde se guardará el comprobante con la nueva addenda.</param>
		/// <param name="nodoAddenda">El nodo de la addenda serializado para su integración.</param>
		public void P31IntegrarAddenda(string rutaXmlOrigen, string rutaXmlDestino, string nodoAddenda)
		{
			try
			{
				var x = new ComprobanteAddenda();
				// nodoAddenda must be a well-formed XML fragment with a single root element, or
				// setting InnerXml throws.
				var tDoc = new XmlDocument { InnerXml = nodoAddenda };
				x.Any = new[] { tDoc.DocumentElement };
				// The addenda is added to a document loaded from disk, not to Cfd. Any existing
				// addenda in that file is replaced, and the result is written to a new path.
				var doc = Comprobante.LoadFromFile(rutaXmlOrigen);
				doc.Addenda = x;
				doc.SaveToFile(rutaXmlDestino, "UTF-8");
			}
			catch (Exception o)
			{
				throw new Exception(o.EnvuelveException().Message);
			}
		}
		#endregion [Integración de complementos]
		#endregion [Proceso]
	}
}

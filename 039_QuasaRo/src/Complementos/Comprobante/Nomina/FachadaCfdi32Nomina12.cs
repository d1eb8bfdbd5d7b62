using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml;
using QuasaRo.Utilerias;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.Certificado;
using QuasaRo.Utilerias.Lector;
using QuasaRo.Utilerias.SelloDigital;
using QuasaRo.Utilerias.Validador;
using QuasaRo.WebServices.TimbradoCfdi;

namespace QuasaRo.Complementos.Comprobante.Nomina
{
    public class FachadaCfdi32Nomina12
    {
        private string _mensajeError;
        private string _cadenaOriginalCfd;
        private string _selloDigitalCfd;
        private RespuestaTFD _respuestaTfd;
        private ResumenCfdv32 _resumenCfdv32;

        private readonly Cfdv32.Comprobante _cfd = new Cfdv32.Comprobante();
        private readonly Nomina _nomina = new Nomina();
        
        public FachadaCfdi32Nomina12()
        {
            // The es-MX culture is set on the calling thread, so Convert.ToDateTime and the
            // decimal parsing in the string overloads read dates as day/month and use the Mexican
            // separators. This affects every later operation on that thread, not only this object.
            var cultInfo = CultureInfo.CreateSpecificCulture("es-Mx"); 
            Thread.CurrentThread.CurrentCulture = cultInfo;
            Thread.CurrentThread.CurrentUICulture = cultInfo; 
        }

        #region Cfd

        /// <summary> Obtiene el Comprobante (CFD) </summary>
        public Cfdv32.Comprobante Cfd
        {
            get { return _cfd; }
        }

        /// <summary> Obtenemos el mensaje de error </summary>
        public string MensajeError { get { return _mensajeError; } set { _mensajeError = value; } }
        /// <summary> Obtenemos la cadena original del CFD </summary>
        public string CadenaOriginalCfd { get { return _cadenaOriginalCfd; } set { _cadenaOriginalCfd = value; } }
        /// <summary> Obtenemos el sello digital del CFD </summary>
        public string SelloDigitalCfd { get { return _selloDigitalCfd; } set { _selloDigitalCfd = value; } }
        /// <summary> Obtenemos la respuesta del timbrado </summary>
        public RespuestaTFD RespuestaTfd { get { return _respuestaTfd; } private set { _respuestaTfd = value; } }
        /// <summary> Obtenemos el ResumenCfdv32 </summary>
        public ResumenCfdv32 ResumenCfdv32 { get { return _resumenCfdv32; } set { _resumenCfdv32 = value; } }

        #endregion

        #region Cfdi - Nomina

        /// <summary> Comprueba las deducciones </summary>
        private void ComprobarDeducciones()
        {
            if (_nomina.Deducciones == null)
                _nomina.Deducciones = new NominaDeducciones();

            if (_nomina.Deducciones.Deduccion == null)
                _nomina.Deducciones.Deduccion = new System.Collections.Generic.List<NominaDeduccionesDeduccion>();

            // Every TipoDeduccion except "002" feeds TotalOtrasDeducciones, and only "002" feeds
            // TotalImpuestosRetenidos, so each deducción is counted in exactly one total.
            var deducciones = _nomina.Deducciones.Deduccion.Where(x => x.TipoDeduccion != "002").ToList();
            if (deducciones.Count > 0)
            {
                _nomina.Deducciones.TotalOtrasDeducciones = Math.Round(deducciones.Sum(i => i.Importe), 2);
                _nomina.Deducciones.TotalOtrasDeduccionesSpecified = true;
            }
            else
                _nomina.Deducciones.TotalOtrasDeduccionesSpecified = false;

            deducciones = _nomina.Deducciones.Deduccion.Where(x => x.TipoDeduccion == "002").ToList();
            if (deducciones.Count > 0)
            {
                _nomina.Deducciones.TotalImpuestosRetenidos = Math.Round(deducciones.Sum(i => i.Importe), 2);
                _nomina.Deducciones.TotalImpuestosRetenidosSpecified = true;
            }
            else
                _nomina.Deducciones.TotalImpuestosRetenidosSpecified = false;

            // The total is always set, even when one or both subtotals are not specified. In that
            // case the missing subtotal keeps its previous or default value. Example: non-002 entries
            // of 100.00 and 50.255 (stored as 50.26, because 50.255 lies exactly halfway and
            // Math.Round uses banker's rounding, which sends the tie to the even digit 6), plus a
            // 002 entry of 300.00, give TotalDeducciones = 150.26 + 300.00 = 450.26.
            _nomina.TotalDeducciones = Math.Round(_nomina.Deducciones.TotalOtrasDeducciones + _nomina.Deducciones.TotalImpuestosRetenidos, 2);
            _nomina.TotalDeduccionesSpecified = true;

            // The comprobante descuento mirrors TotalDeducciones after every added deducción.
            // ComprobarTotales sets it again before the cadena original is built.
            _cfd.descuento = Math.Round(_nomina.TotalDeducciones, 2);
            _cfd.descuentoSpecified = true;
        }

        /// <summary> Comprueba las percepciones </summary>
        private void ComprobarPercepciones()
        {
            // Every type except "022", "023", "025", "039" and "044" counts as sueldos. Those types
            // get their own totals below, so each percepción is counted exactly once across the three totals.
            var percepciones = _nomina.Percepciones.Percepcion.Where(x => x.TipoPercepcion != "022" && x.TipoPercepcion != "023" && x.TipoPercepcion != "025" && x.TipoPercepcion != "039" && x.TipoPercepcion != "044").ToList();
            if (percepciones.Count > 0)
            {
                // Each group total is gravado plus exento. Example: gravado 1000.00 and exento
                // 250.50 give TotalSueldos = 1250.50.
                _nomina.Percepciones.TotalSueldos = Math.Round(percepciones.Sum(i => i.ImporteGravado) + percepciones.Sum(i => i.ImporteExento), 2);
                _nomina.Percepciones.TotalSueldosSpecified = true;
            }

            percepciones = _nomina.Percepciones.Percepcion.Where(x => x.TipoPercepcion == "022" || x.TipoPercepcion == "023" || x.TipoPercepcion == "025").ToList();
            if (percepciones.Count > 0)
            {
                _nomina.Percepciones.TotalSeparacionIndemnizacion = Math.Round(percepciones.Sum(i => i.ImporteGravado) + percepciones.Sum(i => i.ImporteExento), 2);
                _nomina.Percepciones.TotalSeparacionIndemnizacionSpecified = true;
            }

            percepciones = _nomina.Percepciones.Percepcion.Where(x => x.TipoPercepcion == "039" || x.TipoPercepcion == "044").ToList();
            if (percepciones.Count > 0)
            {
                _nomina.Percepciones.TotalJubilacionPensionRetiro = Math.Round(percepciones.Sum(i => i.ImporteGravado) + percepciones.Sum(i => i.ImporteExento), 2);
                _nomina.Percepciones.TotalJubilacionPensionRetiroSpecified = true;
            }

            // TotalGravado and TotalExento cover all types, including separation and retirement types, so
            // TotalGravado + TotalExento equals the sum of the three group totals.
            _nomina.Percepciones.TotalGravado = Math.Round(_nomina.Percepciones.Percepcion.Sum(i => i.ImporteGravado), 2);
            _nomina.Percepciones.TotalExento = Math.Round(_nomina.Percepciones.Percepcion.Sum(i => i.ImporteExento), 2);

            // The sum is taken from the group totals, not from the list directly, so it depends on
            // the three blocks above having run first.
            _nomina.TotalPercepciones = Math.Round(_nomina.Percepciones.TotalSueldos + _nomina.Percepciones.TotalSeparacionIndemnizacion + _nomina.Percepciones.TotalJubilacionPensionRetiro, 2);
            _nomina.TotalPercepcionesSpecified = true;
        }

        /// <summary> Comprueba los totales </summary>
        private void ComprobarTotales()
        {
            // The comprobante always carries a single concepto. Its quantity is 1, and its value
            // is percepciones plus otros pagos. Example: 1250.50 + 200.00 gives an importe of
            // 1450.50.
            _cfd.Conceptos = new[]{
				new Cfdv32.ComprobanteConcepto
				{
					cantidad = decimal.One,
					unidad = "No Aplica",
					noIdentificacion = null,
					descripcion = "Pago de nómina",
					valorUnitario = Math.Round(_nomina.TotalPercepciones + _nomina.TotalOtrosPagos, 2),
					importe = Math.Round(_nomina.TotalPercepciones + _nomina.TotalOtrosPagos, 2),
					Items = null,
				}
			};

            // Comprobar los datos del descuento
            if (_nomina.Deducciones != null && _nomina.Deducciones.Deduccion.Count > 0)
            {
                _cfd.descuento = Math.Round(_nomina.TotalDeducciones, 2);
                _cfd.descuentoSpecified = true;
            }
            else
            {
                // With no deducciones, both descuento and TotalDeducciones are zeroed and marked
                // unspecified, so neither attribute is serialized.
                _cfd.descuento = Convert.ToDecimal("0");
                _cfd.descuentoSpecified = false;

                _nomina.TotalDeducciones = Convert.ToDecimal("0");
                _nomina.TotalDeduccionesSpecified = false;
            }

            // Comprobar los datos de las percepciones
            if (_nomina.Percepciones != null && _nomina.Percepciones.Percepcion.Count > 0)
            {
                // With no percepción, subTotal and total come from otros pagos alone (below).
                _cfd.subTotal = Math.Round(_nomina.TotalPercepciones + _nomina.TotalOtrosPagos, 2);

                // Total = percepciones + otros pagos − deducciones. Example: 1250.50 + 200.00 −
                // 450.26 = 1000.24.
                _cfd.total = Math.Round((_nomina.TotalPercepciones + _nomina.TotalOtrosPagos - _nomina.TotalDeducciones), 2);
            }
            else
            {
                _nomina.TotalPercepciones = Convert.ToDecimal("0");
                _nomina.TotalPercepcionesSpecified = false;

                _cfd.subTotal = Math.Round(_nomina.TotalOtrosPagos, 2);
                _cfd.total = Math.Round(_nomina.TotalOtrosPagos - _nomina.TotalDeducciones, 2);
            }
        }

        #endregion

        #region To Nomina

        /// <summary> Obtiene la antiguedad del empleado. </summary>
        /// <param name="fechaInicioRelLaboral">fecha de inicio de la relación laboral.</param>
        /// <param name="fechaFinalPago">fecha final de pago. </param>
        /// <returns>devuelve una cadena con la antiguedad del empleado en años meses y dias.</returns>
        public string GetAntiguedad(DateTime fechaInicioRelLaboral, DateTime fechaFinalPago)
        {
            return NominaAntiguedad.CalculaAntiguedadEmpleado(fechaInicioRelLaboral, fechaFinalPago);
        }

        /// <summary> P01: C.F.D Generales </summary>
        /// <param name="serie">Serie del comprobante</param>
        /// <param name="folio">Folio del comprobante</param>
        /// <param name="fechaEmision">Fecha de emisión del comprobante</param>
        /// <param name="lugarExpedicion">Lugar de expedición</param>
        public void P01CfdGenerales(string serie
            , string folio
            , string fechaEmision
            , string lugarExpedicion)
        {
            // The date is parsed with the thread culture set in the constructor. A text in
            // month/day order is read differently or fails.
            P01CfdGenerales(serie, folio, Convert.ToDateTime(fechaEmision), lugarExpedicion);
        }

        /// <summary> P01: C.F.D Generales </summary>
        /// <param name="serie">Serie del comprobante</param>
        /// <param name="folio">Folio del comprobante</param>
        /// <param name="fechaEmision">Fecha de emisión del comprobante</param>
        /// <param name="lugarExpedicion">Lugar de expedición</param>
        public void P01CfdGenerales(string serie
            , string folio
            , DateTime fechaEmision
            , string lugarExpedicion)
        {
            _cfd.serie = serie.GetSafeString();
            _cfd.folio = folio.GetSafeString();
            _cfd.fecha = fechaEmision;
            // Payment form, method, currency and the egreso type are fixed values. Callers cannot
            // override them through this method.
            _cfd.formaDePago = "PAGO EN UNA SOLA EXHIBICIÓN";
            _cfd.condicionesDePago = null;
            _cfd.motivoDescuento = null;
            _cfd.TipoCambio = null;
            _cfd.Moneda = "MXN"; // CO S
            _cfd.tipoDeComprobante = Cfdv32.ComprobanteTipoDeComprobante.egreso;
            _cfd.metodoDePago = "NO IDENTIFICADO";
            _cfd.LugarExpedicion = lugarExpedicion.GetSafeCodigoPostal();
            _cfd.NumCtaPago = null; // No incluir en el caso que sea un cliente publico en general.
            _cfd.FolioFiscalOrig = null; // CO 
            _cfd.SerieFolioFiscalOrig = null; // CO
            _cfd.FechaFolioFiscalOrigSpecified = false; // CO
            _cfd.MontoFolioFiscalOrigSpecified = false; // CO

            // A tax node is always present, with no retenciones or traslados, and both totals are
            // left unspecified.
            _cfd.Impuestos = new Cfdv32.ComprobanteImpuestos();
            _cfd.Impuestos.Retenciones = null;
            _cfd.Impuestos.Traslados = null;
            _cfd.Impuestos.totalImpuestosRetenidosSpecified = false;
            _cfd.Impuestos.totalImpuestosTrasladadosSpecified = false;
        }

        /// <summary> P02: Emisor del comprobante </summary>
        /// <param name="rfc"> R.F.C </param>
        /// <param name="nombre"> NOMBRE </param>
        /// <param name="regimenFiscal"> RÉGIMEN FISCAL </param>
        public void P02CfdEmisor(string rfc
            , string nombre
            , string regimenFiscal)
        {
            _cfd.Emisor = new Cfdv32.ComprobanteEmisor();

            _cfd.Emisor.rfc = rfc.GetSafeString();
            _cfd.Emisor.nombre = nombre.GetSafeString();
            _cfd.Emisor.DomicilioFiscal = null;
            _cfd.Emisor.ExpedidoEn = null;
            _cfd.Emisor.RegimenFiscal = new[]{
                        new Cfdv32.ComprobanteEmisorRegimenFiscal
                        {
                            Regimen = regimenFiscal.GetSafeString()
                        }
                    };
        }

        /// <summary> P03: Receptor del comprobante </summary>
        /// <param name="rfc"> R.F.C </param>
        /// <param name="nombre"> NOMBRE </param>
        public void P03CfdReceptor(string rfc
            , string nombre)
        {
            _cfd.Receptor = new Cfdv32.ComprobanteReceptor();

            _cfd.Receptor.rfc = rfc.GetSafeString();
            _cfd.Receptor.nombre = nombre.GetSafeString();

            _cfd.Receptor.Domicilio = null;
        }

        /// <summary> P04: Datos generales de la nómina </summary>
        /// <param name="tipoNomina">Clave del tipo de nómina</param>
        /// <param name="fechaPago">Fecha de pago</param>
        /// <param name="fechaInicialPago">Fecha inicial de pago</param>
        /// <param name="fechaFinalPago">Fecha final de pago</param>
        /// <param name="numDiasPagados">Número de días pagados</param>
        public void P04NominaGenerales(string tipoNomina
            , string fechaPago
            , string fechaInicialPago
            , string fechaFinalPago
            , string numDiasPagados)
        {
            P04NominaGenerales(tipoNomina
                , Convert.ToDateTime(fechaPago)
                , Convert.ToDateTime(fechaInicialPago)
                , Convert.ToDateTime(fechaFinalPago)
                , numDiasPagados.GetSafeDecimal());
        }

        /// <summary> P04:  Datos generales de la nómina </summary>
        /// <param name="tipoNomina">Clave del tipo de nómina</param>
        /// <param name="fechaPago">Fecha de pago</param>
        /// <param name="fechaInicialPago">Fecha inicial de pago</param>
        /// <param name="fechaFinalPago">Fecha final de pago</param>
        /// <param name="numDiasPagados">Número de días pagados</param>
        public void P04NominaGenerales(string tipoNomina
            , DateTime fechaPago
            , DateTime fechaInicialPago
            , DateTime fechaFinalPago
            , decimal numDiasPagados)
        {
            // An unknown clave is handled by GetSafeEnumParse. The resulting value is what ends up
            // in TipoNomina.
            var tipo = tipoNomina.GetSafeEnumParse<c_TipoNomina>();
            P04NominaGenerales(tipo
                , fechaPago
                , fechaInicialPago
                , fechaFinalPago
                , numDiasPagados);
        }

        /// <summary>  P04: Datos generales de la nómina </summary>
        /// <param name="tipoNomina">Clave del tipo de nómina</param>
        /// <param name="fechaPago">Fecha de pago</param>
        /// <param name="fechaInicialPago">Fecha inicial de pago</param>
        /// <param name="fechaFinalPago">Fecha final de pago</param>
        /// <param name="numDiasPagados">Número de días pagados</param>
        public void P04NominaGenerales(c_TipoNomina tipoNomina
            , DateTime fechaPago
            , DateTime fechaInicialPago
            , DateTime fechaFinalPago
            , decimal numDiasPagados)
        {
            _nomina.TipoNomina = tipoNomina;
            _nomina.FechaPago = fechaPago;

            // Only the date parts are compared, so times of day never change the count. Example:
            // the 1st to the 15th gives 14.
            var diferencia = Math.Round((fechaFinalPago.Date - fechaInicialPago.Date).TotalDays, 2);

            // Equal dates are allowed and give a difference of 0.
            if (diferencia < 0)
                throw new Exception("La fecha inicial de pago no puede ser mayor a la final de pago.");

            _nomina.FechaInicialPago = fechaInicialPago;
            _nomina.FechaFinalPago = fechaFinalPago;

            // A zero NumDiasPagados means the count is derived from the period inclusive of both
            // ends. Example: the 1st to the 15th gives 14 + 1 = 15 days.
            if (numDiasPagados == 0)
                _nomina.NumDiasPagados = (decimal) (diferencia + 1);
            else
                _nomina.NumDiasPagados = numDiasPagados;
        }

        /// <summary>  P05: Datos del emisor en la nómina </summary>
        /// <param name="curp"> C.U.R.P, Clave Unica de Registro de Población</param>
        /// <param name="registroPatronal">Registro Patronal</param>
        /// <param name="rfcPatronOrigen">R.F.C. del patrón al cual se coordina el empleador, para el caso de que el patrón incluya información de nómina para trabajadores del campo</param>
        public void P05NominaEmisor(string curp
            , string registroPatronal
            , string rfcPatronOrigen)
        {
            // A new emisor is created on each call, replacing any EntidadSNCF already added by
            // P06.
            _nomina.Emisor = new NominaEmisor();
            _nomina.Emisor.Curp = curp.GetSafeString();
            _nomina.Emisor.RegistroPatronal = registroPatronal.GetSafeString();
            _nomina.Emisor.RfcPatronOrigen = rfcPatronOrigen;
        }

        /// <summary>  P06: Datos de la entidad en la nómina </summary>
        /// <param name="origenRecurso">Clave del origen del recurso</param>
        /// <param name="montoRecursoPropio">Monto del recurso propio</param>
        public void P06NominaEmisorEntidadSNCF(string origenRecurso
            , string montoRecursoPropio)
        {
            var origenRecursoItem = origenRecurso.GetSafeEnumParse<c_OrigenRecurso>();
            var montoRecursoPropioItem = montoRecursoPropio.GetSafeDecimal(true);

            P06NominaEmisorEntidadSNCF(origenRecursoItem
                , montoRecursoPropioItem);
        }

        /// <summary>  P06: Datos de la entidad en la nómina </summary>
        /// <param name="origenRecurso">Clave del origen del recurso</param>
        /// <param name="montoRecursoPropio">Monto del recurso propio</param>
        public void P06NominaEmisorEntidadSNCF(c_OrigenRecurso origenRecurso
            , decimal? montoRecursoPropio)
        {
            // The emisor is created when missing, so this step may run before P05. When P05 runs
            // afterwards, it replaces the emisor and drops EntidadSNCF.
            if (_nomina.Emisor == null)
                _nomina.Emisor = new NominaEmisor();

            if (_nomina.Emisor.EntidadSNCF == null)
                _nomina.Emisor.EntidadSNCF = new NominaEmisorEntidadSNCF();

            _nomina.Emisor.EntidadSNCF.OrigenRecurso = origenRecurso;
            _nomina.Emisor.EntidadSNCF.MontoRecursoPropio = montoRecursoPropio ?? 0;
            _nomina.Emisor.EntidadSNCF.MontoRecursoPropio = Math.Round(_nomina.Emisor.EntidadSNCF.MontoRecursoPropio, 2);
            // MontoRecursoPropio is serialized only when a value was given. A null value is stored
            // as 0 but not emitted.
            _nomina.Emisor.EntidadSNCF.MontoRecursoPropioSpecified = montoRecursoPropio.HasValue;
        }

        /// <summary>  P07: Datos del receptor en la nómina </summary>
        /// <param name="curp"> C.U.R.P, Clave Unica de Registro de Población</param>
        /// <param name="numSeguridadSocial">Número de Seguridad Social</param>
        /// <param name="fechaInicioRelLaboral">Fecha de Inicio de la Relación Laboral</param>
        /// <param name="antiguedad">Antigüedad</param>
        /// <param name="tipoContrato">Tipo de contrato</param>
        /// <param name="sindizalizado">Sindicalizado</param>
        /// <param name="tipoJornada">Tipo de Jornada</param>
        /// <param name="tipoRegimen">Tipo de Régimen</param>
        /// <param name="numEmpleado">Número de Empleado</param>
        /// <param name="departamento">Departamento</param>
        /// <param name="puesto">Puesto</param>
        /// <param name="riesgoPuesto">Riesgo de puesto</param>
        /// <param name="periodicidadPago">Periodicidad del Pago</param>
        /// <param name="banco">Banco</param>
        /// <param name="cuentaBancaria"> Cuenta Bancaria </param>
        /// <param name="salarioBaseAcotApor">Salario Base de Cotización</param>
        /// <param name="salarioDiarioIntegrado">Salario Diario Integrado</param>
        /// <param name="claveEntFed">Clave de la entidad federativa</param>
        public void P07NominaReceptor(string curp
            , string numSeguridadSocial
            , string fechaInicioRelLaboral
            , string antiguedad
            , string tipoContrato
            , string sindizalizado
            , string tipoJornada
            , string tipoRegimen
            , string numEmpleado
            , string departamento
            , string puesto
            , string riesgoPuesto
            , string periodicidadPago
            , string banco
            , string cuentaBancaria
            , string salarioBaseAcotApor
            , string salarioDiarioIntegrado
            , string claveEntFed)
        {
            P07NominaReceptor(curp
                , numSeguridadSocial
                , fechaInicioRelLaboral.GetSafeDateTime(true)
                , antiguedad
                , tipoContrato
                , sindizalizado.GetSafeBool(true)
                , tipoJornada
                , tipoRegimen
                , numEmpleado
                , departamento
                , puesto
                , riesgoPuesto
                , periodicidadPago
                , banco
                , cuentaBancaria
                , salarioBaseAcotApor.GetSafeDecimal(true)
                , salarioDiarioIntegrado.GetSafeDecimal(true)
                , claveEntFed);
        }

        /// <summary> P07: Datos del receptor en la nómina </summary>
        /// <param name="curp"> C.U.R.P, Clave Unica de Registro de Población</param>
        /// <param name="numSeguridadSocial">Número de Seguridad Social</param>
        /// <param name="fechaInicioRelLaboral">Fecha de Inicio de la Relación Laboral</param>
        /// <param name="antiguedad">Antigüedad</param>
        /// <param name="tipoContrato">Tipo de contrato</param>
        /// <param name="sindizalizado">Sindicalizado</param>
        /// <param name="tipoJornada">Tipo de Jornada</param>
        /// <param name="tipoRegimen">Tipo de Régimen</param>
        /// <param name="numEmpleado">Número de Empleado</param>
        /// <param name="departamento">Departamento</param>
        /// <param name="puesto">Puesto</param>
        /// <param name="riesgoPuesto">Riesgo de puesto</param>
        /// <param name="periodicidadPago">Periodicidad del Pago</param>
        /// <param name="banco">Banco</param>
        /// <param name="cuentaBancaria"> Cuenta Bancaria </param>
        /// <param name="salarioBaseAcotApor">Salario Base de Cotización</param>
        /// <param name="salarioDiarioIntegrado">Salario Diario Integrado</param>
        /// <param name="claveEntFed">Clave de la entidad federativa</param>
        public void P07NominaReceptor(string curp
            , string numSeguridadSocial
            , DateTime? fechaInicioRelLaboral
            , string antiguedad
            , string tipoContrato
            , bool? sindizalizado
            , string tipoJornada
            , string tipoRegimen
            , string numEmpleado
            , string departamento
            , string puesto
            , string riesgoPuesto
            , string periodicidadPago
            , string banco
            , string cuentaBancaria
            , decimal? salarioBaseAcotApor
            , decimal? salarioDiarioIntegrado
            , string claveEntFed)
        {
            // A new receptor is created on each call, which discards any SubContratación entries
            // already added by P08. P08 should therefore run after P07.
            _nomina.Receptor = new NominaReceptor();
            _nomina.Receptor.Curp = curp.GetSafeString();
            _nomina.Receptor.NumSeguridadSocial = numSeguridadSocial.GetSafeString();
            // When no start date is given, Now fills the field only so it is non-null. The
            // Specified flag keeps it out of the XML.
            _nomina.Receptor.FechaInicioRelLaboral = fechaInicioRelLaboral ?? DateTime.Now;
            _nomina.Receptor.FechaInicioRelLaboralSpecified = fechaInicioRelLaboral.HasValue;
            _nomina.Receptor.Antigüedad = antiguedad.GetSafeString();

            // Antigüedad is computed only when none was supplied and a start date exists. It uses
            // FechaFinalPago, so P04 must have run first. Otherwise the default date is used.
            if (string.IsNullOrEmpty(_nomina.Receptor.Antigüedad)
                && fechaInicioRelLaboral.HasValue)
                _nomina.Receptor.Antigüedad = GetAntiguedad(fechaInicioRelLaboral.Value, _nomina.FechaFinalPago);

            _nomina.Receptor.TipoContrato = tipoContrato.GetSafeString();
            if (sindizalizado != null)
            {
                _nomina.Receptor.Sindicalizado = sindizalizado.Value ? NominaReceptorSindicalizado.Sí : NominaReceptorSindicalizado.No;
                _nomina.Receptor.SindicalizadoSpecified = true;
            }
            else
                _nomina.Receptor.SalarioDiarioIntegradoSpecified = false;

            _nomina.Receptor.TipoJornada = tipoJornada.GetSafeString();
            // The Specified flag follows the raw argument, not the GetSafeString result.
            _nomina.Receptor.TipoJornadaSpecified = tipoJornada != null;

            _nomina.Receptor.TipoRegimen = tipoRegimen.GetSafeString();
            _nomina.Receptor.NumEmpleado = numEmpleado.GetSafeString();
            _nomina.Receptor.Departamento = departamento.GetSafeString();
            _nomina.Receptor.Puesto = puesto.GetSafeString();
            _nomina.Receptor.RiesgoPuesto = riesgoPuesto.GetSafeString();
            _nomina.Receptor.RiesgoPuestoSpecified = _nomina.Receptor.RiesgoPuesto != null;
            _nomina.Receptor.PeriodicidadPago = periodicidadPago.GetSafeString();

            // For TipoNomina E, PeriodicidadPago is always replaced with "99", whatever the caller
            // passed. P04 must run before this step for the check to see the type.
            if (_nomina.TipoNomina == c_TipoNomina.E)
                _nomina.Receptor.PeriodicidadPago = "99";

            _nomina.Receptor.Banco = banco.GetSafeString();
            _nomina.Receptor.BancoSpecified = banco != null;
            _nomina.Receptor.CuentaBancaria = cuentaBancaria.GetSafeString();

            // An 18-character account drops Banco and its Specified flag, even when a bank was
            // supplied.
            if (_nomina.Receptor.CuentaBancaria != null
                && _nomina.Receptor.CuentaBancaria.Length == 18)
            {
                _nomina.Receptor.Banco = null;
                _nomina.Receptor.BancoSpecified = false;
            }

            // Both salary amounts are rounded to 2 decimals and serialized only when a value was
            // supplied.
            _nomina.Receptor.SalarioBaseCotApor = salarioBaseAcotApor ?? 0;
            _nomina.Receptor.SalarioBaseCotApor = Math.Round(_nomina.Receptor.SalarioBaseCotApor, 2);
            _nomina.Receptor.SalarioBaseCotAporSpecified = salarioBaseAcotApor.HasValue;
            _nomina.Receptor.SalarioDiarioIntegrado = salarioDiarioIntegrado ?? 0;
            _nomina.Receptor.SalarioDiarioIntegrado = Math.Round(_nomina.Receptor.SalarioDiarioIntegrado, 2);
            _nomina.Receptor.SalarioDiarioIntegradoSpecified = salarioDiarioIntegrado.HasValue;

            // ClaveEntFed is parsed from its text through GetSafeEnumParse.
            _nomina.Receptor.ClaveEntFed = claveEntFed.GetSafeEnumParse<c_Estado>();
        }

        /// <summary>
        /// P08: Datos de la subcontratación en la nómina
        /// </summary>
        /// <param name="rfcLabora">R.F.C de la empresa que recibe los servicios / Rfc de la empresa contratista.</param>
        /// <param name="porcentajeTiempo">Porcentaje de subcontratación.</param>
        public void P08NominaReceptorSubContratacion(string rfcLabora
            , string porcentajeTiempo)
        {
            P08NominaReceptorSubContratacion(rfcLabora
                , porcentajeTiempo.GetSafeDecimal());
        }

        /// <summary>
        /// P08: Datos de la subcontratación en la nómina
        /// </summary>
        /// <param name="rfcLabora">R.F.C de la empresa que recibe los servicios / Rfc de la empresa contratista.</param>
        /// <param name="porcentajeTiempo">Porcentaje de subcontratación.</param>
        public void P08NominaReceptorSubContratacion(string rfcLabora
            , decimal porcentajeTiempo)
        {
            // Each call appends one entry. Repeated RFCs are not merged.
            if (_nomina.Receptor == null)
                _nomina.Receptor = new NominaReceptor();

            if (_nomina.Receptor.SubContratacion == null)
                _nomina.Receptor.SubContratacion = new System.Collections.Generic.List<NominaReceptorSubContratacion>();

            _nomina.Receptor.SubContratacion.Add(new NominaReceptorSubContratacion()
            {
                RfcLabora = rfcLabora.GetSafeString(),
                PorcentajeTiempo = porcentajeTiempo.GetSafeDecimal(3)
            });
        }

        /// <summary>
        /// P09: Datos de las percepciones en la nómina
        /// </summary>
        /// <param name="tipoPercepcion"> Clave del tipo de percepción </param>
        /// <param name="clave"> Clave de la percepción</param>
        /// <param name="concepto">Concepto de la percepción</param>
        /// <param name="importeGravado">Importe gravado de la percepción </param>
        /// <param name="importeExento">Importe exento de la percepción</param>
        public void P09NominaPercepcionesAgregar(string tipoPercepcion
            , string clave
            , string concepto
            , string importeGravado
            , string importeExento)
        {
            P09NominaPercepcionesAgregar(tipoPercepcion
                , clave
                , concepto
                , importeGravado.GetSafeDecimal()
                , importeExento.GetSafeDecimal());
        }

        /// <summary> P09: Datos de las percepciones en la nómina </summary>
        /// <param name="tipoPercepcion"> Clave del tipo de percepción </param>
        /// <param name="clave"> Clave de la percepción</param>
        /// <param name="concepto">Concepto de la percepción</param>
        /// <param name="importeGravado">Importe gravado de la percepción </param>
        /// <param name="importeExento">Importe exento de la percepción</param>
        public void P09NominaPercepcionesAgregar(string tipoPercepcion
            , string clave
            , string concepto
            , decimal importeGravado
            , decimal importeExento)
        {
            if (_nomina.Percepciones == null)
                _nomina.Percepciones = new NominaPercepciones();

            if (_nomina.Percepciones.Percepcion == null)
                _nomina.Percepciones.Percepcion = new System.Collections.Generic.List<NominaPercepcionesPercepcion>();

            _nomina.Percepciones.Percepcion.Add(new NominaPercepcionesPercepcion()
            {
                TipoPercepcion = tipoPercepcion.GetSafeString(),
                Clave = clave.GetSafeString(),
                Concepto = concepto.GetSafeString(),
                ImporteGravado = Math.Round(importeGravado, 2),
                ImporteExento = Math.Round(importeExento, 2)
            });

            // Comprobar los totales
            ComprobarPercepciones();
        }

        /// <summary>
        /// P09: Datos de las percepciones en la nómina
        /// </summary>
        /// <param name="tipoPercepcion">Tipo de percepción</param>
        /// <param name="clave">Clave de la percepción.</param>
        /// <param name="concepto">Concepto de la percepción.</param>
        /// <param name="importeGravado">Importe gravado de la percepción.</param>
        /// <param name="importeExento">Importe exento de la percepción.</param>
        /// <param name="valorMercado">Valor de mercado de las acciones o títulos otorgados (ISAN) en el caso de que se otorgue la percepción mediante acciones o títulos en términos del antepenúltimo párrafo del Artículo 94 de la LISR vigente.</param>
        /// <param name="precioAlOtorgarse">Precio al que se otorgó la percepción mediante acciones o títulos en términos del penúltimo párrafo del Artículo 94 de la LISR vigente.</param>
        public void P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(string tipoPercepcion
            , string clave
            , string concepto
            , string importeGravado
            , string importeExento
            , string valorMercado
            , string precioAlOtorgarse)
        {
            P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(tipoPercepcion
                , clave
                , concepto
                , importeGravado.GetSafeDecimal()
                , importeExento.GetSafeDecimal()
                , valorMercado.GetSafeDecimal()
                , precioAlOtorgarse.GetSafeDecimal());
        }

        /// <summary>
        /// P09: Datos de las percepciones en la nómina
        /// </summary>
        /// <param name="tipoPercepcion">Tipo de percepción</param>
        /// <param name="clave">Clave de la percepción.</param>
        /// <param name="concepto">Concepto de la percepción.</param>
        /// <param name="importeGravado">Importe gravado de la percepción.</param>
        /// <param name="importeExento">Importe exento de la percepción.</param>
        /// <param name="valorMercado">Valor de mercado de las acciones o títulos otorgados (ISAN) en el caso de que se otorgue la percepción mediante acciones o títulos en términos del antepenúltimo párrafo del Artículo 94 de la LISR vigente.</param>
        /// <param name="precioAlOtorgarse">Precio al que se otorgó la percepción mediante acciones o títulos en términos del penúltimo párrafo del Artículo 94 de la LISR vigente.</param>
        public void P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(string tipoPercepcion
            , string clave
            , string concepto
            , decimal importeGravado
            , decimal importeExento
            , decimal valorMercado
            , decimal precioAlOtorgarse)
        {
            if (_nomina.Percepciones == null)
                _nomina.Percepciones = new NominaPercepciones();

            if (_nomina.Percepciones.Percepcion == null)
                _nomina.Percepciones.Percepcion = new System.Collections.Generic.List<NominaPercepcionesPercepcion>();

            _nomina.Percepciones.Percepcion.Add(new NominaPercepcionesPercepcion()
            {
                TipoPercepcion = tipoPercepcion,
                Clave = clave.GetSafeString(),
                Concepto = concepto.GetSafeString(),
                ImporteGravado = Math.Round(importeGravado, 2),
                ImporteExento = Math.Round(importeExento, 2),
                AccionesOTitulos = new NominaPercepcionesPercepcionAccionesOTitulos()
                {
                    ValorMercado = valorMercado,
                    PrecioAlOtorgarse = precioAlOtorgarse
                },
                HorasExtra = null
            });

            // AccionesOTitulos values are stored without rounding, unlike the importes.
            ComprobarPercepciones();
        }

        /// <summary>
        /// P09: Datos de las percepciones en la nómina
        /// </summary>
        /// <param name="tipoPercepcion">Tipo de percepción</param>
        /// <param name="clave">Clave de la percepción.</param>
        /// <param name="concepto">Concepto de la percepción.</param>
        /// <param name="importeGravado">Importe gravado de la percepción.</param>
        /// <param name="importeExento">Importe exento de la percepción.</param>
        /// <param name="dias">Días por la cuales se pagan las horas extras.</param>
        /// <param name="tipoHoras">Tipos de horas.</param>
        /// <param name="horasExtras">Horas extras trabajadas.</param>
        /// <param name="importePagado">Monto del pago correspondiente.</param>
        public void P09NominaPercepcionesAgregarPercepcionConHorasExtras(string tipoPercepcion
            , string clave
            , string concepto
            , string importeGravado
            , string importeExento
            , string dias
            , string tipoHoras
            , string horasExtras
            , string importePagado)
        {
            // int.Parse throws on empty or non-numeric dias or horasExtras instead of defaulting.
            P09NominaPercepcionesAgregarPercepcionConHorasExtras(tipoPercepcion
                , clave
                , concepto
                , importeGravado.GetSafeDecimal()
                , importeExento.GetSafeDecimal()
                , int.Parse(dias)
                , tipoHoras
                , int.Parse(horasExtras)
                , importePagado.GetSafeDecimal());
        }

        /// <summary>
        /// P09: Datos de las percepciones en la nómina
        /// </summary>
        /// <param name="tipoPercepcion">Tipo de percepción</param>
        /// <param name="clave">Clave de la percepción.</param>
        /// <param name="concepto">Concepto de la percepción.</param>
        /// <param name="importeGravado">Importe gravado de la percepción.</param>
        /// <param name="importeExento">Importe exento de la percepción.</param>
        /// <param name="dias">Días por la cuales se pagan las horas extras.</param>
        /// <param name="tipoHoras">Tipos de horas.</param>
        /// <param name="horasExtras">Horas extras trabajadas.</param>
        /// <param name="importePagado">Monto del pago correspondiente.</param>
        public void P09NominaPercepcionesAgregarPercepcionConHorasExtras(string tipoPercepcion
            , string clave
            , string concepto
            , decimal importeGravado
            , decimal importeExento
            , int dias
            , string tipoHoras
            , int horasExtras
            , decimal importePagado)
        {
            // La percepción debe ser "019 Horas extra"
            if (_nomina.Percepciones == null)
                _nomina.Percepciones = new NominaPercepciones();

            if (_nomina.Percepciones.Percepcion == null)
                _nomina.Percepciones.Percepcion = new System.Collections.Generic.List<NominaPercepcionesPercepcion>();

            // An existing percepción with the same type and clave is reused. Its amounts are left
            // unchanged, and only a new HorasExtra entry is appended. Concepto and the importes
            // passed on later calls are ignored.
            var percepcion = _nomina.Percepciones.Percepcion.FirstOrDefault(c => c.TipoPercepcion == tipoPercepcion && c.Clave == clave);

            if (percepcion == null)
            {
                percepcion = new NominaPercepcionesPercepcion
                {
                    TipoPercepcion = tipoPercepcion.GetSafeString(),
                    Clave = clave.GetSafeString(),
                    Concepto = concepto.GetSafeString(),
                    ImporteGravado = Math.Round(importeGravado, 2),
                    ImporteExento = Math.Round(importeExento, 2)
                };
                // A newly created percepción is added to the list before its HorasExtra is filled.
                // Because the list holds the same object, it still receives the entry.
                _nomina.Percepciones.Percepcion.Add(percepcion);
            }

            if (percepcion.HorasExtra == null)
                percepcion.HorasExtra = new System.Collections.Generic.List<NominaPercepcionesPercepcionHorasExtra>();

            var horasExtra = new NominaPercepcionesPercepcionHorasExtra();
            horasExtra.Dias = dias;
            horasExtra.TipoHoras = tipoHoras.GetSafeString();
            horasExtra.HorasExtra = horasExtras;
            horasExtra.ImportePagado = Math.Round(importePagado, 2);

            percepcion.HorasExtra.Add(horasExtra);

            // Comprobar los totales
            ComprobarPercepciones();
        }

        /// <summary>
        /// P10: Datos de jubilación, pensión, retiro
        /// </summary>
        /// <param name="totalUnaExhibicion">Monto total en una sola exhibición </param>
        /// <param name="totalParcialidad">Monto total en parcialidad.</param>
        /// <param name="montoDiario">Este dato se deberá obtener dividiendo el TotalPagado menos el ISR, entre los días efectivamente trabajados.</param>
        /// <param name="ingresoAcumulable">Monto de ingreso acumulable de la retención.</param>
        /// <param name="ingresoNoAcumulable">Monto de ingreso no acumulable de la retención.</param>
        public void P10NominaJubilacionPensionRetiro(string totalUnaExhibicion
            , string totalParcialidad
            , string montoDiario
            , string ingresoAcumulable
            , string ingresoNoAcumulable)
        {
            P10NominaJubilacionPensionRetiro(totalUnaExhibicion.GetSafeDecimal(true)
                , totalParcialidad.GetSafeDecimal(true)
                , montoDiario.GetSafeDecimal(true)
                , ingresoAcumulable.GetSafeDecimal()
                , ingresoNoAcumulable.GetSafeDecimal());
        }

        /// <summary> P10: Datos de jubilación, pensión, retiro</summary>
        /// <param name="totalUnaExhibicion">Monto total en una sola exhibición </param>
        /// <param name="totalParcialidad">Monto total en parcialidad.</param>
        /// <param name="montoDiario">Este dato se deberá obtener dividiendo el TotalPagado menos el ISR, entre los días efectivamente trabajados.</param>
        /// <param name="ingresoAcumulable">Monto de ingreso acumulable de la retención.</param>
        /// <param name="ingresoNoAcumulable">Monto de ingreso no acumulable de la retención.</param>
        public void P10NominaJubilacionPensionRetiro(decimal? totalUnaExhibicion
            , decimal? totalParcialidad
            , decimal? montoDiario
            , decimal ingresoAcumulable
            , decimal ingresoNoAcumulable)
        {
            // Percepciones must already exist, so at least one percepción has to be added before
            // this step. Otherwise a NullReferenceException is thrown.
            if (_nomina.Percepciones.JubilacionPensionRetiro == null)
                _nomina.Percepciones.JubilacionPensionRetiro =
                    new NominaPercepcionesJubilacionPensionRetiro();

            // Each nullable amount is stored as 0 when absent and emitted only if supplied.
            // IngresoAcumulable and IngresoNoAcumulable are always set.
            _nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion = totalUnaExhibicion ?? 0;
            _nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion =
                Math.Round(_nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion, 2);
            _nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicionSpecified = totalUnaExhibicion.HasValue;
            _nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad = totalParcialidad ?? 0;
            _nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad =
                Math.Round(_nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad, 2);
            _nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidadSpecified = totalParcialidad.HasValue;
            _nomina.Percepciones.JubilacionPensionRetiro.MontoDiario = montoDiario ?? 0;
            _nomina.Percepciones.JubilacionPensionRetiro.MontoDiario =
                Math.Round(_nomina.Percepciones.JubilacionPensionRetiro.MontoDiario, 2);
            _nomina.Percepciones.JubilacionPensionRetiro.MontoDiarioSpecified = montoDiario.HasValue;

            _nomina.Percepciones.JubilacionPensionRetiro.IngresoAcumulable = Math.Round(ingresoAcumulable, 2);
            _nomina.Percepciones.JubilacionPensionRetiro.IngresoNoAcumulable = Math.Round(ingresoNoAcumulable, 2);
        }

        /// <summary>
        /// P11: Datos de separación, indemnizacion en la nomina
        /// </summary>
        /// <param name="totalPagado">Importe total a pagar</param>
        /// <param name="numAniosServicio">Número de años de servicio </param>
        /// <param name="ultimoSueldoMensOrd">Último sueldo mensual ordinario</param>
        /// <param name="ingresoAcumulable">Monto de ingreso acumulable de la retención.</param>
        /// <param name="ingresoNoAcumulable">Monto de ingreso no acumulable de la retención.</param>
        public void P11NominaSeparacionIndemnizacion(string totalPagado
            , string numAniosServicio
            , string ultimoSueldoMensOrd
            , string ingresoAcumulable
            , string ingresoNoAcumulable)
        {
            P11NominaSeparacionIndemnizacion(totalPagado.GetSafeDecimal()
                , int.Parse(numAniosServicio)
                , ultimoSueldoMensOrd.GetSafeDecimal()
                , ingresoAcumulable.GetSafeDecimal()
                , ingresoNoAcumulable.GetSafeDecimal());
        }

        /// <summary>
        /// P11: Datos de separación, indemnizacion en la nomina
        /// </summary>
        /// <param name="totalPagado">Importe total a pagar</param>
        /// <param name="numAniosServicio">Número de años de servicio </param>
        /// <param name="ultimoSueldoMensOrd">Último sueldo mensual ordinario</param>
        /// <param name="ingresoAcumulable">Monto de ingreso acumulable de la retención.</param>
        /// <param name="ingresoNoAcumulable">Monto de ingreso no acumulable de la retención.</param>
        public void P11NominaSeparacionIndemnizacion(decimal totalPagado
            , int numAniosServicio
            , decimal ultimoSueldoMensOrd
            , decimal ingresoAcumulable
            , decimal ingresoNoAcumulable)
        {
            // Unlike P10, this step creates Percepciones when missing, so it can run before any
            // percepción has been added.
            if (_nomina.Percepciones == null)
                _nomina.Percepciones = new NominaPercepciones();
            if (_nomina.Percepciones.SeparacionIndemnizacion == null)
                _nomina.Percepciones.SeparacionIndemnizacion = new NominaPercepcionesSeparacionIndemnizacion();

            _nomina.Percepciones.SeparacionIndemnizacion.TotalPagado = Math.Round(totalPagado, 2);
            // Years of service are stored as given, with no range check.
            _nomina.Percepciones.SeparacionIndemnizacion.NumAñosServicio = numAniosServicio;
            _nomina.Percepciones.SeparacionIndemnizacion.UltimoSueldoMensOrd = Math.Round(ultimoSueldoMensOrd, 2);

            _nomina.Percepciones.SeparacionIndemnizacion.IngresoAcumulable = Math.Round(ingresoAcumulable, 2);
            _nomina.Percepciones.SeparacionIndemnizacion.IngresoNoAcumulable = Math.Round(ingresoNoAcumulable, 2);
        }
	
        /// <summary>
        /// P12: Datos de las deducciones en la nómina
        /// </summary>
        /// <param name="tipoDeduccion">Clave del tipo de deducción</param>
        /// <param name="clave">Clave de la dedución</param>
        /// <param name="concepto">Concepto de la deducción</param>
        /// <param name="importe">Importe de la deducción</param>
        public void P12NominaDeduccionesAgregarDeduccion(string tipoDeduccion
            , string clave
            , string concepto
            , string importe)
        {
            P12NominaDeduccionesAgregarDeduccion(tipoDeduccion
                , clave
                , concepto
                , importe.GetSafeDecimal());
        }

        /// <summary>
        /// P12: Datos de las deducciones en la nómina
        /// </summary>
        /// <param name="tipoDeduccion">Clave del tipo de deducción</param>
        /// <param name="clave">Clave de la dedución</param>
        /// <param name="concepto">Concepto de la deducción</param>
        /// <param name="importe">Importe de la deducción</param>
        public void P12NominaDeduccionesAgregarDeduccion(string tipoDeduccion
            , string clave
            , string concepto
            , decimal importe)
        {
            if (_nomina.Deducciones == null)
                _nomina.Deducciones = new NominaDeducciones();

            if (_nomina.Deducciones.Deduccion == null)
                _nomina.Deducciones.Deduccion = new System.Collections.Generic.List<NominaDeduccionesDeduccion>();

            _nomina.Deducciones.Deduccion.Add(new NominaDeduccionesDeduccion()
            {
                TipoDeduccion = tipoDeduccion,
                Clave = clave.GetSafeString(),
                Concepto = concepto.GetSafeString(),
                Importe = Math.Round(importe, 2)
            });

            // Comprobar los totales
            ComprobarDeducciones();
        }

        /// <summary>
        /// P13: Datos de otros pagos en la nómina
        /// </summary>
        /// <param name="tipoOtroPago">Clave del tipo de otro pago</param>
        /// <param name="clave">Clave del otro pago</param>
        /// <param name="concepto">Concepto del otro pago</param>
        /// <param name="importe">Importe del otro pago</param>
        public void P13NominaOtrosPagosAgregar(string tipoOtroPago
            , string clave
            , string concepto
            , string importe)
        {
            P13NominaOtrosPagosAgregar(tipoOtroPago
                , clave
                , concepto
                , importe.GetSafeDecimal());
        }

        /// <summary>
        /// P13: Datos de otros pagos en la nómina
        /// </summary>
        /// <param name="tipoOtroPago">Clave del tipo de otro pago</param>
        /// <param name="clave">Clave del otro pago</param>
        /// <param name="concepto">Concepto del otro pago</param>
        /// <param name="importe">Importe del otro pago</param>
        public void P13NominaOtrosPagosAgregar(string tipoOtroPago
            , string clave
            , string concepto
            , decimal importe)
        {
            if (_nomina.OtrosPagos == null)
                _nomina.OtrosPagos = new System.Collections.Generic.List<NominaOtroPago>();

            _nomina.OtrosPagos.Add(new NominaOtroPago()
            {
                TipoOtroPago = tipoOtroPago,
                Clave = clave.GetSafeString(),
                Concepto = concepto.GetSafeString(),
                Importe = Math.Round(importe, 2),
                SubsidioAlEmpleo = null,
                CompensacionSaldosAFavor = null
            });

            // TotalOtrosPagos is recomputed from the whole list on each addition. Example: 200.00
            // and 35.50 give 235.50.
            _nomina.TotalOtrosPagos = Math.Round(_nomina.OtrosPagos.Sum(c => c.Importe), 2);
            _nomina.TotalOtrosPagosSpecified = true;
        }

        /// <summary>
        /// P14: Datos de otros pagos con subsidio al empleo
        /// </summary>
        /// <param name="tipoOtroPago">Clave del tipo de otro pago</param>
        /// <param name="clave">Clave del otro pago</param>
        /// <param name="concepto">Concepto del otro pago</param>
        /// <param name="importe">Importe del otro pago</param>
        /// <param name="subsidioCausado">Subsidio causado</param>
        public void P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(string tipoOtroPago
            , string clave
            , string concepto
            , string importe
            , string subsidioCausado)
        {
            P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(tipoOtroPago
                , clave
                , concepto
                , importe.GetSafeDecimal()
                , subsidioCausado.GetSafeDecimal());
        }

        /// <summary>
        /// P14: Datos de otros pagos con subsidio al empleo
        /// </summary>
        /// <param name="tipoOtroPago">Clave del tipo de otro pago</param>
        /// <param name="clave">Clave del otro pago</param>
        /// <param name="concepto">Concepto del otro pago</param>
        /// <param name="importe">Importe del otro pago</param>
        /// <param name="subsidioCausado">Subsidio causado</param>
        public void P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(string tipoOtroPago
            , string clave
            , string concepto
            , decimal importe
            , decimal subsidioCausado)
        {
            if (_nomina.OtrosPagos == null)
                _nomina.OtrosPagos = new System.Collections.Generic.List<NominaOtroPago>();

            _nomina.OtrosPagos.Add(new NominaOtroPago()
            {
                TipoOtroPago = tipoOtroPago,
                Clave = clave.GetSafeString(),
                Concepto = concepto.GetSafeString(),
                Importe = Math.Round(importe, 2),
                SubsidioAlEmpleo = new NominaOtroPagoSubsidioAlEmpleo()
                {
                    SubsidioCausado = Math.Round(subsidioCausado, 2)
                },
                CompensacionSaldosAFavor = null
            });

            // Otros pagos with subsidio share the same list and total as plain otros pagos.
            _nomina.TotalOtrosPagos = Math.Round(_nomina.OtrosPagos.Sum(c => c.Importe), 2);
            _nomina.TotalOtrosPagosSpecified = true;
        }

        /// <summary>
        /// P15: Datos de incapacidades
        /// </summary>
        /// <param name="diasIcapacidad">Número de días de la incapacidad</param>
        /// <param name="tipoIncapacidad">Tipo de incapacidad</param>
        /// <param name="importeMonetario">Importe monetario de la incapacidad</param>
        public void P15NominaIncapacidades(string diasIcapacidad
            , string tipoIncapacidad
            , string importeMonetario)
        {
            // int.Parse throws on an empty or non-numeric days value.
            P15NominaIncapacidades(int.Parse(diasIcapacidad)
                , tipoIncapacidad
                , importeMonetario.GetSafeDecimal(true));
        }

        /// <summary>
        /// P15: Datos de incapacidades
        /// </summary>
        /// <param name="diasIcapacidad">Número de días de la incapacidad</param>
        /// <param name="tipoIncapacidad">Tipo de incapacidad</param>
        /// <param name="importeMonetario">Importe monetario de la incapacidad</param>
        public void P15NominaIncapacidades(int diasIcapacidad
            , string tipoIncapacidad
            , decimal? importeMonetario)
        {
            if (_nomina.Incapacidades == null)
                _nomina.Incapacidades = new System.Collections.Generic.List<NominaIncapacidad>();

            // A missing importe is stored as 0 and marked unspecified, so it is not serialized.
            var importeMonetarioItem = default(decimal);
            if (importeMonetario.HasValue)
                importeMonetarioItem = Math.Round(importeMonetario.Value, 2);

            _nomina.Incapacidades.Add(new NominaIncapacidad()
            {
                DiasIncapacidad = diasIcapacidad,
                TipoIncapacidad = tipoIncapacidad,
                ImporteMonetario = importeMonetarioItem,
                ImporteMonetarioSpecified = importeMonetario.HasValue
            });
        }

        /// <summary> Obtiene los datos del certificado del archivo (.cer) </summary>
        /// <param name="rutaCertificado"> Ruta del archivo (.cer) </param>
        /// <returns> TRUE si se leyó exitosamente el archivo, FALSE en caso contrario </returns>
        public bool P20DatosGenerales(string rutaCertificado)
        {
            // A missing file returns false without setting MensajeError.
            if (!File.Exists(rutaCertificado))
                return false;

            return P20DatosGenerales(File.ReadAllBytes(rutaCertificado));
        }

        /// <summary> Obtiene los datos del certificado del archivo (.cer) </summary>
        /// <param name="certificado"> Contenido del certificado en bytes </param>
        /// <returns> TRUE si se leyó exitosamente el archivo, FALSE en caso contrario </returns>
        public bool P20DatosGenerales(byte[] certificado)
        {
            var cer = new Certificado();
            var result = cer.LeerCertificado(certificado);
            // The certificate and its serial number are assigned even when reading fails. They
            // hold whatever the reader left.
            _cfd.certificado = cer.CertificadoBase64;
            _cfd.noCertificado = cer.Serie;

            if (result)
                return true;

            // Error
            MensajeError = cer.MensajeError;
            return false;
        }

        /// <summary> Genera la cadena original </summary>
        /// <returns> TRUE si se generó la cadena original exitosamente, FALSE en caso contrario </returns>
        public bool P21GenerarCadenaOriginal()
        {
            try
            {
                // The nómina totals and the Complemento are rebuilt here on every call, so the
                // cadena original always reflects entries added since the last call. Entries added
                // afterwards require this method to run again.
                ComprobarPreReqCfdi();

                // Generar la cadena original del comprobante fiscal digital
                var cadenaOriginal = new CadenaOriginal();
                // The cadena original is built from _cfd alone. The nómina only takes part through
                // the Complemento that ComprobarPreReqCfdi has just attached.
                if (cadenaOriginal.GenerarCadenaV32(_cfd))
                {
                    _cadenaOriginalCfd = cadenaOriginal.Cadena;
                    return true;
                }
                // Error
                _mensajeError = cadenaOriginal.MensajeError;
                return false;
            }
            catch (Exception ex)
            {
                _mensajeError = ex.Message;
                return false;
            }
        }

        /// <summary> Genera el sello digital SHA1 </summary>
        /// <param name="rutaLlave"> Ruta del archivo llave (.key) </param>
        /// <param name="passwordKey"> Password de la llave (.key) </param>
        /// <returns> TRUE si se generó el sello digital exitosamente, FALSE en caso contrario </returns>
        public bool P22GenerarSelloDigital(string rutaLlave, string passwordKey)
        {
            // A missing key file returns false without setting MensajeError.
            if (!File.Exists(rutaLlave))
                return false;

            return P22GenerarSelloDigital(File.ReadAllBytes(rutaLlave), passwordKey);
        }

        /// <summary> Genera el sello digital SHA1 </summary>
        /// <param name="keyFile"> Contenido del archivo llave (.key) </param>
        /// <param name="passwordKey"> Password de la llave (.key) </param>
        /// <returns> TRUE si se generó el sello digital exitosamente, FALSE en caso contrario </returns>
        public bool P22GenerarSelloDigital(byte[] keyFile, string passwordKey)
        {
            try
            {
                // Comprobar que exista la cadena original
                if (!_cadenaOriginalCfd.ComprobarCampo() && !P21GenerarCadenaOriginal())
                    return false;

                // Generar el sello digital
                var sello = new SelloDigital();
                if (sello.GenerarSelloDigitalSHA1(keyFile, passwordKey, _cadenaOriginalCfd))
                {
                    _selloDigitalCfd = sello.Sello;
                    // The sello is also written into the comprobante, because P23TimbrarDocumento
                    // serializes _cfd as it stands. Stamping before this line sends a document
                    // with no sello.
                    _cfd.sello = sello.Sello;
                    return true;
                }
                // Error
                _mensajeError = sello.MensajeError;
                return false;
            }
            catch (Exception ex)
            {
                _mensajeError = ex.Message;
                return false;
            }
        }

        /// <summary> Timbra el Comprobante Fiscal Digital </summary>
        /// <param name="esPrueba">Indica si es ambiente de pruebas. Tru = pruebas, False Producción. Si es producción se debe meter la KEY en el parámetro key</param>
        /// <param name="validacionPrevia">Indica si hará una validación propia de la estructura del CFDI antes de enviarlo a Timbrar. True = solo valida la estructura, no timbra; False = Solo timbra, no valida</param>
        /// <param name="key">Key de producción</param>
        /// <returns> Objeto con la respuesta del web service </returns>
        public RespuestaTFD P23TimbrarDocumento(bool esPrueba
            , bool validacionPrevia
            , string key)
        {
            try
            {
                return P23TimbrarDocumento(_cfd
                    , esPrueba
                    , validacionPrevia
                    , key);
            }
            catch (Exception ex)
            {
                // Only the message of the wrapped exception is kept. The original type and stack
                // are lost to callers.
                throw new Exception(ex.EnvuelveException().Message);
            }
        }

        /// <summary> Timbra el Comprobante Fiscal Digital </summary>
        /// <param name="cfd">Comprobante fiscal digital</param>
        /// <param name="esPrueba">Indica si es ambiente de pruebas. Tru = pruebas, False Producción. Si es producción se debe meter la KEY en el parámetro key</param>
        /// <param name="validacionPrevia">Indica si hará una validación propia de la estructura del CFDI antes de enviarlo a Timbrar. True = solo valida la estructura, no timbra; False = Solo timbra, no valida</param>
        /// <param name="key">Key de producción</param>
        /// <returns> Objeto con la respuesta del web service </returns>
        public RespuestaTFD P23TimbrarDocumento(Cfdv32.Comprobante cfd
            , bool esPrueba
            , bool validacionPrevia
            , string key)
        {
            try
            {
                // Obtener el comprobante en bytes
                var xmlDocument = cfd.SerializeBytes("UTF-8");

                // Validar el comprobante
                if (validacionPrevia)
                {
                    var validador = new ValidaEsquema();
                    if (!validador.Validar(xmlDocument, true, "cfdv32.xsd"))
                    {
                        var respuestaError = new RespuestaTFD()
                        {
                            OperacionExitosa = false,
                            MensajeError = validador.MensajeError
                        };
                        
                        // The error result is stored in RespuestaTfd as well as returned, so the
                        // property always holds the last outcome.
                        RespuestaTfd = respuestaError;
                        return RespuestaTfd;
                    }
                }

                // Timbrar el comprobante
                var servicio = new WsTimbrado();
                RespuestaTfd = servicio.Timbrar32(xmlDocument, esPrueba, key);

                // Si se timbró, guardar el XML en el comprobante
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

        /// <summary> Comprueba los requisitos para generar el comprobante </summary>
        private void ComprobarPreReqCfdi()
        {
            // _nomina is readonly and created at construction, so this early return is never taken
            // here.
            if (_nomina == null)
                return;

            // Comprobar los totales
            ComprobarTotales();

            // Convertir la nómina a XML
            var nomina = _nomina.Serialize();
            var domNomina = new XmlDocument();
            domNomina.LoadXml(nomina);
            var elementNomina = domNomina.DocumentElement;

            // Asignar los nuevos namespaces
            _cfd.AddXsiSchemaLocationNameSpaces("nomina12", "http://www.sat.gob.mx/nomina12", "http://www.sat.gob.mx/nomina12 http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina12.xsd");

            // Definir el complemento
            if (_cfd.Complemento == null)
                _cfd.Complemento = new Cfdv32.ComprobanteComplemento();

            // Asignar el elemento nómina
            _cfd.Complemento = new Cfdv32.ComprobanteComplemento
            {
                Any = new[] { elementNomina }
            };
        }

        #endregion
    }
}

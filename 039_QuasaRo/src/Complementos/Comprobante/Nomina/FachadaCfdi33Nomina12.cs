/*
 * Builds a CFDI 3.3 payroll receipt with a Nómina 1.2 complement step by step, then seals it and
 * sends it for stamping. Callers fill the receipt through the numbered P-methods, which write into
 * two private objects, comprobante and nomina. The methods that add perceptions or deductions
 * recompute their totals after each addition. P21 computes the single concepto and the receipt
 * totals from nomina, serializes nomina into a complement and builds the cadena original. P22
 * signs that cadena, building it first if it is missing. P23 serializes the receipt, can validate
 * it against schemas, and sends it to the stamping web service; P20 to P22 report errors as false
 * plus MensajeError, while P23 throws.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Xml;
using QuasaRo.Cfdv33;
using QuasaRo.Utilerias.Lector;
using QuasaRo.WebServices.TimbradoCfdi.v33;

namespace QuasaRo.Complementos.Comprobante.Nomina {
    public class FachadaCfdi33Nomina12 {
        /// <summary>
        /// Sets both cultures of the calling thread to en-US, so culture-sensitive parsing and
        /// formatting on this thread, such as the Convert.ToDateTime calls in the string overloads,
        /// use en-US. The change stays on the thread after this object is gone and affects all
        /// other code running on it.
        /// </summary>
        public FachadaCfdi33Nomina12() {
            var cultureNomina = CultureInfo.CreateSpecificCulture("en-US");
            Thread.CurrentThread.CurrentCulture = cultureNomina;
            Thread.CurrentThread.CurrentUICulture = cultureNomina;
        }

        /// <summary>
        /// Each instance holds one receipt and one payroll complement, and every P-method mutates
        /// them in place. nomina becomes part of comprobante, as XML, only when P21 runs.
        /// </summary>
        private Cfdv33.Comprobante comprobante = new Cfdv33.Comprobante();
        private Nomina nomina = new Nomina();

        public Cfdv33.Comprobante Cfd => comprobante;
        public string MensajeError { get; set; }
        public string CadenaOriginalCfd { get; set; }
        public string SelloDigitalCfd { get; set; }

        /// <summary>
        /// Holds the last stamping result, written only through AsignarRespuestaTfd by P23,
        /// including the failed response built when schema validation fails.
        /// </summary>
        private RespuestaTFD respuestaTfd;
        public RespuestaTFD RespuestaTfd => respuestaTfd;

        private void AsignarRespuestaTfd(RespuestaTFD v) {
            respuestaTfd = v;
        }

        public ResumenCfdv33 ResumenCfdv33 { get; set; }

        /// <summary>
        /// Recomputes the deduction totals from the whole Deduccion list after each P12 call,
        /// creating missing containers first. Each deduction lands in exactly one of the two
        /// subtotals by TipoDeduccion. For example, a "002" of 100.00 and a "001" of 50.00 give
        /// TotalImpuestosRetenidos 100.00, TotalOtrasDeducciones 50.00 and TotalDeducciones 150.00.
        /// The receipt-level Descuento mirrors TotalDeducciones, and CalcularConceptoYTotales sets
        /// it again before serialization.
        /// </summary>
        private void CalcularDeducciones() {
            if (nomina.Deducciones == null) {
                nomina.Deducciones = new NominaDeducciones();
            }
            if (nomina.Deducciones.Deduccion == null) {
                nomina.Deducciones.Deduccion = new List<NominaDeduccionesDeduccion>();
            }
            // Every type except "002" feeds TotalOtrasDeducciones.
            var listOtras = nomina.Deducciones.Deduccion.Where(w => w.TipoDeduccion != "002").ToList();
            // A kind with no entries is marked unspecified so the attribute is left out of the
            // XML, yet the grand total below still adds whatever value that subtotal holds.
            if (listOtras.Count > 0) {
                nomina.Deducciones.TotalOtrasDeducciones = decimal.Round(listOtras.Sum(w => w.Importe), 2);
                nomina.Deducciones.TotalOtrasDeduccionesSpecified = true;
            } else {
                nomina.Deducciones.TotalOtrasDeduccionesSpecified = false;
            }
            // Only type "002" feeds TotalImpuestosRetenidos.
            var listRetenidos = nomina.Deducciones.Deduccion.Where(w => w.TipoDeduccion == "002").ToList();
            if (listRetenidos.Count > 0) {
                nomina.Deducciones.TotalImpuestosRetenidos = decimal.Round(listRetenidos.Sum(w => w.Importe), 2);
                nomina.Deducciones.TotalImpuestosRetenidosSpecified = true;
            } else {
                nomina.Deducciones.TotalImpuestosRetenidosSpecified = false;
            }
            nomina.TotalDeducciones = decimal.Round(nomina.Deducciones.TotalOtrasDeducciones + nomina.Deducciones.TotalImpuestosRetenidos, 2);
            nomina.TotalDeduccionesSpecified = true;
            comprobante.Descuento = decimal.Round(nomina.TotalDeducciones, 2);
            comprobante.DescuentoSpecified = true;
        }

        /// <summary>
        /// Recomputes every perception total from the full Percepcion list and is called after each
        /// P09 variant. It assumes Percepciones and its list exist, which those callers guarantee.
        /// A category total is written only when at least one matching entry exists; otherwise it
        /// keeps its stored value and its Specified flag is left untouched.
        /// </summary>
        private void CalcularPercepciones() {
            // Gravado plus exento of every type outside the two lists below forms TotalSueldos.
            var listGravado = nomina.Percepciones.Percepcion.Where(w => !new[] { "022", "023", "025", "039", "044" }.Contains(w.TipoPercepcion)).ToList();
            if (listGravado.Count > 0) {
                nomina.Percepciones.TotalSueldos = decimal.Round(listGravado.Sum(w => w.ImporteGravado) + listGravado.Sum(w => w.ImporteExento), 2);
                nomina.Percepciones.TotalSueldosSpecified = true;
            }
            // These three types form TotalSeparacionIndemnizacion.
            var listTotalSeparacion = nomina.Percepciones.Percepcion.Where(w => w.TipoPercepcion == "022" || w.TipoPercepcion == "023" || w.TipoPercepcion == "025").ToList();
            if (listTotalSeparacion.Count > 0) {
                nomina.Percepciones.TotalSeparacionIndemnizacion = decimal.Round(listTotalSeparacion.Sum(w => w.ImporteGravado) + listTotalSeparacion.Sum(w => w.ImporteExento), 2);
                nomina.Percepciones.TotalSeparacionIndemnizacionSpecified = true;
            }
            // These two types form TotalJubilacionPensionRetiro.
            var listTotalJubilacionPension = nomina.Percepciones.Percepcion.Where(w => w.TipoPercepcion == "039" || w.TipoPercepcion == "044").ToList();
            if (listTotalJubilacionPension.Count > 0) {
                nomina.Percepciones.TotalJubilacionPensionRetiro = decimal.Round(listTotalJubilacionPension.Sum(w => w.ImporteGravado) + listTotalJubilacionPension.Sum(w => w.ImporteExento), 2);
                nomina.Percepciones.TotalJubilacionPensionRetiroSpecified = true;
            }
            // TotalGravado and TotalExento cover every perception.
            nomina.Percepciones.TotalGravado = decimal.Round(nomina.Percepciones.Percepcion.Sum(w => w.ImporteGravado), 2);
            nomina.Percepciones.TotalExento = decimal.Round(nomina.Percepciones.Percepcion.Sum(w => w.ImporteExento), 2);
            // TotalPercepciones is the sum of the three category totals only. For example, sueldos
            // 1000.00 + separación 0 + jubilación 200.00 = 1200.00.
            nomina.TotalPercepciones = decimal.Round(nomina.Percepciones.TotalSueldos + nomina.Percepciones.TotalSeparacionIndemnizacion + nomina.Percepciones.TotalJubilacionPensionRetiro, 2);
            nomina.TotalPercepcionesSpecified = true;
        }

        /// <summary>
        /// Builds the receipt's only concepto and its totals from nomina. AgregarComplementoNomina
        /// runs it just before serialization, so the totals reflect every P09 to P14 call made up
        /// to then. Example: TotalPercepciones 1200.00, TotalOtrosPagos 50.00 and TotalDeducciones
        /// 150.00 give ValorUnitario and Importe 1250.00, concepto Descuento 150.00, SubTotal
        /// 1250.00 and Total 1100.00.
        /// </summary>
        private void CalcularConceptoYTotales() {
            // Replaces any existing conceptos. The product key, unit key and quantity 1 are the
            // same for every receipt built here.
            comprobante.Conceptos = new ComprobanteConcepto[] {
                new ComprobanteConcepto {
                    ClaveProdServ = "84111505",
                    NoIdentificacion = null,
                    Cantidad=1,
                    ClaveUnidad="ACT",
                    Unidad=null,
                    Descripcion="Pago de nómina",
                    ValorUnitario = decimal.Round(nomina.TotalPercepciones + nomina.TotalOtrosPagos, 2),
                    Importe = decimal.Round(nomina.TotalPercepciones + nomina.TotalOtrosPagos, 2),
                    Descuento = decimal.Round(nomina.TotalDeducciones, 2),
                    DescuentoSpecified= decimal.Round(nomina.TotalDeducciones,2)>0
                }
            };
            // With no deductions recorded, including when P12 was never called, the deduction
            // totals on both the receipt and the complement are zeroed and hidden. This branch
            // runs before Total is computed, so Total subtracts the zeroed value.
            if ((nomina.Deducciones?.Deduccion.Count??0) > 0) {
                comprobante.Descuento = decimal.Round(nomina.TotalDeducciones, 2);
                comprobante.DescuentoSpecified = true;
            } else {
                comprobante.Descuento = Convert.ToDecimal("0.00");
                comprobante.DescuentoSpecified = false;
                nomina.TotalDeducciones = Convert.ToDecimal("0.00");
                nomina.TotalDeduccionesSpecified = false;
            }
            // Without perceptions, the subtotal comes from otros pagos alone and TotalPercepciones
            // is zeroed and hidden. For example, a single otro pago of 50.00 and no deductions
            // give SubTotal 50.00 and Total 50.00.
            if ((nomina.Percepciones?.Percepcion.Count??0) > 0) {
                comprobante.SubTotal = CGlobal.GetSafeDecimal(decimal.Round(nomina.TotalPercepciones + nomina.TotalOtrosPagos, 2), 2);
                comprobante.Total = decimal.Round((nomina.TotalPercepciones + nomina.TotalOtrosPagos) - nomina.TotalDeducciones, 2);
            } else {
                nomina.TotalPercepciones = Convert.ToDecimal("0.00");
                nomina.TotalPercepcionesSpecified = false;
                comprobante.SubTotal = CGlobal.GetSafeDecimal(decimal.Round(nomina.TotalOtrosPagos, 2), 2);
                comprobante.Total = decimal.Round(nomina.TotalOtrosPagos - nomina.TotalDeducciones, 2);
            }
            // Clears the empty tax node that P01 created, so the receipt is serialized without
            // Impuestos.
            comprobante.Impuestos = null;
        }

        /// <summary>
        /// Delegates to NominaAntiguedad. P07 calls it when no antigüedad text is supplied but a
        /// start date is.
        /// </summary>
        public string GetAntiguedad(DateTime fechaInicioRelLaboral, DateTime fechaFinalPago) {
            return NominaAntiguedad.CalculaAntiguedadEmpleado(fechaInicioRelLaboral, fechaFinalPago);
        }

        /// <summary>
        /// The date text is parsed with the thread culture, which the constructor set to en-US.
        /// </summary>
        public void P01CfdGenerales(string serie, string folio, string fechaEmision, string lugarExpedicion) {
            P01CfdGenerales(serie, folio, Convert.ToDateTime(fechaEmision), lugarExpedicion);
        }
        /// <summary>
        /// Fills the receipt header. FormaPago "99", MXN, type N and PUE are fixed, and TipoCambio
        /// is hidden. Only serie, folio, the date and the expedition postal code come from the
        /// caller, each string passing through a CGlobal helper.
        /// </summary>
        public void P01CfdGenerales(string serie, string folio, DateTime fechaEmision, string lugarExpedicion) {
            comprobante.Serie = CGlobal.GetSafeString(serie);
            comprobante.Folio = CGlobal.GetSafeString(folio);
            comprobante.Fecha = fechaEmision;
            comprobante.FormaPago = "99";
            comprobante.FormaPagoSpecified = true;
            comprobante.CondicionesDePago = null;
            comprobante.TipoCambio = 0;
            comprobante.TipoCambioSpecified = false;
            comprobante.Moneda = c_Moneda.MXN;
            comprobante.TipoDeComprobante = c_TipoDeComprobante.N;
            comprobante.MetodoPago = c_MetodoPago.PUE;
            comprobante.MetodoPagoSpecified = true;
            comprobante.LugarExpedicion = CGlobal.GetSafeCodigoPostal(lugarExpedicion);

            // Starts with an empty tax node whose totals are both hidden; CalcularConceptoYTotales
            // later replaces it with null.
            comprobante.Impuestos = new ComprobanteImpuestos {
                Retenciones = null,
                Traslados = null,
                TotalImpuestosRetenidosSpecified = false,
                TotalImpuestosTrasladadosSpecified = false
            };
        }

        /// <summary>
        /// Replaces any earlier Emisor; each value passes through CGlobal.GetSafeString.
        /// </summary>
        public void P02CfdEmisor(string rfc, string nombre, string regimenFiscal) {
            comprobante.Emisor = new ComprobanteEmisor();
            comprobante.Emisor.Rfc = CGlobal.GetSafeString(rfc);
            comprobante.Emisor.Nombre = CGlobal.GetSafeString(nombre);
            comprobante.Emisor.RegimenFiscal = CGlobal.GetSafeString(regimenFiscal);
        }

        /// <summary>
        /// UsoCFDI is fixed to P01 for every receptor.
        /// </summary>
        public void P03CfdReceptor(string rfc, string nombre) {
            comprobante.Receptor = new ComprobanteReceptor {
                Rfc = CGlobal.GetSafeString(rfc),
                Nombre = CGlobal.GetSafeString(nombre),
                UsoCFDI = c_UsoCFDI.P01
            };
        }

        /// <summary>
        /// Dates are parsed with the en-US thread culture; the days text goes through
        /// CGlobal.GetSafeDecimal.
        /// </summary>
        public void P04NominaGenerales(string tipoNomina, string fechaPago, string fechaInicialPago, string fechaFinalPago, string numDiasPagados) {
            P04NominaGenerales(tipoNomina, Convert.ToDateTime(fechaPago), Convert.ToDateTime(fechaInicialPago), Convert.ToDateTime(fechaFinalPago), CGlobal.GetSafeDecimal(numDiasPagados));
        }
        public void P04NominaGenerales(string tipoNomina, DateTime fechaPago, DateTime fechaInicialPago, DateTime fechaFinalPago, decimal numDiasPagados) {
            // Converts the type text to c_TipoNomina through CGlobal.GetSafeEnumParse before
            // delegating.
            var safeTipoNomina = CGlobal.GetSafeEnumParse<c_TipoNomina>(tipoNomina);
            P04NominaGenerales(safeTipoNomina, fechaPago, fechaInicialPago, fechaFinalPago, numDiasPagados);
        }
        /// <summary>
        /// Stores the payroll type and the period. Call it before P07, which reads TipoNomina and
        /// FechaFinalPago.
        /// </summary>
        public void P04NominaGenerales(c_TipoNomina tipoNomina, DateTime fechaPago, DateTime fechaInicialPago, DateTime fechaFinalPago, decimal numDiasPagados) {
            nomina.TipoNomina = tipoNomina;
            nomina.FechaPago = fechaPago;
            // Counts whole days between the period dates, ignoring the time of day; the 1st to the
            // 15th of a month gives 14. If the end comes before the start, this throws before the
            // dates are stored, although TipoNomina and FechaPago are already set.
            var ts = Math.Round((fechaFinalPago.Date - fechaInicialPago.Date).TotalDays, 2);
            if (ts < 0) {
                throw new Exception("El rango de fechas de pago es incorrecto.");
            }
            nomina.FechaInicialPago = fechaInicialPago;
            nomina.FechaFinalPago = fechaFinalPago;
            // A zero day count means the count is derived from the period: the span plus one,
            // counting both ends, so the 1st-to-15th example yields 15 days.
            if (numDiasPagados == 0) {
                nomina.NumDiasPagados = (decimal)(ts + 1);
            } else {
                nomina.NumDiasPagados = numDiasPagados;
            }
        }

        /// <summary>
        /// Replaces the whole Emisor, so an EntidadSNCF from an earlier P06 call is lost; call P05
        /// before P06. RfcPatronOrigen is stored without GetSafeString.
        /// </summary>
        public void P05NominaEmisor(string curp, string registroPatronal, string rfcPatronOrigen) {
            nomina.Emisor = new NominaEmisor {
                Curp=CGlobal.GetSafeString(curp),
                RegistroPatronal=CGlobal.GetSafeString(registroPatronal),
                RfcPatronOrigen=rfcPatronOrigen
            };
        }
        /// <summary>
        /// The amount goes through GetSafeDecimal with true, which here yields the nullable decimal
        /// that the next overload takes.
        /// </summary>
        public void P06NominaEmisorEntidadSNCF(string origenRecurso, string montoRecursoPropio) {
            var safeOrigenRecurso = CGlobal.GetSafeEnumParse<c_OrigenRecurso>(origenRecurso);
            P06NominaEmisorEntidadSNCF(safeOrigenRecurso, CGlobal.GetSafeDecimal(montoRecursoPropio, true));
        }
        /// <summary>
        /// Creates Emisor and EntidadSNCF when they are absent, so this works whether or not P05
        /// has run.
        /// </summary>
        public void P06NominaEmisorEntidadSNCF(c_OrigenRecurso origenRecurso, decimal? montoRecursoPropio) {
            if (nomina.Emisor == null) {
                nomina.Emisor = new NominaEmisor();
            }
            if (nomina.Emisor.EntidadSNCF == null) {
                nomina.Emisor.EntidadSNCF = new NominaEmisorEntidadSNCF();
            }
            nomina.Emisor.EntidadSNCF.OrigenRecurso = origenRecurso;
            // A null amount is stored as 0 but marked unspecified so the attribute is omitted. A
            // value is rounded and emitted: 1234.567 becomes 1234.57 with Specified true.
            nomina.Emisor.EntidadSNCF.MontoRecursoPropio = montoRecursoPropio ?? 0;
            nomina.Emisor.EntidadSNCF.MontoRecursoPropio = decimal.Round(nomina.Emisor.EntidadSNCF.MontoRecursoPropio, 2);
            nomina.Emisor.EntidadSNCF.MontoRecursoPropioSpecified = montoRecursoPropio != null;
        }

        public void P07NominaReceptor(string curp, string numSeguridadSocial, string fechaInicioRelLaboral,
            string antiguedad, string tipoContrato, string sindizalizado, string tipoJornada, string tipoRegimen,
            string numEmpleado, string departamento, string puesto, string riesgoPuesto, string periodicidadPago,
            string banco, string cuentaBancaria, string salarioBaseAcotApor, string salarioDiarioIntegrado, string claveEntFed) {

            // Each optional text goes through a CGlobal helper with true, producing the nullable
            // date, bool and decimals that the typed overload takes.
            P07NominaReceptor(curp, numSeguridadSocial, CGlobal.GetSafeDateTime(fechaInicioRelLaboral, true), antiguedad, tipoContrato, CGlobal.GetSafeBool(sindizalizado, true),
                tipoJornada, tipoRegimen, numEmpleado, departamento, puesto, riesgoPuesto, periodicidadPago, banco,
                cuentaBancaria, CGlobal.GetSafeDecimal(salarioBaseAcotApor, true), CGlobal.GetSafeDecimal(salarioDiarioIntegrado, true), claveEntFed);
        }
        /// <summary>
        /// Replaces the whole Receptor, so SubContratacion entries from an earlier P08 call are
        /// dropped; call P07 before P08. It also needs P04 first, because it reads
        /// nomina.FechaFinalPago and nomina.TipoNomina.
        /// </summary>
        public void P07NominaReceptor(string curp, string numSeguridadSocial, DateTime? fechaInicioRelLaboral,
            string antiguedad, string tipoContrato, bool? sindizalizado, string tipoJornada, string tipoRegimen,
            string numEmpleado, string departamento, string puesto, string riesgoPuesto, string periodicidadPago,
            string banco, string cuentaBancaria, decimal? salarioBaseAcotApor, decimal? salarioDiarioIntegrado, string claveEntFed) {

            nomina.Receptor = new NominaReceptor {
                Curp = CGlobal.GetSafeString(curp),
                NumSeguridadSocial = CGlobal.GetSafeString(numSeguridadSocial),
                FechaInicioRelLaboral = fechaInicioRelLaboral ?? DateTime.Now,
                FechaInicioRelLaboralSpecified = fechaInicioRelLaboral != null,
                Antigüedad=CGlobal.GetSafeString(antiguedad)
            };
            // Computes Antigüedad from the start date to the period end, but only when none was
            // given and a start date exists.
            if (string.IsNullOrEmpty(nomina.Receptor.Antigüedad) && fechaInicioRelLaboral!=null) {
                nomina.Receptor.Antigüedad = GetAntiguedad(fechaInicioRelLaboral.Value, nomina.FechaFinalPago);
            }
            nomina.Receptor.TipoContrato = CGlobal.GetSafeString(tipoContrato);

            if (sindizalizado != null) {
                // True maps to Sí and false to No, and the value is marked for output.
                nomina.Receptor.Sindicalizado = sindizalizado.Value ? NominaReceptorSindicalizado.Sí : NominaReceptorSindicalizado.No;
                nomina.Receptor.SindicalizadoSpecified = true;
            } else {
                nomina.Receptor.SalarioDiarioIntegradoSpecified = false;
            }
            nomina.Receptor.TipoJornada = CGlobal.GetSafeString(tipoJornada);
            // Whether TipoJornada is emitted depends on the raw argument being non-null, not on
            // the value returned by GetSafeString.
            nomina.Receptor.TipoJornadaSpecified = tipoJornada != null;

            nomina.Receptor.TipoRegimen = CGlobal.GetSafeString(tipoRegimen);

            nomina.Receptor.NumEmpleado = CGlobal.GetSafeString(numEmpleado);
            nomina.Receptor.Departamento = CGlobal.GetSafeString(departamento);
            nomina.Receptor.Puesto = CGlobal.GetSafeString(puesto);
            nomina.Receptor.RiesgoPuesto = CGlobal.GetSafeString(riesgoPuesto);
            nomina.Receptor.RiesgoPuestoSpecified = nomina.Receptor.RiesgoPuesto != null;

            nomina.Receptor.PeriodicidadPago = CGlobal.GetSafeString(periodicidadPago);
            // For TipoNomina E, PeriodicidadPago is forced to "99" whatever was passed. This
            // relies on P04 having set TipoNomina.
            if (nomina.TipoNomina == c_TipoNomina.E) {
                nomina.Receptor.PeriodicidadPago = "99";
            }

            nomina.Receptor.Banco = CGlobal.GetSafeString(banco);
            nomina.Receptor.BancoSpecified = banco != null;

            nomina.Receptor.CuentaBancaria = CGlobal.GetSafeString(cuentaBancaria);
            // An 18-character account number removes Banco and hides it, even when a bank was
            // passed. An account of any other length keeps the bank.
            if (nomina.Receptor.CuentaBancaria != null &&nomina.Receptor.CuentaBancaria.Length== 18) {
                nomina.Receptor.Banco = null;
                nomina.Receptor.BancoSpecified = false;
            }

            // Same pattern as the other optional amounts: null becomes 0 with Specified false, and
            // a value is rounded to two decimals.
            nomina.Receptor.SalarioBaseCotApor = salarioBaseAcotApor ?? 0;
            nomina.Receptor.SalarioBaseCotApor = decimal.Round(nomina.Receptor.SalarioBaseCotApor, 2);
            nomina.Receptor.SalarioBaseCotAporSpecified = salarioBaseAcotApor != null;

            nomina.Receptor.SalarioDiarioIntegrado = salarioDiarioIntegrado ?? 0;
            nomina.Receptor.SalarioDiarioIntegrado = decimal.Round(nomina.Receptor.SalarioDiarioIntegrado, 2);
            nomina.Receptor.SalarioDiarioIntegradoSpecified = salarioDiarioIntegrado != null;

            // The state text is converted to c_Estado through CGlobal.GetSafeEnumParse.
            nomina.Receptor.ClaveEntFed = CGlobal.GetSafeEnumParse<c_Estado>(claveEntFed);

        }
        public void P08NominaReceptorSubContratacion(string rfcLabora, string porcentajeTiempo) {
            P08NominaReceptorSubContratacion(rfcLabora, CGlobal.GetSafeDecimal(porcentajeTiempo));
        }
        /// <summary>
        /// Appends one subcontracting entry per call, creating Receptor and the list when absent.
        /// Repeated RfcLabora values are not merged. The percentage passes through GetSafeDecimal
        /// with the argument 3.
        /// </summary>
        public void P08NominaReceptorSubContratacion(string rfcLabora, decimal porcentajeTiempo) {
            if (nomina.Receptor == null) {
                nomina.Receptor = new NominaReceptor();
            }
            if (nomina.Receptor.SubContratacion == null) {
                nomina.Receptor.SubContratacion = new List<NominaReceptorSubContratacion>();
            }
            nomina.Receptor.SubContratacion.Add(new NominaReceptorSubContratacion {
                RfcLabora=CGlobal.GetSafeString(rfcLabora),
                PorcentajeTiempo=CGlobal.GetSafeDecimal(porcentajeTiempo, 3)
            });
        }

        public void P09NominaPercepcionesAgregar(string tipoPercepcion, string clave, string concepto,
            string importeGravado, string importeExento) {
            P09NominaPercepcionesAgregar(tipoPercepcion, clave, concepto, CGlobal.GetSafeDecimal(importeGravado), CGlobal.GetSafeDecimal(importeExento));
        }
        /// <summary>
        /// Appends a new perception on every call, even for a repeated type and clave, then
        /// recomputes every perception total. decimal.Round rounds midpoints to even, so 10.125 is
        /// stored as 10.12.
        /// </summary>
        public void P09NominaPercepcionesAgregar(string tipoPercepcion, string clave, string concepto,
            decimal importeGravado, decimal importeExento) {

            if (nomina.Percepciones == null) {
                nomina.Percepciones = new NominaPercepciones();
            }
            if (nomina.Percepciones.Percepcion == null) {
                nomina.Percepciones.Percepcion = new List<NominaPercepcionesPercepcion>();
            }
            nomina.Percepciones.Percepcion.Add(new NominaPercepcionesPercepcion {
                TipoPercepcion = CGlobal.GetSafeString(tipoPercepcion),
                Clave = CGlobal.GetSafeString(clave),
                Concepto = CGlobal.GetSafeString(concepto),
                ImporteGravado = decimal.Round( importeGravado,2),
                ImporteExento = decimal.Round(importeExento,2)
            });
            CalcularPercepciones();
        }

        public void P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(string tipoPercepcion, string clave,
            string concepto, string importeGravado, string importeExento, string valorMercado, string precioAlOtorgarse) {
            P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(tipoPercepcion, clave, concepto, CGlobal.GetSafeDecimal(importeGravado), CGlobal.GetSafeDecimal(importeExento), CGlobal.GetSafeDecimal(valorMercado), CGlobal.GetSafeDecimal(precioAlOtorgarse));
        }
        /// <summary>
        /// Works like the plain overload, except that TipoPercepcion is stored without
        /// GetSafeString and the entry carries an AccionesOTitulos node whose two values are not
        /// rounded.
        /// </summary>
        public void P09NominaPercepcionesAgregarPercepcionConAccionesOTitulos(string tipoPercepcion, string clave,
            string concepto, decimal importeGravado, decimal importeExento, decimal valorMercado, decimal precioAlOtorgarse) {

            if (nomina.Percepciones == null) {
                nomina.Percepciones = new NominaPercepciones();
            }
            if (nomina.Percepciones.Percepcion == null) {
                nomina.Percepciones.Percepcion = new List<NominaPercepcionesPercepcion>();
            }
            nomina.Percepciones.Percepcion.Add(new NominaPercepcionesPercepcion {
                TipoPercepcion = tipoPercepcion,
                Clave = CGlobal.GetSafeString(clave),
                Concepto = CGlobal.GetSafeString(concepto),
                ImporteGravado = decimal.Round(importeGravado,2),
                ImporteExento = decimal.Round(importeExento,2),
                AccionesOTitulos = new NominaPercepcionesPercepcionAccionesOTitulos {
                    ValorMercado=valorMercado,
                    PrecioAlOtorgarse=precioAlOtorgarse
                },
                HorasExtra=null
            });
            CalcularPercepciones();
        }

        public void P09NominaPercepcionesAgregarPercepcionConHorasExtras(string tipoPercepcion, string clave,
            string concepto, string importeGravado, string importeExento, string dias, string tipoHoras, string horasExtras, string importePagado) {
            // dias and horasExtras use int.Parse, so non-numeric text throws FormatException
            // before anything is stored.
            P09NominaPercepcionesAgregarPercepcionConHorasExtras(tipoPercepcion, clave, concepto, CGlobal.GetSafeDecimal(importeGravado), CGlobal.GetSafeDecimal(importeExento), int.Parse(dias), tipoHoras, int.Parse(horasExtras), CGlobal.GetSafeDecimal(importePagado));
        }
        public void P09NominaPercepcionesAgregarPercepcionConHorasExtras(string tipoPercepcion, string clave,
            string concepto, decimal importeGravado, decimal importeExento, int dias, string tipoHoras, int horasExtras, decimal importePagado) {

            if (nomina.Percepciones == null) {
                nomina.Percepciones = new NominaPercepciones();
            }
            if (nomina.Percepciones.Percepcion == null) {
                nomina.Percepciones.Percepcion = new List<NominaPercepcionesPercepcion>();
            }
            // Hour lines attach to an existing perception with the same TipoPercepcion and Clave.
            // A perception is created from this call's amounts only when none exists. When one is
            // found, this call's concepto and amounts are not applied, so several hour lines share
            // that perception's importes.
            var percepcion = nomina.Percepciones.Percepcion.FirstOrDefault(w => w.TipoPercepcion == tipoPercepcion && w.Clave == clave);
            if (percepcion == null) {
                percepcion = new NominaPercepcionesPercepcion {
                    TipoPercepcion = CGlobal.GetSafeString(tipoPercepcion),
                    Clave = CGlobal.GetSafeString(clave),
                    Concepto = CGlobal.GetSafeString(concepto),
                    ImporteGravado = decimal.Round(importeGravado,2),
                    ImporteExento = decimal.Round(importeExento,2)
                };
                nomina.Percepciones.Percepcion.Add(percepcion);
            }
            if (percepcion.HorasExtra == null) {
                percepcion.HorasExtra = new List<NominaPercepcionesPercepcionHorasExtra>();
            }
            percepcion.HorasExtra.Add(new NominaPercepcionesPercepcionHorasExtra {
                Dias = dias,
                TipoHoras = CGlobal.GetSafeString(tipoHoras),
                HorasExtra = horasExtras,
                ImportePagado = decimal.Round(importePagado,2)
            });
            // Totals are recomputed even when only an hour line was added, which leaves them
            // unchanged in that case.
            CalcularPercepciones();
        }

        public void P10NominaJubilacionPensionRetiro(string totalUnaExhibicion, string totalParcialidad,
            string montoDiario, string ingresoAcumulable, string ingresoNoAcumulable) {
            // The three optional amounts use GetSafeDecimal with true to become nullable; the two
            // income amounts do not.
            P10NominaJubilacionPensionRetiro(CGlobal.GetSafeDecimal(totalUnaExhibicion, true), CGlobal.GetSafeDecimal(totalParcialidad, true), CGlobal.GetSafeDecimal(montoDiario, true), CGlobal.GetSafeDecimal(ingresoAcumulable), CGlobal.GetSafeDecimal(ingresoNoAcumulable));
        }
        /// <summary>
        /// Sets or overwrites the single JubilacionPensionRetiro node; unlike the P09 methods, it
        /// does not touch the perception totals. Each nullable amount follows the pattern of null
        /// stored as 0 with Specified false.
        /// </summary>
        public void P10NominaJubilacionPensionRetiro(decimal? totalUnaExhibicion, decimal? totalParcialidad,
            decimal? montoDiario, decimal ingresoAcumulable, decimal ingresoNoAcumulable) {

            if (nomina.Percepciones == null) {
                nomina.Percepciones = new NominaPercepciones();
            }
            if (nomina.Percepciones.JubilacionPensionRetiro == null) {
                nomina.Percepciones.JubilacionPensionRetiro = new NominaPercepcionesJubilacionPensionRetiro();
            }
            nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion = totalUnaExhibicion ?? 0;
            nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion = decimal.Round(nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicion,2);
            nomina.Percepciones.JubilacionPensionRetiro.TotalUnaExhibicionSpecified = totalUnaExhibicion != null;

            nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad = totalParcialidad ?? 0;
            nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad = decimal.Round(nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidad,2);
            nomina.Percepciones.JubilacionPensionRetiro.TotalParcialidadSpecified = totalParcialidad != null;

            nomina.Percepciones.JubilacionPensionRetiro.MontoDiario = montoDiario ?? 0;
            nomina.Percepciones.JubilacionPensionRetiro.MontoDiario = decimal.Round(nomina.Percepciones.JubilacionPensionRetiro.MontoDiario,2);
            nomina.Percepciones.JubilacionPensionRetiro.MontoDiarioSpecified = montoDiario != null;

            nomina.Percepciones.JubilacionPensionRetiro.IngresoAcumulable = decimal.Round(ingresoAcumulable,2);
            nomina.Percepciones.JubilacionPensionRetiro.IngresoNoAcumulable = decimal.Round(ingresoNoAcumulable,2);
        }

        public void P11NominaSeparacionIndemnizacion(string totalPagado, string numAniosServicio, string ultimoSueldoMensOrd,
            string ingresoAcumulable, string ingresoNoAcumulable) {
            // numAniosServicio uses int.Parse, so non-integer text throws before the node is
            // touched.
            P11NominaSeparacionIndemnizacion(CGlobal.GetSafeDecimal(totalPagado), int.Parse(numAniosServicio), CGlobal.GetSafeDecimal(ultimoSueldoMensOrd), CGlobal.GetSafeDecimal(ingresoAcumulable), CGlobal.GetSafeDecimal(ingresoNoAcumulable));
        }
        /// <summary>
        /// Sets or overwrites the single SeparacionIndemnizacion node, rounding each amount to two
        /// decimals; no totals are recalculated here.
        /// </summary>
        public void P11NominaSeparacionIndemnizacion(decimal totalPagado, int numAniosServicio,
            decimal ultimoSueldoMensOrd, decimal ingresoAcumulable, decimal ingresoNoAcumulable) {
            if (nomina.Percepciones == null) {
                nomina.Percepciones = new NominaPercepciones();
            }
            if (nomina.Percepciones.SeparacionIndemnizacion == null) {
                nomina.Percepciones.SeparacionIndemnizacion = new NominaPercepcionesSeparacionIndemnizacion();
            }
            nomina.Percepciones.SeparacionIndemnizacion.TotalPagado = decimal.Round(totalPagado,2);
            nomina.Percepciones.SeparacionIndemnizacion.NumAñosServicio = numAniosServicio;
            nomina.Percepciones.SeparacionIndemnizacion.UltimoSueldoMensOrd = decimal.Round(ultimoSueldoMensOrd,2);
            nomina.Percepciones.SeparacionIndemnizacion.IngresoAcumulable = decimal.Round(ingresoAcumulable,2);
            nomina.Percepciones.SeparacionIndemnizacion.IngresoNoAcumulable = decimal.Round(ingresoNoAcumulable,2);
        }

        public void P12NominaDeduccionesAgregarDeduccion(string tipoDeduccion, string clave, string concepto, string importe) {
            P12NominaDeduccionesAgregarDeduccion(tipoDeduccion, clave, concepto, CGlobal.GetSafeDecimal(importe));
        }
        /// <summary>
        /// Appends one deduction per call and recomputes the deduction totals. TipoDeduccion "002"
        /// adds to TotalImpuestosRetenidos, and any other value adds to TotalOtrasDeducciones.
        /// </summary>
        public void P12NominaDeduccionesAgregarDeduccion(string tipoDeduccion, string clave, string concepto, decimal importe) {
            if (nomina.Deducciones == null) {
                nomina.Deducciones = new NominaDeducciones();
            }
            if (nomina.Deducciones.Deduccion == null) {
                nomina.Deducciones.Deduccion = new List<NominaDeduccionesDeduccion>();
            }
            // TipoDeduccion is stored as passed. Every type counts toward the totals.
            nomina.Deducciones.Deduccion.Add(new NominaDeduccionesDeduccion {
                TipoDeduccion=tipoDeduccion,
                Clave=CGlobal.GetSafeString(clave),
                Concepto=CGlobal.GetSafeString(concepto),
                Importe= decimal.Round(importe,2)
            });
            CalcularDeducciones();
        }

        public void P13NominaOtrosPagosAgregar(string tipoOtroPago, string clave, string concepto, string importe) {
            P13NominaOtrosPagosAgregar(tipoOtroPago, clave, concepto, CGlobal.GetSafeDecimal(importe));
        }
        /// <summary>
        /// Appends an otro pago and recomputes TotalOtrosPagos over all entries, including those
        /// added through P14; for example, 50.00 and then 25.50 give 75.50. TipoOtroPago is stored
        /// as passed.
        /// </summary>
        public void P13NominaOtrosPagosAgregar(string tipoOtroPago, string clave, string concepto, decimal importe) {
            if (nomina.OtrosPagos == null) {
                nomina.OtrosPagos = new List<NominaOtroPago>();
            }
            nomina.OtrosPagos.Add(new NominaOtroPago {
                TipoOtroPago=tipoOtroPago,
                Clave=CGlobal.GetSafeString(clave),
                Concepto=CGlobal.GetSafeString(concepto),
                Importe= decimal.Round(importe,2),
                SubsidioAlEmpleo=null,
                CompensacionSaldosAFavor=null
            });
            nomina.TotalOtrosPagos = decimal.Round(nomina.OtrosPagos.Sum(w => w.Importe),2);
            nomina.TotalOtrosPagosSpecified = true;
        }

        public void P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(string tipoOtroPago, string clave, string concepto,
            string importe, string subsidioCausado) {
            P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(tipoOtroPago, clave, concepto, CGlobal.GetSafeDecimal(importe), CGlobal.GetSafeDecimal(subsidioCausado));
        }
        /// <summary>
        /// Works like P13, but the entry carries a SubsidioAlEmpleo node. SubsidioCausado is
        /// rounded but added to no total; only Importe counts.
        /// </summary>
        public void P14NominaOtrosPagosAgregarConSubsidioAlEmpleo(string tipoOtroPago, string clave, string concepto,
            decimal importe, decimal subsidioCausado) {
            if (nomina.OtrosPagos == null) {
                nomina.OtrosPagos = new List<NominaOtroPago>();
            }
            nomina.OtrosPagos.Add(new NominaOtroPago {
                TipoOtroPago=tipoOtroPago,
                Clave=CGlobal.GetSafeString(clave),
                Concepto=CGlobal.GetSafeString(concepto),
                Importe= decimal.Round(importe,2),
                SubsidioAlEmpleo=new NominaOtroPagoSubsidioAlEmpleo {
                    SubsidioCausado= decimal.Round(subsidioCausado,2)
                },
                CompensacionSaldosAFavor=null
            });
            nomina.TotalOtrosPagos = decimal.Round(nomina.OtrosPagos.Sum(w => w.Importe),2);
            nomina.TotalOtrosPagosSpecified = true;
        }

        public void P15NominaIncapacidades(string diasIcapacidad, string tipoIncapacidad, string importeMonetario) {
            // diasIcapacidad uses int.Parse and throws on non-integer text; the amount goes
            // through GetSafeDecimal with true.
            P15NominaIncapacidades(int.Parse(diasIcapacidad), tipoIncapacidad, CGlobal.GetSafeDecimal(importeMonetario, true));
        }
        /// <summary>
        /// Appends one incapacity per call. A null amount is stored as 0 with
        /// ImporteMonetarioSpecified false, and a value is rounded to two decimals.
        /// </summary>
        public void P15NominaIncapacidades(int diasIcapacidad, string tipoIncapacidad, decimal? importeMonetario) {
            if (nomina.Incapacidades == null) {
                nomina.Incapacidades = new List<NominaIncapacidad>();
            }
            decimal importe = 0;
            if (importeMonetario != null) {
                importe = decimal.Round(importeMonetario.Value, 2);
            }
            nomina.Incapacidades.Add(new NominaIncapacidad {
                DiasIncapacidad = diasIcapacidad,
                TipoIncapacidad = tipoIncapacidad,
                ImporteMonetario = importe,
                ImporteMonetarioSpecified = importeMonetario != null
            });
        }

        /// <summary>
        /// When the file does not exist, this returns false without reading anything and leaves
        /// MensajeError unchanged.
        /// </summary>
        public bool P20DatosGenerales(string rutaCertificado) {
            return System.IO.File.Exists(rutaCertificado) && P20DatosGenerales(System.IO.File.ReadAllBytes(rutaCertificado));
        }
        /// <summary>
        /// Certificado and NoCertificado are copied onto the receipt whether or not reading
        /// succeeded, and on failure the reader's message goes to MensajeError. Running this before
        /// P21 puts both values in the receipt that the cadena original is built from.
        /// </summary>
        public bool P20DatosGenerales(byte[] certificado) {
            var datosCer = new Utilerias.Certificado.Certificado();
            var b = datosCer.LeerCertificado(certificado);
            comprobante.Certificado = datosCer.CertificadoBase64;
            comprobante.NoCertificado = datosCer.Serie;
            if (b) {
                return true;
            }
            MensajeError = datosCer.MensajeError;
            return false;
        }
        /// <summary>
        /// Attaches the nómina complement, which also computes the concepto and totals, then builds
        /// the cadena original from the whole receipt. The complement is an XML snapshot of nomina
        /// taken at this call, so set all payroll data first. Any exception is caught and its
        /// message placed in MensajeError.
        /// </summary>
        public bool P21GenerarCadenaOriginal() {
            try {
                AgregarComplementoNomina();
                var genCadenaOriginal = new Utilerias.CadenaOriginal.CadenaOriginal();
                if (genCadenaOriginal.GenerarCadenaV33(comprobante)) {
                    CadenaOriginalCfd = genCadenaOriginal.Cadena;
                    return true;
                }
                MensajeError = genCadenaOriginal.MensajeError;
                return false;
            } catch (Exception ex) {
                MensajeError = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// When the key file does not exist, this returns false without setting MensajeError.
        /// </summary>
        public bool P22GenerarSelloDigital(string rutaLlave, string passwordKey) {
            return System.IO.File.Exists(rutaLlave) && P22GenerarSelloDigital(System.IO.File.ReadAllBytes(rutaLlave), passwordKey);
        }
        /// <summary>
        /// Builds the cadena first when CadenaOriginalCfd does not pass CGlobal.ComprobarCampo,
        /// then signs it with GenerarSelloDigitalSHA2 using the key bytes and password. The seal
        /// goes both to SelloDigitalCfd and to comprobante.Sello, which P23 serializes.
        /// </summary>
        public bool P22GenerarSelloDigital(byte[] keyFile, string passwordKey) {
            try {
                if (!CGlobal.ComprobarCampo(CadenaOriginalCfd)) {
                    if (!P21GenerarCadenaOriginal()) {
                        return false;
                    }
                }
                var selloDigital = new Utilerias.SelloDigital.SelloDigital();
                if (selloDigital.GenerarSelloDigitalSHA2(keyFile, passwordKey, CadenaOriginalCfd)) {
                    SelloDigitalCfd = selloDigital.Sello;
                    comprobante.Sello = selloDigital.Sello;
                    return true;
                }
                MensajeError = selloDigital.MensajeError;
                return false;
            } catch (Exception ex) {
                MensajeError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Stamps this instance's receipt. An exception is rethrown as a plain Exception carrying
        /// the message from CGlobal.EnvuelveException, so the original exception type and stack
        /// trace are not carried along.
        /// </summary>
        public RespuestaTFD P23TimbrarDocumento(bool esPrueba, bool validacionPrevia, string key) {
            try {
                return P23TimbrarDocumento(comprobante, esPrueba, validacionPrevia, key);
            } catch (Exception ex) {
                throw new Exception(CGlobal.EnvuelveException(ex).Message);
            }
        }
        /// <summary>
        /// Can stamp any receipt passed in, but the response is always stored on this instance. The
        /// receipt is serialized once, and the same bytes are validated and sent.
        /// </summary>
        public RespuestaTFD P23TimbrarDocumento(Cfdv33.Comprobante cfd, bool esPrueba, bool validacionPrevia,
            string key) {
            try {
                var bytesCfd = cfd.SerializeBytes(StringTable.bpr(235224594));
                // With validacionPrevia set, a schema failure returns a failed RespuestaTFD
                // holding the validator's message, and the web service is not called.
                if (validacionPrevia) {
                    var validador = new Utilerias.Validador.ValidaEsquema();
                    if (!validador.Validar(bytesCfd, true, @"Comprobante.Nomina12\schemas\v33")) {
                        var respuestaPostTimbrado = new RespuestaTFD {
                            OperacionExitosa = false,
                            MensajeError = validador.MensajeError
                        };
                        AsignarRespuestaTfd(respuestaPostTimbrado);
                        return RespuestaTfd;
                    }
                }
                // Stamps through WsTimbrado33. Only a successful response is parsed, filling
                // ResumenCfdv33 from the returned XmlFile; otherwise ResumenCfdv33 keeps its
                // earlier value.
                var ws = new WsTimbrado33();
                AsignarRespuestaTfd(ws.Timbrar33(bytesCfd, esPrueba, key, @"Comprobante.Nomina12\wsdl\v33"));
                if (RespuestaTfd.OperacionExitosa) {
                    var lectorCfdiV33 = new LectorCfdv33();
                    ResumenCfdv33 = lectorCfdiV33.LeerXml(RespuestaTfd.XmlFile);
                }
                return RespuestaTfd;
            } catch (Exception ex) {
                throw new Exception(CGlobal.EnvuelveException(ex).Message);
            }
        }


        /// <summary>
        /// Turns nomina into a receipt complement: it computes totals, serializes nomina to XML,
        /// registers the nomina12 namespace and schema location, and wraps the root element for
        /// Complemento. A null nomina leaves the receipt untouched.
        /// </summary>
        private void AgregarComplementoNomina() {
            if (nomina == null) {
                return;
            }
            // Totals must be final before Serialize, because the complement captures nomina as it
            // stands at this moment.
            CalcularConceptoYTotales();
            var nomXml = nomina.Serialize();
            var xmlDocument = new XmlDocument();
            xmlDocument.LoadXml(nomXml);
            var doc = xmlDocument.DocumentElement;
            // Declares the nomina12 namespace and its XSD location so that the serialized receipt
            // references the complement's schema.
            comprobante.AddXsiSchemaLocationNameSpaces("http://www.sat.gob.mx/nomina12",
                "http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina12.xsd", StringTable.bpr(235228192));
            List<ComprobanteComplemento> complementos;
            if (comprobante.Complemento != null) {
                complementos = new List<ComprobanteComplemento>(comprobante.Complemento);
            } else {
                // The new list holds one complement whose Any array carries the serialized nómina
                // root element.
                complementos = new List<ComprobanteComplemento>();
                var nom = new ComprobanteComplemento {
                    Any = new[] { doc }
                };
                complementos.Add(nom);
            }
            comprobante.Complemento = complementos.ToArray();
        }
    }
}

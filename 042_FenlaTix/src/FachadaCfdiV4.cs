/*
 * Builds a Mexican CFDI 4.0 invoice (`Comprobante`) in memory through a numbered sequence of
 * calls, signs it and writes it to disk as XML. Callers load the certificate and private key with
 * `P00Setup`, then fill the header, global information, related documents, issuer, receiver and
 * line items (P01 to P06). `P07` totals the line-item taxes into a document-level summary, `P08`
 * builds the original string, `P09` signs it with the stored key, and `P10` serializes the result
 * to a file. Every step writes into the shared `CfdV4` object, and line items are also tracked by
 * generated id in `LstConceptos` so that later calls can attach taxes and other data to them.
 * Steps that fail report through `ErrorMessage` or a false return instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using FenlaTix.CfdV40;
using FenlaTix.Extensions;
using FenlaTix.Utilerias;

namespace FenlaTix
{
    /// <summary>
    /// Stateful builder: one instance holds one document, so a new instance is needed per invoice
    /// because concepts and related documents accumulate across calls.
    /// </summary>
    public class FachadaCfdiV4
    {
        /// <summary>
        /// Raw private key bytes and password kept from `P00Setup` and used only when
        /// `P09GenearSelloDigital` signs the original string.
        /// </summary>
        private byte[] _keyFile;
        private string _keyPassword;

        /// <summary>
        /// `LstConceptos` is already created by its field initializer before this body runs, so
        /// concept methods can be called right after construction.
        /// </summary>
        public FachadaCfdiV4()
        {
            CfdV4 = new Comprobante();
        }

        /// <summary>
        /// Holds only the most recent failure text; successful calls do not clear it.
        /// </summary>
        public string ErrorMessage { get; set; }
        public string CadenaOriginal { get; set; }
        public string SelloDigital { get; set; }
        public ResumenCfdi ResumenCfdi { get; set; }
        public Comprobante CfdV4 { get; set; }

        /// <summary>
        /// Returns null for an unknown id, because `FirstOrDefault` over the dictionary yields a
        /// default pair whose Value is null.
        /// </summary>
        public ComprobanteConcepto GetConcepto(string idConcepto)
        {
            return LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
        }

        /// <summary>
        /// Checks that both files exist and that the password is non-empty before reading them,
        /// then hands the bytes to the byte-array overload. Each check returns false with a Spanish
        /// message on the first problem found.
        /// </summary>
        public bool P00Setup(string cerPath, string keyPath, string keyPassword)
        {
            if (!File.Exists(cerPath))
            {
                ErrorMessage = "El certificado " + cerPath + " no existe el directorio especificado.";
                return false;
            }
            else if (!File.Exists(keyPath))
            {
                ErrorMessage = "La llave " + keyPath + " no existe el directorio especificado.";
                return false;
            }
            else if (string.IsNullOrEmpty(keyPassword))
            {
                ErrorMessage = "El password no ha sido especificado.";
                return false;
            }

            // File read errors after the existence check, such as missing permissions, are not
            // caught and propagate to the caller.
            return P00Setup(File.ReadAllBytes(cerPath), File.ReadAllBytes(keyPath), keyPassword);
        }

        /// <summary>
        /// Validates the inputs, stores the key material for later signing, and copies the
        /// certificate number and Base64 certificate into `CfdV4`. Returns false with
        /// `ErrorMessage` set if any input is null or empty, or if the certificate cannot be read.
        /// </summary>
        public bool P00Setup(byte[] cerFile, byte[] keyFile, string keyPassword)
        {
            if (cerFile == null)
            {
                ErrorMessage = "El certificado no puede ser null.";
                return false;
            }
            else if (keyFile == null)
            {
                ErrorMessage = "La llave no puede ser null.";
                return false;
            }
            else if (string.IsNullOrEmpty(keyPassword))
            {
                ErrorMessage = "El password no ha sido especificado.";
                return false;
            }

            // Key and password are stored before the certificate is parsed, so they stay set even
            // when this method then returns false.
            _keyFile = keyFile;
            _keyPassword = keyPassword;
            //Extraemos el no de certificado y el certificado en base 64
            var certData = Certificado.LeerCertificado(cerFile);
            if (!certData.Success)
            {
                ErrorMessage = certData.ErrorMessage;
                return false;
            }
            CfdV4.NoCertificado = certData.NoCertificado;
            CfdV4.Certificado = certData.CertificadoBase64;

            return true;
        }

        /// <summary>
        /// Fills the header attributes of `CfdV4`, passing each string through
        /// `CGlobal.GetSafeString` with the limit shown and each amount through
        /// `GetSafeDecimal(6)`. Type "P" documents get their amounts and payment fields overridden
        /// at the end.
        /// </summary>
        public void P01DatosGenerales(string serie, string folio, DateTime fecha, string formaPago,
            string condicionesDePago, decimal subTotal, decimal descuento, string moneda, decimal? tipoCambio,
            decimal total, string tipoDeComprobante, string exportacion, string metodoPago, string lugarExpedicion,
            string confirmacion)
        {
            CfdV4.Serie = CGlobal.GetSafeString(serie, 25);
            CfdV4.Folio = CGlobal.GetSafeString(folio, 40);
            CfdV4.Fecha = fecha;

            CfdV4.FormaPago = CGlobal.GetSafeString(formaPago, 2);
            // The flag is computed from the raw argument, not from the value returned by
            // `GetSafeString`.
            CfdV4.FormaPagoSpecified = CGlobal.IsSpecified(formaPago);
            CfdV4.CondicionesDePago = CGlobal.GetSafeString(condicionesDePago, 1000);
            CfdV4.SubTotal = subTotal.GetSafeDecimal(6);
            CfdV4.Descuento = descuento.GetSafeDecimal(6);
            // A zero or negative discount leaves `Descuento` marked as not specified.
            CfdV4.DescuentoSpecified = CfdV4.Descuento > 0.0M;

            CfdV4.Moneda = CGlobal.GetSafeString(moneda, 3);
            CfdV4.TipoCambio = tipoCambio.GetSafeDecimal(6);
            CfdV4.TipoCambioSpecified = CfdV4.TipoCambio != 0.0M;
            // Currency alone decides whether the exchange rate is emitted: "MXN" and "XXX" hide
            // it, and any other currency shows it even when the rate is 0.
            if (CfdV4.Moneda == "MXN" || CfdV4.Moneda == "XXX")
                CfdV4.TipoCambioSpecified = false;
            else
                CfdV4.TipoCambioSpecified = true;

            CfdV4.Total = total.GetSafeDecimal(6);

            CfdV4.TipoDeComprobante = CGlobal.GetSafeString(tipoDeComprobante, 1);
            CfdV4.Exportacion = CGlobal.GetSafeString(exportacion, 2);
            CfdV4.MetodoPago = CGlobal.GetSafeString(metodoPago, 3);
            CfdV4.MetodoPagoSpecified = CGlobal.IsSpecified(metodoPago);
            CfdV4.LugarExpedicion = CGlobal.GetSafeString(lugarExpedicion, 5);
            CfdV4.Confirmacion = CGlobal.GetSafeString(confirmacion, 5);

            // Runs after all the assignments above, so caller values are discarded. For example,
            // moneda "USD" with tipoCambio 17.5 and type "P" ends with Moneda "XXX", TipoCambio 0
            // and the flag false, and Exportacion is forced to "01".
            if (CfdV4.TipoDeComprobante == "P")
            {
                CfdV4.Exportacion = "01";
                CfdV4.SubTotal = 0;
                CfdV4.Moneda = "XXX";

                // Constraints XXX
                CfdV4.FormaPago = null;
                CfdV4.FormaPagoSpecified = false;
                CfdV4.MetodoPago = null;
                CfdV4.MetodoPagoSpecified = false;
                CfdV4.CondicionesDePago = null;
                CfdV4.Descuento = 0;
                CfdV4.DescuentoSpecified = false;
                CfdV4.TipoCambio = 0;
                CfdV4.TipoCambioSpecified = false;
                CfdV4.Total = 0;
            }
        }

        /// <summary>
        /// Opcion que solo funciona con conceptos.
        /// </summary>
        public void P01DatosGeneralesBis(string serie, string folio, DateTime fecha, string formaPago,
            string condicionesDePago, decimal subTotal, decimal descuento, string moneda, decimal? tipoCambio,
            decimal total, string tipoDeComprobante, string exportacion, string metodoPago, string lugarExpedicion, string confirmacion)
        {
            // Same as `P01DatosGenerales`, except that SubTotal and Total are set to 0 here and
            // the discount goes through `GetSafeDecimal(1)` instead of 6.
            CfdV4.Serie = CGlobal.GetSafeString(serie, 25);
            CfdV4.Folio = CGlobal.GetSafeString(folio, 40);
            CfdV4.Fecha = fecha;

            CfdV4.FormaPago = CGlobal.GetSafeString(formaPago, 2);
            CfdV4.FormaPagoSpecified = CGlobal.IsSpecified(formaPago);
            CfdV4.CondicionesDePago = CGlobal.GetSafeString(condicionesDePago, 1000);
            CfdV4.SubTotal = 0.0M;
            CfdV4.Descuento = descuento.GetSafeDecimal(1);
            CfdV4.DescuentoSpecified = CfdV4.Descuento > 0.0M;

            CfdV4.Moneda = CGlobal.GetSafeString(moneda, 3);
            CfdV4.TipoCambio = tipoCambio.GetSafeDecimal(6);
            CfdV4.TipoCambioSpecified = CfdV4.TipoCambio != 0.0M;
            if (CfdV4.Moneda == "MXN" || CfdV4.Moneda == "XXX")
                CfdV4.TipoCambioSpecified = false;
            else
                CfdV4.TipoCambioSpecified = true;

            CfdV4.Total = 0.0M;

            CfdV4.TipoDeComprobante = CGlobal.GetSafeString(tipoDeComprobante, 1);
            CfdV4.Exportacion = CGlobal.GetSafeString(exportacion, 2);
            CfdV4.MetodoPago = CGlobal.GetSafeString(metodoPago, 3);
            CfdV4.MetodoPagoSpecified = CGlobal.IsSpecified(metodoPago);
            CfdV4.LugarExpedicion = CGlobal.GetSafeString(lugarExpedicion, 5);
            CfdV4.Confirmacion = CGlobal.GetSafeString(confirmacion, 5);

            if (CfdV4.TipoDeComprobante == "P")
            {
                CfdV4.Exportacion = "01";
                CfdV4.SubTotal = 0;
                CfdV4.Moneda = "XXX";

                // Constraints XXX
                CfdV4.FormaPago = null;
                CfdV4.FormaPagoSpecified = false;
                CfdV4.MetodoPago = null;
                CfdV4.MetodoPagoSpecified = false;
                CfdV4.CondicionesDePago = null;
                CfdV4.Descuento = 0;
                CfdV4.DescuentoSpecified = false;
                CfdV4.TipoCambio = 0;
                CfdV4.TipoCambioSpecified = false;
                CfdV4.Total = 0;
            }
        }

        /// <summary>
        /// Each call replaces any earlier global-information node instead of merging into it.
        /// </summary>
        public void P02InformacionGlobal(string periodicidad, string meses, short anio)
        {
            CfdV4.InformacionGlobal = new ComprobanteInformacionGlobal();
            CfdV4.InformacionGlobal.Periodicidad = CGlobal.GetSafeString(periodicidad, 2);
            CfdV4.InformacionGlobal.Meses = CGlobal.GetSafeString(meses, 2);
            CfdV4.InformacionGlobal.Año = anio;
        }

        /// <summary>
        /// Groups related UUIDs under one node per relation type and skips repeats. For example,
        /// ("04","A"), ("04","B"), ("04","A") and ("01","A") give a "04" node with A and B and a
        /// "01" node with A.
        /// </summary>
        public void P03CfdiRelacionadoAgregar(string tipoRelacion, string uuid)
        {
            if (CfdV4.CfdiRelacionados == null)
                CfdV4.CfdiRelacionados = new List<ComprobanteCfdiRelacionados>();

            tipoRelacion = CGlobal.GetSafeString(tipoRelacion, 2);
            uuid = CGlobal.GetSafeString(uuid, 36);

            // The match is made on the value returned by `GetSafeString`, so type and UUID are
            // compared after the same processing that was applied when they were stored.
            var ccr = CfdV4.CfdiRelacionados.FirstOrDefault(a => a.TipoRelacion == tipoRelacion);
            if (ccr == null)
            {
                ccr = new ComprobanteCfdiRelacionados();
                ccr.TipoRelacion = tipoRelacion;
                CfdV4.CfdiRelacionados.Add(ccr);
            }

            if (ccr.CfdiRelacionado == null)
                ccr.CfdiRelacionado = new List<ComprobanteCfdiRelacionadosCfdiRelacionado>();

            if (!ccr.CfdiRelacionado.Any(a => a.UUID == uuid))
            {
                var ccradd = new ComprobanteCfdiRelacionadosCfdiRelacionado();
                ccradd.UUID = uuid;
                ccr.CfdiRelacionado.Add(ccradd);
            }
        }

        /// <summary>
        /// Replaces the whole issuer node on every call, so fields from an earlier call do not
        /// carry over.
        /// </summary>
        public void P04Emisor(string rfc, string nombre, string regimenFiscal, string facAtrAdquirente)
        {
            CfdV4.Emisor = new ComprobanteEmisor();
            CfdV4.Emisor.Rfc = CGlobal.GetSafeString(rfc, 13);
            CfdV4.Emisor.Nombre = CGlobal.GetSafeString(nombre, 254);
            CfdV4.Emisor.RegimenFiscal = CGlobal.GetSafeString(regimenFiscal, 3);
            CfdV4.Emisor.FacAtrAdquirente = CGlobal.GetSafeString(facAtrAdquirente, 10);
        }

        /// <summary>
        /// Like the issuer, the receiver node is rebuilt from scratch on every call.
        /// </summary>
        public void P05Receptor(string rfc, string nombre, string domicilioFiscalReceptor, string residenciaFiscal,
            string numRegIdTrib, string regimenFiscalReceptor, string usoCFDI)
        {
            CfdV4.Receptor = new ComprobanteReceptor();
            CfdV4.Receptor.Rfc = CGlobal.GetSafeString(rfc, 13);
            CfdV4.Receptor.Nombre = CGlobal.GetSafeString(nombre, 254);
            CfdV4.Receptor.DomicilioFiscalReceptor = CGlobal.GetSafeString(domicilioFiscalReceptor, 5);
            CfdV4.Receptor.ResidenciaFiscal = CGlobal.GetSafeString(residenciaFiscal, 3);
            CfdV4.Receptor.NumRegIdTrib = CGlobal.GetSafeString(numRegIdTrib, 40);
            CfdV4.Receptor.RegimenFiscalReceptor = CGlobal.GetSafeString(regimenFiscalReceptor, 3);
            CfdV4.Receptor.UsoCFDI = CGlobal.GetSafeString(usoCFDI, 4);
        }

        /// <summary>
        /// Adds a line item under a new GUID string and returns that id, which callers pass to the
        /// `P06Concepto*` methods to attach taxes and other data.
        /// </summary>
        public string P06Concepto(string claveProdServ, string noIdentificacion, decimal cantidad, string claveUnidad, string unidad,
            string descripcion, decimal valorUnitario, decimal importe, decimal descuento, string objetoImp)
        {
            // The id is random, so two identical items still get separate entries.
            string id = Guid.NewGuid().ToString();
            var comprobanteConcepto = new ComprobanteConcepto();
            comprobanteConcepto.ClaveProdServ = CGlobal.GetSafeString(claveProdServ);
            comprobanteConcepto.NoIdentificacion = CGlobal.GetSafeString(noIdentificacion, 100);
            comprobanteConcepto.Cantidad = cantidad.GetSafeDecimal(6);
            comprobanteConcepto.ClaveUnidad = CGlobal.GetSafeString(claveUnidad);
            comprobanteConcepto.Unidad = CGlobal.GetSafeString(unidad, 20);
            comprobanteConcepto.Descripcion = CGlobal.GetSafeString(descripcion, 1000);
            comprobanteConcepto.ValorUnitario = valorUnitario.GetSafeDecimal(6);
            comprobanteConcepto.Importe = importe.GetSafeDecimal(6);
            comprobanteConcepto.Descuento = descuento.GetSafeDecimal(6);
            // Any nonzero discount, including a negative one, is marked as specified.
            comprobanteConcepto.DescuentoSpecified = comprobanteConcepto.Descuento != 0.0M;
            comprobanteConcepto.ObjetoImp = CGlobal.GetSafeString(objetoImp, 2);
            LstConceptos.Add(id, comprobanteConcepto);

            // Rebuilds `CfdV4.Conceptos` from the dictionary on every add. The list holds the same
            // object references, so taxes attached later through an id show up in the document
            // without rebuilding it.
            CfdV4.Conceptos = new List<ComprobanteConcepto>(LstConceptos.Select(a => a.Value).ToList());
            return id;
        }

        /// <summary>
        /// Opcion que solo funciona con conceptos.
        /// </summary>
        public string P06ConceptoBis(string claveProdServ, string noIdentificacion, decimal cantidad, string claveUnidad, string unidad,
            string descripcion, decimal valorUnitario, decimal importe, decimal descuento, string objetoImp)
        {
            // Same as `P06Concepto`, but quantity, unit value, amount and discount go through
            // `GetSafeDecimal(1)` instead of 6.
            string id = Guid.NewGuid().ToString();
            var comprobanteConcepto = new ComprobanteConcepto();
            comprobanteConcepto.ClaveProdServ = CGlobal.GetSafeString(claveProdServ);
            comprobanteConcepto.NoIdentificacion = CGlobal.GetSafeString(noIdentificacion, 100);
            comprobanteConcepto.Cantidad = cantidad.GetSafeDecimal(1);
            comprobanteConcepto.ClaveUnidad = CGlobal.GetSafeString(claveUnidad);
            comprobanteConcepto.Unidad = CGlobal.GetSafeString(unidad, 20);
            comprobanteConcepto.Descripcion = CGlobal.GetSafeString(descripcion, 1000);
            comprobanteConcepto.ValorUnitario = valorUnitario.GetSafeDecimal(1);
            comprobanteConcepto.Importe = importe.GetSafeDecimal(1);
            comprobanteConcepto.Descuento = descuento.GetSafeDecimal(1);
            comprobanteConcepto.DescuentoSpecified = comprobanteConcepto.Descuento != 0.0M;
            comprobanteConcepto.ObjetoImp = CGlobal.GetSafeString(objetoImp, 2);
            LstConceptos.Add(id, comprobanteConcepto);

            CfdV4.Conceptos = new List<ComprobanteConcepto>(LstConceptos.Select(a => a.Value).ToList());
            return id;
        }

        /// <summary>
        /// Appends one transferred tax to the item with the given id. An unknown id makes the call
        /// a silent no-op.
        /// </summary>
        public void P06ConceptoImpuestosTraslados(decimal baseCalculoImpuesto, string impuesto, string tipoFactor,
            decimal? tasaOCuota, decimal? importe, string idConcepto)
        {
            var comprobanteConcepto = LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
            if (comprobanteConcepto == null)
                return;

            if (comprobanteConcepto.Impuestos == null)
                comprobanteConcepto.Impuestos = new ComprobanteConceptoImpuestos();

            // Builds a new list from the existing entries plus the new one and then assigns it,
            // instead of adding to the stored collection in place.
            var lstImpuestos = new List<ComprobanteConceptoImpuestosTraslado>();
            if (comprobanteConcepto.Impuestos.Traslados != null)
            {
                lstImpuestos.AddRange(comprobanteConcepto.Impuestos.Traslados);
            }

            var ccit = new ComprobanteConceptoImpuestosTraslado();
            ccit.Base = baseCalculoImpuesto.GetSafeDecimal(2);
            ccit.Impuesto = CGlobal.GetSafeString(impuesto, 3);
            ccit.TipoFactor = CGlobal.GetSafeString(tipoFactor, 6);
            // A null rate or quota is stored as 0.
            ccit.TasaOCuota = tasaOCuota.GetValueOrDefault();
            ccit.Importe = importe.GetSafeDecimal(2);
            lstImpuestos.Add(ccit);

            comprobanteConcepto.Impuestos.Traslados = new List<ComprobanteConceptoImpuestosTraslado>(lstImpuestos);
        }

        /// <summary>
        /// Appends one withheld tax to the identified item, in the same copy-then-assign way as
        /// transferred taxes. Impuesto and TipoFactor use `GetSafeString` without a length limit.
        /// </summary>
        public void P06ConceptoImpuestoRetencion(decimal baseCalculoImpuesto, string impuesto, string tipoFactor,
            decimal tasaOCuota, decimal importe, string idConcepto)
        {
            var comprobanteConcepto = LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
            if (comprobanteConcepto == null)
                return;
            if (comprobanteConcepto.Impuestos == null)
            {
                comprobanteConcepto.Impuestos = new ComprobanteConceptoImpuestos();
            }

            var lstImpuestos = new List<ComprobanteConceptoImpuestosRetencion>();
            if (comprobanteConcepto.Impuestos.Retenciones != null)
            {
                lstImpuestos.AddRange(comprobanteConcepto.Impuestos.Retenciones);
            }

            var ccir = new ComprobanteConceptoImpuestosRetencion();
            ccir.Base = baseCalculoImpuesto.GetSafeDecimal(2);
            ccir.Impuesto = CGlobal.GetSafeString(impuesto);
            ccir.TipoFactor = CGlobal.GetSafeString(tipoFactor);
            ccir.TasaOCuota = tasaOCuota;
            ccir.Importe = importe.GetSafeDecimal(2);
            lstImpuestos.Add(ccir);
            comprobanteConcepto.Impuestos.Retenciones = new List<ComprobanteConceptoImpuestosRetencion>(lstImpuestos);
        }

        /// <summary>
        /// Sets third-party data on the identified item. Repeated calls overwrite the same node
        /// instead of adding another one.
        /// </summary>
        public void P06ConceptoACuentaTerceros(string rfcACuentaTerceros, string nombreACuentaTerceros,
            string regimenFiscalACuentaTerceros, string domicilioFiscalACuentaTerceros, string idConcepto)
        {
            var comprobanteConcepto = LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
            if (comprobanteConcepto == null)
                return;

            if (comprobanteConcepto.ACuentaTerceros == null)
                comprobanteConcepto.ACuentaTerceros = new ComprobanteConceptoACuentaTerceros();

            comprobanteConcepto.ACuentaTerceros.RfcACuentaTerceros = CGlobal.GetSafeString(rfcACuentaTerceros, 13);
            comprobanteConcepto.ACuentaTerceros.NombreACuentaTerceros = CGlobal.GetSafeString(nombreACuentaTerceros,
                254);
            comprobanteConcepto.ACuentaTerceros.RegimenFiscalACuentaTerceros = CGlobal.GetSafeString(
                regimenFiscalACuentaTerceros, 3);
            comprobanteConcepto.ACuentaTerceros.DomicilioFiscalACuentaTerceros = CGlobal.GetSafeString(
                domicilioFiscalACuentaTerceros, 5);
        }

        /// <summary>
        /// Each call appends another customs entry, so calling twice with the same number stores it
        /// twice.
        /// </summary>
        public void P06ConceptoInformacionAduanera(string numeroPedimento, string idConcepto)
        {
            var comprobanteConcepto = LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
            if (comprobanteConcepto == null)
                return;

            if (comprobanteConcepto.InformacionAduanera == null)
                comprobanteConcepto.InformacionAduanera = new List<ComprobanteConceptoInformacionAduanera>();

            var cia = new ComprobanteConceptoInformacionAduanera();
            cia.NumeroPedimento = CGlobal.GetSafeString(numeroPedimento, 21);
            comprobanteConcepto.InformacionAduanera.Add(cia);
        }

        /// <summary>
        /// Property account numbers accumulate per item in the same way, with no check for
        /// duplicates.
        /// </summary>
        public void P06ConceptoCuentaPredial(string numero, string idConcepto)
        {
            var comprobanteConcepto = LstConceptos.FirstOrDefault(a => a.Key == idConcepto).Value;
            if (comprobanteConcepto == null)
                return;

            if (comprobanteConcepto.CuentaPredial == null)
                comprobanteConcepto.CuentaPredial = new List<ComprobanteConceptoCuentaPredial>();

            var ccp = new ComprobanteConceptoCuentaPredial();
            ccp.Numero = CGlobal.GetSafeString(numero, 150);
            comprobanteConcepto.CuentaPredial.Add(ccp);
        }

        /// <summary>
        /// Must run after all concepts and their taxes are in place, because it reads
        /// `CfdV4.Conceptos` once and builds the document-level tax summary from it.
        /// </summary>
        public void P07ImpuestosCrearResumenPorConceptos()
        {
            // Type "T" documents carry no tax summary at all.
            if (CfdV4.TipoDeComprobante == "T")
            {
                CfdV4.Impuestos = null;
            }
            else
            {
                CfdV4.Impuestos = new ComprobanteImpuestos();
                // With no concepts the summary stays an empty `ComprobanteImpuestos` object, not
                // null.
                if (CfdV4.Conceptos == null)
                    return;

                foreach (var concepto in CfdV4.Conceptos)
                {
                    // Items without taxes are skipped.
                    if (concepto.Impuestos == null) continue;
                    if (concepto.Impuestos.Traslados != null)
                    {
                        var lstImpuestos = new List<ComprobanteImpuestosTraslado>();
                        if (CfdV4.Impuestos.Traslados != null)
                        {
                            lstImpuestos.AddRange(CfdV4.Impuestos.Traslados);
                        }

                        foreach (var traslado in concepto.Impuestos.Traslados)
                        {
                            // Exempt transfers carry no amount and are left out of the summary
                            // entirely.
                            if (traslado.TipoFactor == "Exento")
                                continue;

                            // Transfers are merged by the key tax, rate and factor type. For
                            // example, two lines of 002/Tasa/0.16 with bases 100 and 50 and
                            // amounts 16 and 8 become one line with base 150 and amount 24.
                            var it = lstImpuestos.FirstOrDefault(a => a.Impuesto == traslado.Impuesto
                                                                      && a.TasaOCuota == traslado.TasaOCuota &&
                                                                      a.TipoFactor == traslado.TipoFactor);

                            if (it == null)
                            {
                                var ad = new ComprobanteImpuestosTraslado();
                                ad.Base = traslado.Base;
                                ad.Importe = traslado.Importe;
                                ad.Impuesto = traslado.Impuesto;
                                ad.TasaOCuota = traslado.TasaOCuota;
                                ad.TipoFactor = traslado.TipoFactor;
                                lstImpuestos.Add(ad);
                            }
                            else
                            {
                                // Updates the existing summary object in place, so the sums
                                // persist through the copy on the next line.
                                it.Importe += traslado.Importe;
                                it.Base += traslado.Base;
                            }

                            CfdV4.Impuestos.Traslados = new List<ComprobanteImpuestosTraslado>(lstImpuestos);
                            // This running total is later replaced by the sum of the rounded
                            // lines.
                            CfdV4.Impuestos.TotalImpuestosTrasladados += traslado.Importe;
                        }
                    }

                    if (CfdV4.Impuestos.Traslados?.Count(a => a.TipoFactor != "Exento") == 0)
                    {
                        CfdV4.Impuestos.Traslados = null;
                    }

                    // Withholdings are grouped by tax code only, and only their amounts are
                    // summed, with no base, rate or factor.
                    if (concepto.Impuestos.Retenciones != null)
                    {
                        var lstImpuestos = new List<ComprobanteImpuestosRetencion>();
                        if (CfdV4.Impuestos.Retenciones != null)
                        {
                            lstImpuestos.AddRange(CfdV4.Impuestos.Retenciones);
                        }

                        foreach (var retencion in concepto.Impuestos.Retenciones)
                        {
                            // Copying references into `lstImpuestos` means that an `ir` found here
                            // is the same object stored in `CfdV4.Impuestos.Retenciones`.
                            var ir =
                                lstImpuestos.FirstOrDefault(
                                    a => a.Impuesto == retencion.Impuesto);
                            if (ir == null)
                            {
                                var it = new ComprobanteImpuestosRetencion();
                                it.Importe = retencion.Importe;
                                it.Impuesto = retencion.Impuesto;
                                lstImpuestos.Add(it);
                            }
                            else
                            {
                                ir.Importe += retencion.Importe;
                            }

                            // The summary list is reassigned after each withholding so that the
                            // next item starts from the merged list.
                            CfdV4.Impuestos.Retenciones = new List<ComprobanteImpuestosRetencion>(lstImpuestos);
                            CfdV4.Impuestos.TotalImpuestosRetenidos += retencion.Importe;
                        }
                    }
                }

                if (CfdV4.Impuestos != null)
                {
                    if (CfdV4.Impuestos.Traslados != null)
                    {
                        foreach (var traslado in CfdV4.Impuestos.Traslados)
                        {
                            // Each merged amount is rounded to 2 decimals with banker's rounding,
                            // so 15.125 becomes 15.12 and 15.135 becomes 15.14. The bases are left
                            // unrounded.
                            traslado.Importe = decimal.Round(traslado.Importe, 2, MidpointRounding.ToEven);
                        }
                        // The total comes from the rounded line amounts, so it matches their
                        // visible sum. The transferred total is marked as specified whenever any
                        // transfer line exists, even a zero one.
                        CfdV4.Impuestos.TotalImpuestosTrasladados = decimal.Round(CfdV4.Impuestos.Traslados.Sum(a => a.Importe), 2, MidpointRounding.ToEven);
                        CfdV4.Impuestos.TotalImpuestosTrasladadosSpecified = true;
                    }

                    if (CfdV4.Impuestos.Retenciones != null)
                    {
                        foreach (var retencion in CfdV4.Impuestos.Retenciones)
                        {
                            retencion.Importe = decimal.Round(retencion.Importe, 2, MidpointRounding.ToEven);
                        }
                        CfdV4.Impuestos.TotalImpuestosRetenidos =
                            decimal.Round(CfdV4.Impuestos.Retenciones.Sum(a => a.Importe), 2, MidpointRounding.ToEven);
                        // Unlike transfers, the withheld total is emitted only when it is nonzero.
                        CfdV4.Impuestos.TotalImpuestosRetenidosSpecified = CfdV4.Impuestos.TotalImpuestosRetenidos != 0.0M;
                    }
                }
            }
        }

        /// <summary>
        /// Builds the original string from the current state of `CfdV4` and returns the generator
        /// result so the caller can inspect its success and error details.
        /// </summary>
        public CadenaOriginalGenerador P08GenerarCadenaOriginal()
        {
            var cadena = CadenaOriginalGenerador.GenerarCadenaCfdV4(CfdV4);
            if (cadena.Success)
            {
                CadenaOriginal = cadena.CadenaOriginal;
            }
            else
            {
                // Cleared on failure so that `P09GenearSelloDigital` does nothing instead of
                // signing a stale string.
                CadenaOriginal = null;
            }
            return cadena;
        }

        /// <summary>
        /// Signs `CadenaOriginal` with the key from `P00Setup` and writes the seal into both
        /// `SelloDigital` and `CfdV4.Sello`. It needs `P08` to have succeeded first, and it returns
        /// with no error message when there is no original string.
        /// </summary>
        public void P09GenearSelloDigital()
        {
            if (string.IsNullOrEmpty(CadenaOriginal))
                return;

            // Any later change to `CfdV4` makes the seal no longer match, so signing must come
            // after every data step.
            var sello = OpenSslKey.SignString(_keyFile, _keyPassword, CadenaOriginal);
            if (string.IsNullOrEmpty(sello.SelloDigital))
            {
                ErrorMessage = "No fue posible generar el sello digital.";
                return;
            }
            SelloDigital = sello.SelloDigital;
            CfdV4.Sello = SelloDigital;
        }

        /// <summary>
        /// Serializes whatever `CfdV4` currently holds, so it should run after `P09` for the seal
        /// to be included. Returns the same path on success, or null when there is no document.
        /// </summary>
        public string P10GenerarCfdi(string pathSaveXml)
        {
            if (CfdV4 == null)
                return null;

            var documento = CfdV4.SerializeBytes();
            // Overwrites any existing file at the path, and I/O exceptions reach the caller.
            File.WriteAllBytes(pathSaveXml, documento);
            return pathSaveXml;
        }

        /// <summary>
        /// Maps generated ids to line-item objects. It is the source used to rebuild
        /// `CfdV4.Conceptos`, and entries are only ever added, never removed.
        /// </summary>
        public Dictionary<string, ComprobanteConcepto> LstConceptos = new Dictionary<string, ComprobanteConcepto>();
    }
}

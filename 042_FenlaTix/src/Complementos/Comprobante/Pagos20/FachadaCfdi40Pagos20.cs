/*
 * Builds a payment-type comprobante by splitting the work between two facades held for the
 * object's whole life. FachadaCfdiV4 handles certificate setup, general data, emisor, receptor,
 * the fixed concept and sealing. FachadaPagos20 collects payments, related documents, their taxes
 * and totals. Public methods only forward arguments, so one instance builds one document, and
 * P08GenerarCfdi joins the two parts at the end.
 */
using System;
using FenlaTix.Utilerias;

namespace FenlaTix.Complementos.Comprobante.Pagos20
{
	public class FachadaCfdi40Pagos20
	{
		private readonly FachadaCfdiV4 _fachadaCfdiV4 = new FachadaCfdiV4();
		private readonly FachadaPagos20 _fachadaPagos20 = new FachadaPagos20();

		public ResumenCfdi ResumenCfdi { get; set; }

		/// <summary>
		/// Both overloads load the certificate and key, from paths or from raw bytes, and return
		/// FachadaCfdiV4.P00Setup's bool unchanged.
		/// </summary>
		public bool P00Setup(string cerPath, string keyPath, string keyPassword)
		{
			return _fachadaCfdiV4.P00Setup(cerPath, keyPath, keyPassword);
		}

		public bool P00Setup(byte[] cerFile, byte[] keyFile, string keyPassword)
		{
			return _fachadaCfdiV4.P00Setup(cerFile, keyFile, keyPassword);
		}

		public void P01DatosGenerales(string serie,
			string folio,
			DateTime fecha,
			string lugarExpedicion,
			string confirmacion)
		{
			// This document type carries no real amounts in its header: subtotal, total and
			// descuento are zero, the currency is a fixed code, and payment form, method and
			// exchange rate stay null.
			string formaPago = null;
			const string condicionesDePago = "01";
			const decimal descuento = 0;
			const string moneda = "XXX";
			string metodoPago = null;
			decimal? tipoCambio = null;
			const string tipoComprobante = "P";
			const decimal subTotal = 0;
			const decimal total = 0;

			_fachadaCfdiV4.P01DatosGenerales(serie, folio, fecha, null, formaPago,
				descuento, subTotal, moneda, tipoCambio, total, tipoComprobante, condicionesDePago, metodoPago, lugarExpedicion, confirmacion);

			// Adds the one concept the document needs, with quantity 1 and unit value, amount and
			// discount all zero.
			_fachadaCfdiV4.P06Concepto("84111506", null, 1, "ACT", null, "Pago", 0, 0, 0, "01");
		}

		public void P02Emisor(string rfc, string nombre, string regimenFiscal, string facAtrAdquirente)
		{
			// Numbering differs between layers: this P02 calls P04Emisor, and P03Receptor below
			// calls P05Receptor.
			_fachadaCfdiV4.P04Emisor(rfc, nombre, regimenFiscal, facAtrAdquirente);
		}

		public void P03Receptor(string rfc, string nombre, string domicilioFiscalReceptor, string residenciaFiscal, string numRegIdTrib, string regimenFiscalReceptor, string usoCFDI)
		{
			_fachadaCfdiV4.P05Receptor(rfc, nombre, domicilioFiscalReceptor, residenciaFiscal, numRegIdTrib, regimenFiscalReceptor, usoCFDI);
		}

		public string P04Pago(DateTime fechaPago,
			string formaDePagoP,
			string monedaP,
			decimal tipoCambioP,
			decimal monto,
			string numOperacion,
			string rfcEmisorCtaOrd,
			string nomBancoOrdExt,
			string ctaOrdenante,
			string rfcEmisorCtaBen,
			string ctaBeneficiario,
			string tipoCadPago,
			byte[] certPago,
			string cadPago,
			byte[] selloPago
			)
		{
			// Returns FachadaPagos20.P01Pago's string result as is; nothing is checked or
			// converted here.
			return _fachadaPagos20.P01Pago(fechaPago, formaDePagoP, monedaP, tipoCambioP, monto, numOperacion, rfcEmisorCtaOrd, nomBancoOrdExt,
				ctaOrdenante, rfcEmisorCtaBen, ctaBeneficiario, tipoCadPago, certPago, cadPago, selloPago);
		}

		public void P05DoctoRelacionado(
			string idPago,
			string idDocumento,
			string serie,
			string folio,
			string monedaDR,
			decimal equivalenciaDR,
			int numParcialidad,
			decimal impSaldoAnt,
			decimal impPagado,
			decimal impSaldoInsoluto,
			string objetoImpDR
			)
		{
			// The caller's idPago and idDocumento pair identifies the related document, and the
			// tax methods below use the same pair.
			_fachadaPagos20.P02DoctoRelacionado(
				idPago, idDocumento, serie, folio, monedaDR, equivalenciaDR, numParcialidad,
				impSaldoAnt, impPagado, impSaldoInsoluto, objetoImpDR
				);
		}

		public void P05DoctoRelacionadoImpuestoRetenido(
			string idPago,
			string idDocumento,
			decimal baseDR,
			string impuestoDR,
			string tipoFactorDR,
			decimal tasaOCuotaDR,
			decimal importeDR
			)
		{
			_fachadaPagos20.P02DoctoRelacionadoImpuestoRetenido(idPago, idDocumento, baseDR, impuestoDR, tipoFactorDR, tasaOCuotaDR, importeDR);
		}

		public void P05DoctoRelacionadoImpuestoTraslado(
			string idPago,
			string idDocumento,
			decimal baseDR,
			string impuestoDR,
			string tipoFactorDR,
			decimal tasaOCuotaDR,
			decimal importeDR
			)
		{
			_fachadaPagos20.P02DoctoRelacionadoImpuestoTraslado(idPago, idDocumento, baseDR, impuestoDR, tipoFactorDR, tasaOCuotaDR, importeDR);
		}

		public void P06ImpuestosRetenciones(string idPago, string impuestoP, decimal importeP)
		{
			_fachadaPagos20.P03ImpuestosRetenciones(idPago, impuestoP, importeP);
		}

		public void P06ImpuestosTraslados(string idPago, decimal baseP, string impuestoP, string tipoFactorP, decimal tasaOCuotaP, decimal importeP)
		{
			_fachadaPagos20.P03ImpuestosTraslados(idPago, baseP, impuestoP, tipoFactorP, tasaOCuotaP, importeP);
		}

		public void P07Totales(decimal totalRetencionesIVA,
			decimal totalRetencionesISR,
			decimal totalRetencionesIEPS,
			decimal totalTrasladosBaseIVA16,
			decimal totalTrasladosImpuestoIVA16,
			decimal totalTrasladosBaseIVA8,
			decimal totalTrasladosImpuestoIVA8,
			decimal totalTrasladosBaseIVA0,
			decimal totalTrasladosImpuestoIVA0,
			decimal totalTrasladosBaseIVAExento,
			decimal montoTotalPagos)
		{
			// Nothing is summed here from earlier calls, so the caller must pass figures that
			// match the payments and taxes already added.
			_fachadaPagos20.P04Totales(totalRetencionesIVA,
				totalRetencionesISR,
				totalRetencionesIEPS,
				totalTrasladosBaseIVA16,
				totalTrasladosImpuestoIVA16,
				totalTrasladosBaseIVA8,
				totalTrasladosImpuestoIVA8,
				totalTrasladosBaseIVA0,
				totalTrasladosImpuestoIVA0,
				totalTrasladosBaseIVAExento,
				montoTotalPagos);
		}

		public string P08GenerarCfdi(string pathSaveXml)
		{
			// The payment data goes into CfdV4 first, so the original chain and the seal are built
			// from the document with the complement in it.
			_fachadaPagos20.CerrarCfdv40(_fachadaCfdiV4.CfdV4);

			// The seal follows the chain, and the XML is written last to pathSaveXml, returning
			// P10GenerarCfdi's string.
			_fachadaCfdiV4.P08GenerarCadenaOriginal();
			_fachadaCfdiV4.P09GenearSelloDigital();
			return _fachadaCfdiV4.P10GenerarCfdi(pathSaveXml);
		}
	}
}

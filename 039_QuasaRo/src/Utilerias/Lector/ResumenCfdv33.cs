/*
 * A plain property bag: no member computes or validates anything, so every value is whatever the
 * filler assigned. Tfd holds the parsed timbre object, while the Tfd-prefixed strings hold values
 * as text.
 */
using QuasaRo.Cfdv33;

namespace QuasaRo.Utilerias.Lector
{
	/// <summary>
	/// Summary of a stamped CFDI 3.3 that LectorCfdv33 reads back, for printing.
	/// </summary>
	public class ResumenCfdv33
	{
		public string CfdCadenaOriginal { get; set; }
		public string CfdSello { get; set; }
		public string Folio { get; set; }
		public string Moneda { get; set; }
		public string QrCadena { get; set; }
		public byte[] QrImagen { get; set; }
		public string RfcEmisor { get; set; }
		public string RfcReceptor { get; set; }
		public string Serie { get; set; }
		public decimal Subtotal { get; set; }
		public TimbreFiscalDigital Tfd { get; set; }
		public string TfdCadenaOriginal { get; set; }
		public string TfdFechaTimbrado { get; set; }
		public string TfdLeyenda { get; set; }
		public string TfdNoCertificadoSat { get; set; }
		public string TfdSelloSat { get; set; }
		public string TfdUuid { get; set; }
		public string TipoComprobante { get; set; }
		public decimal Total { get; set; }
		/// <summary>
		/// This is set independently of Total and is not derived from it here.
		/// </summary>
		public string TotalConLetras { get; set; }
	}
}

/*
 * Holds the summary LectorCfdv32.LeerXml builds from a CFD 3.2 and its timbre: seals and cadenas
 * originales, timbre data, QR text and image, RFCs, amounts, currency and complement names. Every
 * property is a plain get/set over its field, with no checks.
 */
using QuasaRo.Cfdv32;

namespace QuasaRo.Utilerias.Lector
{
	public class ResumenCfdv32
	{
		/// <summary>
		/// Null when GenerarCadenaV32 returns false; tfdCadenaOriginal likewise stays null when the
		/// timbre cadena is not generated.
		/// </summary>
		private string cfdCadenaOriginal;

		private string cfdSello;

		/// <summary>
		/// Null when Complemento or its Any array is null; an empty Any array gives an empty array.
		/// </summary>
		private string[] complementosSat;

		/// <summary>
		/// The reader sets folio and serie to an empty string, not null, when the XML omits them.
		/// </summary>
		private string folio;

		/// <summary>
		/// Falls back to a fixed string-table value when the comprobante has no Moneda; the same
		/// text is passed to NumeroALetras.
		/// </summary>
		private string moneda;

		private string qrCadena;

		/// <summary>
		/// Image bytes that GeneradorCbb.ObtenerCbbBytes makes from qrCadena.
		/// </summary>
		private byte[] qrImagen;

		/// <summary>
		/// Set only when the comprobante has an Emisor.
		/// </summary>
		private string rfcEmisor;

		private string rfcReceptor;

		private string serie;

		private decimal subtotal;

		private TimbreFiscalDigital tfd;

		private string tfdCadenaOriginal;

		/// <summary>
		/// Already formatted text of the timbre date, using a string-table format.
		/// </summary>
		private string tfdFechaTimbrado;

		private string tfdNoCertificadoSat;

		private string tfdSelloSat;

		private string tfdUuid;

		/// <summary>
		/// Set to 1 when the comprobante's TipoCambio is missing or rejected, else its value
		/// through CGlobal.GetSafeDecimal.
		/// </summary>
		private decimal tipoCambio;

		/// <summary>
		/// Name of the comprobante's tipoDeComprobante value, taken through ToString.
		/// </summary>
		private string tipoComprobante;

		private decimal total;

		private string totalConLetras;

		public string CfdCadenaOriginal
		{
			get
			{
				return cfdCadenaOriginal;
			}
			set
			{
				cfdCadenaOriginal = value;
			}
		}

		public string CfdSello
		{
			get
			{
				return cfdSello;
			}
			set
			{
				cfdSello = value;
			}
		}

		public string[] ComplementosSat
		{
			get
			{
				return complementosSat;
			}
			set
			{
				complementosSat = value;
			}
		}

		public string Folio
		{
			get
			{
				return folio;
			}
			set
			{
				folio = value;
			}
		}

		public string Moneda
		{
			get
			{
				return moneda;
			}
			set
			{
				moneda = value;
			}
		}

		public string QrCadena
		{
			get
			{
				return qrCadena;
			}
			set
			{
				qrCadena = value;
			}
		}

		public byte[] QrImagen
		{
			get
			{
				return qrImagen;
			}
			set
			{
				qrImagen = value;
			}
		}

		public string RfcEmisor
		{
			get
			{
				return rfcEmisor;
			}
			set
			{
				rfcEmisor = value;
			}
		}

		public string RfcReceptor
		{
			get
			{
				return rfcReceptor;
			}
			set
			{
				rfcReceptor = value;
			}
		}

		public string Serie
		{
			get
			{
				return serie;
			}
			set
			{
				serie = value;
			}
		}

		public decimal Subtotal
		{
			get
			{
				return subtotal;
			}
			set
			{
				subtotal = value;
			}
		}

		public TimbreFiscalDigital Tfd
		{
			get
			{
				return tfd;
			}
			set
			{
				tfd = value;
			}
		}

		public string TfdCadenaOriginal
		{
			get
			{
				return tfdCadenaOriginal;
			}
			set
			{
				tfdCadenaOriginal = value;
			}
		}

		public string TfdFechaTimbrado
		{
			get
			{
				return tfdFechaTimbrado;
			}
			set
			{
				tfdFechaTimbrado = value;
			}
		}

		public string TfdNoCertificadoSat
		{
			get
			{
				return tfdNoCertificadoSat;
			}
			set
			{
				tfdNoCertificadoSat = value;
			}
		}

		public string TfdSelloSat
		{
			get
			{
				return tfdSelloSat;
			}
			set
			{
				tfdSelloSat = value;
			}
		}

		public string TfdUuid
		{
			get
			{
				return tfdUuid;
			}
			set
			{
				tfdUuid = value;
			}
		}

		public decimal TipoCambio
		{
			get
			{
				return tipoCambio;
			}
			set
			{
				tipoCambio = value;
			}
		}

		public string TipoComprobante
		{
			get
			{
				return tipoComprobante;
			}
			set
			{
				tipoComprobante = value;
			}
		}

		public decimal Total
		{
			get
			{
				return total;
			}
			set
			{
				total = value;
			}
		}

		public string TotalConLetras
		{
			get
			{
				return totalConLetras;
			}
			set
			{
				totalConLetras = value;
			}
		}
	}
}

/*
 * Holds one tax entry attached to a detail line: its kind, base amount, tax name, factor type,
 * rate or quota, and amount. Each property is a plain get/set over its field with no validation,
 * so any value, including null strings and zero decimals, is kept as given.
 */
namespace QuasaRo.Utilerias.Lector.Contabilidad
{
	public class OperacionDetalleImpuesto
	{
		private string tipo;

		private decimal baseImpuesto;

		private string impuesto;

		private string tipoFactor;

		private decimal tasaOCuota;

		private decimal importe;

		public string Tipo
		{
			get
			{
				return tipo;
			}
			set
			{
				tipo = value;
			}
		}

		public decimal BaseImpuesto
		{
			get
			{
				return baseImpuesto;
			}
			set
			{
				baseImpuesto = value;
			}
		}

		public string Impuesto
		{
			get
			{
				return impuesto;
			}
			set
			{
				impuesto = value;
			}
		}

		public string TipoFactor
		{
			get
			{
				return tipoFactor;
			}
			set
			{
				tipoFactor = value;
			}
		}

		public decimal TasaOCuota
		{
			get
			{
				return tasaOCuota;
			}
			set
			{
				tasaOCuota = value;
			}
		}

		public decimal Importe
		{
			get
			{
				return importe;
			}
			set
			{
				importe = value;
			}
		}
	}
}

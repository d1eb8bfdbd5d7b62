/*
 * Holds one document-level tax entry as LectorContabilidad fills it: one per retención and one per
 * traslado, with Tipo telling the two apart. That reader sums Importe by Tipo for its totals and
 * always leaves BaseImpuesto at zero; retenciones also get a zero TasaOCuota.
 */
namespace QuasaRo.Utilerias.Lector.Contabilidad
{
	public class OperacionImpuesto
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

using System;

namespace QuasaRo.Utilerias.PortalSAT
{
	/// <summary>
	/// One row of the SAT portal's result table, with the downloaded XML.
	/// </summary>
	public class CfdiEntity
	{
		public string Uuid { get; set; }
		public string EmisorRfc { get; set; }
		public string EmisorNombre { get; set; }
		public string ReceptorRfc { get; set; }
		public string ReceptorNombre { get; set; }
		public DateTime FechaEmision { get; set; }
		public DateTime FechaCertificacion { get; set; }
		public DateTime FechaCancelacion { get; set; }
		public string PacRfc { get; set; }
		public decimal Total { get; set; }
		public string TipoComprobante { get; set; }
		public string Estatus { get; set; }
		public string Url { get; set; }
		public byte[] XmlFile { get; set; }
	}

	public delegate void OnCfdiEntry(OnCfdiEntryEventArgs e);

	/// <summary>
	/// Raised for each downloaded CFDI; Finalizado marks the last one.
	/// </summary>
	public class OnCfdiEntryEventArgs : EventArgs
	{
		public OnCfdiEntryEventArgs(CfdiEntity cfdi, bool finalizado)
		{
			Cfdi = cfdi;
			Finalizado = finalizado;
		}

		public CfdiEntity Cfdi { get; private set; }
		public bool Finalizado { get; private set; }
	}

	public enum TipoBusqueda
	{
		EmitidosPorFecha,
		EmitidosPorMes,
		EmitidosPorUuid,
		RecibidosPorFecha,
		RecibidosPorMes,
		RecibidosPorUuid
	}
}

namespace QuasaRo
{
	/// <summary>
	/// Decimal places of the tax amounts for FachadaCfdv33.P00Setup; the value is the number of places.
	/// </summary>
	public enum ImpuestosDecimalesCfdv33
	{
		DosDecimales = 2
	}

	/// <summary>
	/// Decimal places of totals and concept amounts for FachadaCfdv33.P00Setup; the value is the number of places.
	/// </summary>
	public enum TipoDeDecimalesCfdv33
	{
		DosDecimales = 2
	}

	// The setup overloads the stamping forms of 003 call.
	public partial class FachadaCfdv33
	{
		public enum ESCribeLOG
		{
			NoEscribe
		}

		public enum EServidorWebSAT
		{
			IRISPRUEBA
		}

		public enum ESalidaPDF
		{
			NoEscribe
		}

		public void P00Setup(ImpuestosDecimalesCfdv33 numeroDecimalesEnImpuestos, TipoDeDecimalesCfdv33 numeroDecimalesEnTotales, TipoDeDecimalesCfdv33 numeroDecimalesEnDetalle, string cerFile, string keyFile, string passwordKey)
		{
			P00Setup((int)numeroDecimalesEnTotales, (int)numeroDecimalesEnDetalle, (int)numeroDecimalesEnImpuestos, cerFile, keyFile, passwordKey);
		}

		/// <summary>
		/// Two decimals throughout. No log and no PDF are written (the only choices offered); the
		/// stamping service is the one of the WsTimbrado setting, whichever server is named.
		/// </summary>
		public void P00Setup(ESCribeLOG escribeLog, EServidorWebSAT servidor, ESalidaPDF salidaPdf, string cerFile, string keyFile, string passwordKey)
		{
			P00Setup(2, 2, 2, cerFile, keyFile, passwordKey);
		}
	}
}

namespace QuasaRo.Complementos.Comprobante.Nomina
{
    using System;

    /// <summary>
    /// Antigüedad of the employee for Nómina 1.2: whole weeks from the start of the labour
    /// relationship to the end of the paid period, as the xs:duration "P{semanas}W".
    /// </summary>
    public static class NominaAntiguedad
    {
        public static string CalculaAntiguedadEmpleado(DateTime fechaInicioRelLaboral, DateTime fechaFinalPago)
        {
            int semanas = (int)((fechaFinalPago.Date - fechaInicioRelLaboral.Date).TotalDays + 1) / 7;
            return "P" + semanas + "W";
        }
    }
}

namespace FenlaTix
{
    /// <summary>
    /// Layouts CGlobal.GetSafeDateTime cuts a date to.
    /// </summary>
    public enum FormatoFecha
    {
        YyyyMMddThHmmss,
        YyyyMMdd
    }
}

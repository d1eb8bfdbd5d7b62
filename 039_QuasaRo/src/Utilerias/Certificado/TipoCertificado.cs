namespace QuasaRo.Utilerias.Certificado
{
    /// <summary>
    /// CSD (sello digital) or FIEL (e.firma), as Certificado reads it from the subject.
    /// </summary>
    public enum TipoCertificado
    {
        CSD,
        FIEL,
        Fiel = FIEL
    }
}

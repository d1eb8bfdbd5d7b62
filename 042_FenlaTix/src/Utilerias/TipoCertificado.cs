namespace FenlaTix.Utilerias {
    /// <summary>
    /// CSD (sello digital) or FIEL (firma electrónica), as Certificado reads it from the subject.
    /// </summary>
    public enum TipoCertificado {
        CSD,
        FIEL
    }
}

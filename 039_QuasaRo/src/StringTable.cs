namespace QuasaRo
{
    using System;

    /// <summary>
    /// The obfuscator's string table that the decompiled readers call (StringTable.bpr(id)). Its
    /// encrypted data is not in the repo and is not rebuilt here (hidden strings stay hidden), so
    /// every lookup throws.
    /// </summary>
    internal static class StringTable
    {
        internal static string bpr(int id)
        {
            throw new NotSupportedException("Cadena oculta " + id + ": la tabla de cadenas del ofuscador no está en el repositorio.");
        }
    }
}

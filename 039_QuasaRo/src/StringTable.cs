namespace QuasaRo
{
    using System;

    /// <summary>
    /// The obfuscator's string table that the readers call (StringTable.bpr(id)). Hidden strings
    /// stay hidden: every lookup throws.
    /// </summary>
    internal static class StringTable
    {
        internal static string bpr(int id)
        {
            throw new NotSupportedException("Cadena oculta " + id + ": la tabla de cadenas del ofuscador no está en el repositorio.");
        }
    }
}

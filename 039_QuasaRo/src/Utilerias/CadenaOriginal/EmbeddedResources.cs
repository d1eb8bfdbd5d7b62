/*
 * Reads XSLT files compiled into this assembly as manifest resources. Each name is built from a
 * fixed prefix, the stylesheet name and ".xslt". Each accessor names one stylesheet. The CFDI,
 * retenciones and contabilidad accessors return raw bytes, while the two timbre fiscal digital
 * accessors decode the bytes as UTF-8 and return text. Every call reads the resource again;
 * nothing is cached.
 */
namespace QuasaRo.Utilerias.CadenaOriginal
{
    using System.IO;
    using System.Reflection;

    /// <summary>
    /// Stylesheets of the original strings, embedded from Utilerias/CadenaOriginal/Xslt. Those
    /// for CFDI 3.2, 3.3 and the TFD 1.0/1.1 are shipped; a stylesheet that is not shipped
    /// (retenciones, contabilidad electrónica) throws FileNotFoundException naming it.
    /// </summary>
    internal static class EmbeddedResources
    {
        private static byte[] Recurso(string nombre)
        {
            // The lookup needs the exact name, for example
            // "QuasaRo.Utilerias.CadenaOriginal.Xslt.cadenaoriginal_3_3.xslt". Moving or renaming
            // the file changes that name, and the call then lands in the throw below.
            using (var stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("QuasaRo.Utilerias.CadenaOriginal.Xslt." + nombre + ".xslt"))
            {
                if (stream == null)
                    throw new FileNotFoundException("No se incluye la hoja de estilo " + nombre + ".xslt");
                // The bytes are copied out so that they stay valid after the resource stream is
                // disposed.
                var ms = new MemoryStream();
                stream.CopyTo(ms);
                return ms.ToArray();
            }
        }

        internal static byte[] cadenaoriginal_3_2() => Recurso("cadenaoriginal_3_2");
        internal static byte[] cadenaoriginal_3_3() => Recurso("cadenaoriginal_3_3");
        /// <summary>
        /// Encoding.UTF8.GetString keeps a leading byte order mark, so a file saved with one
        /// returns text that starts with U+FEFF.
        /// </summary>
        internal static string cadenaoriginal_timbrefiscaldigital() => System.Text.Encoding.UTF8.GetString(Recurso("cadenaoriginal_TFD_1_0"));
        internal static string cadenaoriginal_timbrefiscaldigital_2() => System.Text.Encoding.UTF8.GetString(Recurso("cadenaoriginal_TFD_1_1"));
        /// <summary>
        /// Every accessor from here down names a stylesheet whose absence leads to the
        /// FileNotFoundException in Recurso.
        /// </summary>
        internal static byte[] cadenaoriginal_retenciones() => Recurso("cadenaoriginal_retenciones");
        internal static byte[] cadenaoriginal_contabilidad_auxiliarctas() => Recurso("cadenaoriginal_contabilidad_auxiliarctas");
        internal static byte[] cadenaoriginal_contabilidad_auxiliarctas_13() => Recurso("cadenaoriginal_contabilidad_auxiliarctas_13");
        internal static byte[] cadenaoriginal_contabilidad_auxiliarfolios() => Recurso("cadenaoriginal_contabilidad_auxiliarfolios");
        internal static byte[] cadenaoriginal_contabilidad_auxiliarfolios_13() => Recurso("cadenaoriginal_contabilidad_auxiliarfolios_13");
        internal static byte[] cadenaoriginal_contabilidad_balanzadecomprobacion() => Recurso("cadenaoriginal_contabilidad_balanzadecomprobacion");
        internal static byte[] cadenaoriginal_contabilidad_balanzadecomprobacion_13() => Recurso("cadenaoriginal_contabilidad_balanzadecomprobacion_13");
        internal static byte[] cadenaoriginal_contabilidad_catalogodecuentas() => Recurso("cadenaoriginal_contabilidad_catalogodecuentas");
        internal static byte[] cadenaoriginal_contabilidad_catalogodecuentas_13() => Recurso("cadenaoriginal_contabilidad_catalogodecuentas_13");
        internal static byte[] cadenaoriginal_contabilidad_polizasperiodo() => Recurso("cadenaoriginal_contabilidad_polizasperiodo");
        internal static byte[] cadenaoriginal_contabilidad_polizasperiodo_13() => Recurso("cadenaoriginal_contabilidad_polizasperiodo_13");
    }
}

/*
 * Reads the embedded TFD 1.1 original-string stylesheet on demand.
 */
using System.IO;
using System.Reflection;

namespace FenlaTix.Properties {
    /// <summary>
    /// Project resources: the TFD 1.1 original-string stylesheet, embedded from Utilerias/Xslt.
    /// </summary>
    internal static class Resources {
        internal static string cadenaoriginal_TFD_1_1 {
            get {
                // The stream is opened on every get, and nothing is cached. An unmatched resource
                // name yields a null stream, which the StreamReader constructor rejects with
                // ArgumentNullException.
                using (var stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("FenlaTix.Utilerias.Xslt.cadenaoriginal_TFD_1_1.xslt"))
                using (var reader = new StreamReader(stream)) {
                    return reader.ReadToEnd();
                }
            }
        }
    }
}

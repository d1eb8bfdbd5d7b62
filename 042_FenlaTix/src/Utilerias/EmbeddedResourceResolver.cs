using System;
using System.IO;
using System.Reflection;
using System.Xml;

namespace FenlaTix.Utilerias {
    /// <summary>
    /// Serves the stylesheets shipped inside this assembly (Utilerias/Xslt/*.xslt) to
    /// XslCompiledTransform: a file name, and each xsl:include relative to it, is looked up among
    /// the embedded resources by its last segment.
    /// </summary>
    public class EmbeddedResourceResolver : XmlUrlResolver {
        public override object GetEntity(Uri absoluteUri, string role, Type ofObjectToReturn) {
            var assembly = Assembly.GetExecutingAssembly();
            var nombre = Path.GetFileName(absoluteUri.AbsolutePath);
            foreach (var recurso in assembly.GetManifestResourceNames()) {
                if (recurso.EndsWith("." + nombre, StringComparison.OrdinalIgnoreCase))
                    return assembly.GetManifestResourceStream(recurso);
            }
            return base.GetEntity(absoluteUri, role, ofObjectToReturn);
        }
    }
}

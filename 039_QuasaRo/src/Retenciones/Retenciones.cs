using System;
using System.Xml.Serialization;

namespace QuasaRo.Retenciones
{
    /// <summary>
    /// CFDI de retenciones e información de pagos (retencionpagov1.xsd): only the root;
    /// CadenaOriginal serializes it and nothing reads or fills a member.
    /// </summary>
    [Serializable]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/esquemas/retencionpago/1")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/esquemas/retencionpago/1", IsNullable = false)]
    public class Retenciones
    {
        /// <summary>
        /// The string the library passes (the XMLSchema URI) is not read.
        /// </summary>
        public string Serialize(string clave)
        {
            return FenlaTix.Extensions.CfdiExtensions.Serialize(this);
        }
    }
}

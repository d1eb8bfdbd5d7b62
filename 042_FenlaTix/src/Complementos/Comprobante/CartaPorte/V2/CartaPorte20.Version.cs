/*
 * The constructor presets Version to "2.0", so every new CartaPorte writes it.
 */
using System.Xml.Serialization;

namespace FenlaTix.Complementos.Comprobante.CartaPorte.V2
{
    public partial class CartaPorte
    {
        public CartaPorte()
        {
            Version = "2.0";
        }

        [XmlAttribute]
        public string Version { get; set; }
    }
}

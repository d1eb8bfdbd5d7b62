/*
 * Trade item identification holding a single gtin value.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TradeItemIdentification : ObjectBase
    {
        public ObjectBaseString GTIN { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(GTIN);
        }

        private TradeItemIdentification()
        {
            // The gtin child is always created with the detallista: prefix, independent of this
            // object's namespace.
            GTIN = ObjectBaseString.NewEntity("gtin", "detallista:");
        }

        public static TradeItemIdentification NewEntity(string tagName, string nameSpace)
        {
            // The instance leaves the factory registered, namespaced and cleared.
            var localInstance = new TradeItemIdentification { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//TradeItemIdentification
}

/*
 * The ship-to party: a single GLN and a list of name-and-address entries.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class ShipTo : ObjectBase
    {
        public GLN GLN { get; private set; }
        public NameAndAddressList NameAndAddressList { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(GLN);
            ObjectList.Add(NameAndAddressList);
        }

        private ShipTo()
        {
            GLN = GLN.NewEntity("gln", "detallista:");
            // The list carries the tag nameAndAddress, the same tag InvoiceCreator gives its
            // single NameAndAddress.
            NameAndAddressList = NameAndAddressList.NewEntity("nameAndAddress", "detallista:");
        }

        public static ShipTo NewEntity(string tagName, string nameSpace)
        {
            // The children are registered before the namespace is applied and the values are
            // cleared.
            var localInstance = new ShipTo { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//ShipTo
}

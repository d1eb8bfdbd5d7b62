/*
 * Identifies the invoice creator through a GLN, an alternate party identification and a
 * name-and-address block. All three are nested objects with the detallista: prefix. The factory
 * registers them, then applies the caller's namespace to this object and clears.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class InvoiceCreator : ObjectBase
    {
        public GLN GLN { get; private set; }
        public AlternatePartyIdentification AlternatePartyIdentification { get; private set; }
        public NameAndAddress NameAndAddress { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(GLN);
            ObjectList.Add(AlternatePartyIdentification);
            ObjectList.Add(NameAndAddress);
        }

        private InvoiceCreator()
        {
            GLN = GLN.NewEntity("gln", "detallista:");
            AlternatePartyIdentification = AlternatePartyIdentification.NewEntity("alternatePartyIdentification", "detallista:");
            NameAndAddress = NameAndAddress.NewEntity("nameAndAddress", "detallista:");
        }

        public static InvoiceCreator NewEntity(string tagName, string nameSpace)
        {
            // Each call builds a separate tree of children, so instances share no state.
            var localInstance = new InvoiceCreator { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//InvoiceCreator
}

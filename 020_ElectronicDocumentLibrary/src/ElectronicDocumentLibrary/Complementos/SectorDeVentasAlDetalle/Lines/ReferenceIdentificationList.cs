/*
 * Holds a list of ReferenceIdentification items. The factory sets only the tag name and namespace
 * and leaves ObjectList registration and clearing to the items.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class ReferenceIdentificationList : ListBase<ReferenceIdentification>
    {
        protected override ReferenceIdentification CreateObjectOfList()
        {
            // Each item is tagged "referenceIdentification" and takes the list's NameSpace, so the
            // list's prefix carries down.
            return ReferenceIdentification.NewEntity(tagName: "referenceIdentification", nameSpace: NameSpace);
        }

        private ReferenceIdentificationList() { }
        public static ReferenceIdentificationList NewEntity(string tagName, string nameSpace)
        {
            return new ReferenceIdentificationList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

/*
 * Holds a list of Customs entries whose factory sets only the tag name and namespace.
 */
using ElectronicDocumentLibrary.Base;
namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class CustomsList : ListBase<Customs>
    {
        protected override Customs CreateObjectOfList()
        {
            // Items are tagged "Customs" with a capital C and take the list's NameSpace.
            return Customs.NewEntity(tagName: "Customs", nameSpace: NameSpace);
        }

        private CustomsList() { }
        public static CustomsList NewEntity(string tagName, string nameSpace)
        {
            return new CustomsList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }

    }
}

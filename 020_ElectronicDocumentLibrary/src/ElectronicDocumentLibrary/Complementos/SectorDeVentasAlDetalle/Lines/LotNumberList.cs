/*
 * Holds a list of LotNumber items. The factory sets only the tag name and namespace.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class LotNumberList : ListBase<LotNumber>
    {
        protected override LotNumber CreateObjectOfList()
        {
            // Items are tagged "lotNumber" and reuse the list's NameSpace. With ExtendedAttributes
            // that prefix is "detallista:".
            return LotNumber.NewEntity(tagName: "lotNumber", nameSpace: NameSpace);
        }

        private LotNumberList() { }
        public static LotNumberList NewEntity(string tagName, string nameSpace)
        {
            return new LotNumberList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

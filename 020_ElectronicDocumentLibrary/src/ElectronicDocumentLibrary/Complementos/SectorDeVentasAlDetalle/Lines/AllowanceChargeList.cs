/*
 * Holds a list of AllowanceCharge entries. New items are made by CreateObjectOfList, and the
 * factory only sets the tag name and namespace.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AllowanceChargeList : ListBase<AllowanceCharge>
    {
        protected override AllowanceCharge CreateObjectOfList()
        {
            // Every item is tagged "allowanceCharge" and inherits the list's NameSpace, not a
            // fixed prefix.
            return AllowanceCharge.NewEntity(tagName: "allowanceCharge", nameSpace: NameSpace);
        }

        private AllowanceChargeList() { }
        public static AllowanceChargeList NewEntity(string tagName, string nameSpace)
        {
            return new AllowanceChargeList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

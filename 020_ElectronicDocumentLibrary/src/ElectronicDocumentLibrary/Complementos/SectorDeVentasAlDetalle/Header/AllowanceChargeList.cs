/*
 * A list of AllowanceCharge entries whose items are created on demand with the list's own
 * namespace.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class AllowanceChargeList : ListBase<AllowanceCharge>
    {
        protected override AllowanceCharge CreateObjectOfList()
        {
            // The item tag is always allowanceCharge, whatever tagName the list itself was given.
            return AllowanceCharge.NewEntity("allowanceCharge", NameSpace);
        }

        private AllowanceChargeList()
        {
        }

        public static AllowanceChargeList NewEntity(string tagName, string nameSpace)
        {
            var localInstance = new AllowanceChargeList { TagNameField = tagName };
            localInstance.SetNameSpace(nameSpace);
            return localInstance;
        }
    }
}

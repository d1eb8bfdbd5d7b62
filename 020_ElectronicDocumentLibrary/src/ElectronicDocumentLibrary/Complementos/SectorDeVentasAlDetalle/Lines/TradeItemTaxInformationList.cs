/*
 * Holds a list of TradeItemTaxInformation entries. The factory sets only the tag name and
 * namespace.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TradeItemTaxInformationList : ListBase<TradeItemTaxInformation>
    {
        protected override TradeItemTaxInformation CreateObjectOfList()
        {
            // Each item is tagged "tradeItemTaxInformation" and takes the list's NameSpace. The
            // item's own children keep their fixed "detallista:" prefix.
            return TradeItemTaxInformation.NewEntity(tagName: "tradeItemTaxInformation", nameSpace: NameSpace);
        }

        private TradeItemTaxInformationList() { }
        public static TradeItemTaxInformationList NewEntity(string tagName, string nameSpace)
        {
            return new TradeItemTaxInformationList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

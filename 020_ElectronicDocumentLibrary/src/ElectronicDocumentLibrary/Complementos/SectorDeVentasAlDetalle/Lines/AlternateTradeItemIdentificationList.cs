/*
 * Holds a list of AlternateTradeItemIdentification items. Outside code creates the list only
 * through NewEntity, which sets the tag name and namespace and does not call AddToCleanList or
 * Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AlternateTradeItemIdentificationList : ListBase<AlternateTradeItemIdentification>
    {
        protected override AlternateTradeItemIdentification CreateObjectOfList()
        {
            // New items take the tag "alternateTradeItemIdentification" and reuse the list's
            // NameSpace, so the prefix set on the list carries down to each item.
            return AlternateTradeItemIdentification.NewEntity(tagName: "alternateTradeItemIdentification", nameSpace: NameSpace);
        }

        private AlternateTradeItemIdentificationList() { }
        public static AlternateTradeItemIdentificationList NewEntity(string tagName, string nameSpace)
        {
            return new AlternateTradeItemIdentificationList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

/*
 * Describes one tax applied to a line item. It holds three ObjectBaseString values and a nested
 * TradeItemTaxAmount, all created with the "detallista:" prefix. AddToCleanList registers the four
 * children, and NewEntity sets the tag, fills ObjectList, applies the namespace and clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TradeItemTaxInformation : ObjectBase
    {
        public ObjectBaseString TaxTypeDescription { get; private set; }
        public ObjectBaseString ReferenceNumber { get; private set; }
        /// <summary>
        /// This child is itself built by TradeItemTaxAmount.NewEntity, so it has already filled its
        /// own ObjectList and been cleared before it is listed here.
        /// </summary>
        public TradeItemTaxAmount TradeItemTaxAmount { get; private set; }
        public ObjectBaseString TaxCategory { get; private set; }

        /// <summary>
        /// ObjectList order follows these calls. TradeItemTaxAmount sits third, between
        /// ReferenceNumber and TaxCategory.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: TaxTypeDescription);
            ObjectList.Add(item: ReferenceNumber);
            ObjectList.Add(item: TradeItemTaxAmount);
            ObjectList.Add(item: TaxCategory);
        }

        private TradeItemTaxInformation()
        {
            TaxTypeDescription = ObjectBaseString.NewEntity(tagName: "taxTypeDescription", nameSpace: "detallista:");
            ReferenceNumber = ObjectBaseString.NewEntity(tagName: "referenceNumber", nameSpace: "detallista:");
            // The full type name is written out because the property has the same name as its
            // type.
            TradeItemTaxAmount = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.TradeItemTaxAmount.NewEntity(tagName: "tradeItemTaxAmount", nameSpace: "detallista:");
            TaxCategory = ObjectBaseString.NewEntity(tagName: "taxCategory", nameSpace: "detallista:");
        }

        public static TradeItemTaxInformation NewEntity(string tagName, string nameSpace)
        {
            // Clear runs last, after all four children have been added to ObjectList.
            return new TradeItemTaxInformation { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Holds a tax percentage and a tax amount as two ObjectBaseString children with the "detallista:"
 * prefix. NewEntity registers them, applies the caller's namespace and clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TradeItemTaxAmount : ObjectBase
    {
        public ObjectBaseString TaxPercentage { get; private set; }
        public ObjectBaseString TaxAmount { get; private set; }

        /// <summary>
        /// Both children are listed, so ObjectList holds TaxPercentage then TaxAmount when Clear
        /// runs.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: TaxPercentage);
            ObjectList.Add(item: TaxAmount);
        }

        private TradeItemTaxAmount() 
        {
            TaxPercentage = ObjectBaseString.NewEntity(tagName: "taxPercentage", nameSpace: "detallista:");
            // Both tags and prefixes are fixed here, whatever nameSpace NewEntity receives.
            TaxAmount = ObjectBaseString.NewEntity(tagName: "taxAmount", nameSpace: "detallista:");
        }

        public static TradeItemTaxAmount NewEntity(string tagName, string nameSpace)
        {
            return new TradeItemTaxAmount { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

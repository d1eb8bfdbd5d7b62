/*
 * Wraps one ObjectBaseString child tagged "amountPerUnit". It is used by
 * MonetaryAmountOrPercentage, and NewEntity registers the child, applies the namespace and clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class RatePerUnit : ObjectBase
    {
        public ObjectBaseString AmountPerUnit { get; private set; }
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: AmountPerUnit);
        }

        private RatePerUnit()
        {
            // The child's tag and "detallista:" prefix are fixed here.
            AmountPerUnit = ObjectBaseString.NewEntity(tagName: "amountPerUnit", nameSpace: "detallista:");
        }

        public static RatePerUnit NewEntity(string tagName, string nameSpace)
        {
            return new RatePerUnit { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

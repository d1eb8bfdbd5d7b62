/*
 * Holds one ObjectBaseString child tagged "Amount". TotalLineAmount uses this type for both its
 * net and its gross amount.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class NetAmount : ObjectBase
    {
        public ObjectBaseString Amount { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: Amount);
        }

        private NetAmount()
        {
            // The child's prefix is fixed to "detallista:" and its tag keeps the capital A.
            Amount = ObjectBaseString.NewEntity(tagName: "Amount", nameSpace: "detallista:");
        }

        public static NetAmount NewEntity(string tagName, string nameSpace)
        {
            return new NetAmount { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

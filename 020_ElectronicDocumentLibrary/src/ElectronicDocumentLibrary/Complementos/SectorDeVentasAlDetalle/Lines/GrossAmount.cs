/*
 * Holds one ObjectBaseString child tagged "Amount", the same shape as NetAmount and Price.
 * NewEntity registers the child, sets the namespace and clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class GrossAmount : ObjectBase
    {
        public ObjectBaseString Amount { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: Amount);
        }

        private GrossAmount()
        {
            // The child's tag keeps the capital A, and its prefix is fixed to "detallista:"
            // whatever namespace the parent is given.
            Amount = ObjectBaseString.NewEntity(tagName: "Amount", nameSpace: "detallista:");
        }

        public static GrossAmount NewEntity(string tagName, string nameSpace)
        {
            return new GrossAmount { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

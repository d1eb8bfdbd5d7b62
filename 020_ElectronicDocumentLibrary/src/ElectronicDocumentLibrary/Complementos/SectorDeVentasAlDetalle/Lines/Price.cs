/*
 * Holds one ObjectBaseString child tagged "Amount". It has the same shape as NetAmount and
 * GrossAmount and is built by the same NewEntity sequence.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class Price : ObjectBase
    {
        public ObjectBaseString Amount { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: Amount);
        }

        private Price()
        {
            // The child's prefix is hard-coded to "detallista:" rather than following the parent's
            // namespace.
            Amount = ObjectBaseString.NewEntity(tagName: "Amount", nameSpace: "detallista:");
        }

        public static Price NewEntity(string tagName, string nameSpace)
        {
            return new Price { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Pairs a net and a gross amount for a line. Both children are NetAmount instances that differ
 * only in tag, and both are registered in ObjectList before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TotalLineAmount : ObjectBase
    {
        public NetAmount NetAmount { get; private set; }
        /// <summary>
        /// GrossAmount is typed as NetAmount, not as the separate GrossAmount class. Its child is
        /// therefore an "Amount" element with the "detallista:" prefix.
        /// </summary>
        public NetAmount GrossAmount { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: NetAmount);
            ObjectList.Add(item: GrossAmount);
        }

        private TotalLineAmount()
        {
            NetAmount = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.NetAmount.NewEntity(tagName: "netAmount", nameSpace: "detallista:");
            // NetAmount.NewEntity is called with the tag "grossAmount". Only the tag distinguishes
            // this child from the one above.
            GrossAmount = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.NetAmount.NewEntity(tagName: "grossAmount", nameSpace: "detallista:");
        }

        public static TotalLineAmount NewEntity(string tagName, string nameSpace)
        {
            return new TotalLineAmount { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Holds two alternative ways to state an allowance value: a plain ObjectBaseString for a
 * percentage and a nested RatePerUnit. Both children are built with the "detallista:" prefix and
 * registered in ObjectList before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class MonetaryAmountOrPercentage : ObjectBase
    {
        public ObjectBaseString PercentagePerUnit { get; private set; }
        public RatePerUnit RatePerUnit { get; private set; }

        /// <summary>
        /// Both children are listed, so ObjectList holds PercentagePerUnit first and RatePerUnit
        /// second when Clear runs.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: PercentagePerUnit);
            ObjectList.Add(item: RatePerUnit);
        }

        private MonetaryAmountOrPercentage()
        {
            // The tag strings and prefixes here are fixed and independent of the parent's
            // nameSpace argument.
            PercentagePerUnit = ObjectBaseString.NewEntity(tagName: "percentagePerUnit", nameSpace: "detallista:");
            RatePerUnit = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.RatePerUnit.NewEntity(tagName: "ratePerUnit", nameSpace: "detallista:");
        }

        public static MonetaryAmountOrPercentage NewEntity(string tagName, string nameSpace)
        {
            return new MonetaryAmountOrPercentage { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

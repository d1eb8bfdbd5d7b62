/*
 * Groups four FieldString values and one nested MonetaryAmountOrPercentage into one element. The
 * private constructor builds every child, and AddToCleanList records all five in ObjectList.
 * Outside code can create instances only through NewEntity.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AllowanceCharge : ObjectBase
    {
        public FieldString AllowanceChargeType { get; private set; }
        public FieldString SettlementType { get; private set; }
        public FieldString SequenceNumber { get; private set; }
        public FieldString SpecialServicesType { get; private set; }
        public MonetaryAmountOrPercentage MonetaryAmountOrPercentage { get; private set; }
        /// <summary>
        /// The order of these Add calls sets the children's order in ObjectList. A child left out
        /// here would not be in ObjectList when Clear runs at the end of NewEntity.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: AllowanceChargeType);
            ObjectList.Add(item: SettlementType);
            ObjectList.Add(item: SequenceNumber);
            ObjectList.Add(item: SpecialServicesType);
            ObjectList.Add(item: MonetaryAmountOrPercentage);
        }

        private AllowanceCharge()
        {
            AllowanceChargeType = FieldString.NewEntity(tagName: "allowanceChargeType");
            SettlementType = FieldString.NewEntity(tagName: "settlementType");
            SequenceNumber = FieldString.NewEntity(tagName: "sequenceNumber");
            SpecialServicesType = FieldString.NewEntity(tagName: "specialServicesType");
            // The nested element's tag and its "detallista:" prefix are fixed here rather than
            // taken from the nameSpace handed to NewEntity.
            MonetaryAmountOrPercentage = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.MonetaryAmountOrPercentage.NewEntity(tagName: "monetaryAmountOrPercentage", nameSpace: "detallista:");
        }

        public static AllowanceCharge NewEntity(string tagName, string nameSpace)
        {
            // The steps run in a fixed order: the initializer sets the tag name, then
            // AddToCleanList fills ObjectList, SetNameSpace applies the caller's prefix, and Clear
            // runs last once ObjectList is complete.
            return new AllowanceCharge { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

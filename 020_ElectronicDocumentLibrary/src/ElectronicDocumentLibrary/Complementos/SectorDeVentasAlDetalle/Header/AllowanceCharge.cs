/*
 * Holds one allowance or charge entry: three string fields, a special-services value and a nested
 * amount-or-percentage object. NewEntity constructs the children and registers all five in
 * ObjectList. It then sets the caller's namespace and clears, so every instance starts empty with
 * its children already listed.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class AllowanceCharge : ObjectBase
    {
        public FieldString AllowanceChargeType { get; private set; }
        public FieldString SettlementType { get; private set; }
        public FieldString SequenceNumber { get; private set; }
        public ObjectBaseString SpecialServicesType { get; private set; }
        public MonetaryAmountOrPercentage MonetaryAmountOrPercentage { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(AllowanceChargeType);
            ObjectList.Add(SettlementType);
            ObjectList.Add(SequenceNumber);
            ObjectList.Add(SpecialServicesType);
            ObjectList.Add(MonetaryAmountOrPercentage);
        }

        private AllowanceCharge()
        {
            AllowanceChargeType = FieldString.NewEntity("allowanceChargeType");
            SettlementType = FieldString.NewEntity("settlementType");
            SequenceNumber = FieldString.NewEntity("sequenceNumber");
            // The nested objects take the fixed detallista: prefix, while the three FieldString
            // members are created from a tag name alone.
            SpecialServicesType = ObjectBaseString.NewEntity("specialServicesType", "detallista:");
            MonetaryAmountOrPercentage = MonetaryAmountOrPercentage.NewEntity("monetaryAmountOrPercentage", "detallista:");
        }

        public static AllowanceCharge NewEntity(string tagName, string nameSpace)
        {
            // Registration comes before SetNameSpace and Clear, so those calls run with the child
            // list already filled.
            var localInstance = new AllowanceCharge { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//AllowanceCharge
}

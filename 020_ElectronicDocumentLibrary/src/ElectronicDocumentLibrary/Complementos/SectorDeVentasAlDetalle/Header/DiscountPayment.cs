/*
 * Holds a discount payment term as a discount-type field plus a nested percentage value.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class DiscountPayment : ObjectBase
    {
        public FieldString DiscountType { get; private set; }
        public ObjectBaseString Percentage { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(DiscountType);
            ObjectList.Add(Percentage);
        }

        private DiscountPayment()
        {
            DiscountType = FieldString.NewEntity("discountType");
            // The percentage child always uses the detallista: prefix, not the nameSpace argument.
            Percentage = ObjectBaseString.NewEntity("percentage", "detallista:");
        }

        public static DiscountPayment NewEntity(string tagName, string nameSpace)
        {
            // Both children are registered, then namespaced and cleared, so a new instance has no
            // values set.
            var localInstance = new DiscountPayment { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//DiscountPayment
}

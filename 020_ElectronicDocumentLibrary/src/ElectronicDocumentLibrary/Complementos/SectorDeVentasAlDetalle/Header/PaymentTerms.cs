/*
 * Payment terms for the header: two string fields plus nested net-payment and discount-payment
 * objects, each built through its own NewEntity. The factory registers all four children, then
 * sets the namespace and clears, which leaves a fresh empty tree.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class PaymentTerms : ObjectBase
    {
        public FieldString PaymentTermsEvent { get; private set; }
        public FieldString PaymentTermsRelationTime { get; private set; }
        public NetPayment NetPayment { get; private set; }
        public DiscountPayment DiscountPayment { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(PaymentTermsEvent);
            ObjectList.Add(PaymentTermsRelationTime);
            ObjectList.Add(NetPayment);
            ObjectList.Add(DiscountPayment);
        }

        private PaymentTerms()
        {
            PaymentTermsEvent = FieldString.NewEntity("paymentTermsEvent");
            PaymentTermsRelationTime = FieldString.NewEntity("PaymentTermsRelationTime");
            // Both nested objects use the detallista: prefix instead of the nameSpace argument.
            NetPayment = NetPayment.NewEntity("netPayment", "detallista:");
            DiscountPayment = DiscountPayment.NewEntity("discountPayment", "detallista:");
        }

        public static PaymentTerms NewEntity(string tagName, string nameSpace)
        {
            // Registering the children before Clear means the clear runs with all four already in
            // ObjectList.
            var localInstance = new PaymentTerms { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//PaymentTerms
}

/*
 * Groups the net payment terms: a terms-type field and a nested PaymentTimePeriod, which in turn
 * holds a TimePeriodDue.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class NetPayment : ObjectBase
    {
        public FieldString NetPaymentTermsType { get; private set; }
        public PaymentTimePeriod PaymentTimePeriod { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(NetPaymentTermsType);
            ObjectList.Add(PaymentTimePeriod);
        }

        private NetPayment()
        {
            NetPaymentTermsType = FieldString.NewEntity("netPaymentTermsType");
            // PaymentTimePeriod gets the fixed detallista: prefix regardless of the nameSpace
            // given to this object.
            PaymentTimePeriod = PaymentTimePeriod.NewEntity("paymentTimePeriod", "detallista:");
        }

        public static NetPayment NewEntity(string tagName, string nameSpace)
        {
            // Registration precedes SetNameSpace and Clear in this factory.
            var localInstance = new NetPayment { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//NetPayment
}

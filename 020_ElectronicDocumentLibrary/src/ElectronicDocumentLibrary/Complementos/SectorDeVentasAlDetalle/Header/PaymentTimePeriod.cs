/*
 * A thin container whose only child is a TimePeriodDue, created with the detallista: prefix.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class PaymentTimePeriod : ObjectBase
    {
        public TimePeriodDue TimePeriodDue { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(TimePeriodDue);
        }

        private PaymentTimePeriod()
        {
            TimePeriodDue = TimePeriodDue.NewEntity("timePeriodDue", "detallista:");
        }

        public static PaymentTimePeriod NewEntity(string tagName, string nameSpace)
        {
            // The factory registers the child, sets the namespace and clears, in that order.
            var localInstance = new PaymentTimePeriod { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//PaymentTimePeriod
}

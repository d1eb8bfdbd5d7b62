/*
 * Wraps a single Rate child, which itself holds a base field and a percentage value.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class MonetaryAmountOrPercentage : ObjectBase
    {
        public Rate Rate { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(Rate);
        }

        private MonetaryAmountOrPercentage()
        {
            Rate = Rate.NewEntity("rate", "detallista:");
        }

        public static MonetaryAmountOrPercentage NewEntity(string tagName, string nameSpace)
        {
            // The shared order is followed: set the tag, register Rate, apply the namespace, then
            // clear.
            var localInstance = new MonetaryAmountOrPercentage { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//MonetaryAmountOrPercentage
}

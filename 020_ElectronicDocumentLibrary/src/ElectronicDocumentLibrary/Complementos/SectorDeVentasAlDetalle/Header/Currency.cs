/*
 * Describes one currency entry with an ISO code field, a list of currency functions and a
 * rate-of-change value. The factory registers the three children before applying the namespace and
 * clearing.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class Currency : ObjectBase
    {
        //Atributos
        public FieldString CurrencyISOCode { get; private set; }
        public CurrencyFunctionList CurrencyFunctionList { get; private set; }
        public ObjectBaseString RateOfChange { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(CurrencyISOCode);
            ObjectList.Add(CurrencyFunctionList);
            ObjectList.Add(RateOfChange);
        }

        private Currency()
        {
            CurrencyISOCode = FieldString.NewEntity("currencyISOCode");
            // Both the list's tag and the tag of each item it creates are currencyFunction, and
            // the list uses the detallista: prefix.
            CurrencyFunctionList = CurrencyFunctionList.NewEntity("currencyFunction", "detallista:");
            RateOfChange = ObjectBaseString.NewEntity("rateOfChange", "detallista:");
        }

        public static Currency NewEntity(string tagName, string nameSpace)
        {
            var localInstance = new Currency { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//Currency
}

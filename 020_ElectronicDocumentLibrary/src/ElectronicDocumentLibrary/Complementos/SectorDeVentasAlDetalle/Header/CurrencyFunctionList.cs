/*
 * A list of string values, each created on demand with the tag currencyFunction and the list's
 * namespace.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class CurrencyFunctionList : ListBase<ObjectBaseString>
    {
        protected override ObjectBaseString CreateObjectOfList()
        {
            return ObjectBaseString.NewEntity("currencyFunction", NameSpace);
        }

        private CurrencyFunctionList()
        {
        }

        public static CurrencyFunctionList NewEntity(string tagName, string nameSpace)
        {
            // Unlike the object factories, this one only sets the tag and namespace; it calls
            // neither AddToCleanList nor Clear.
            var localInstance = new CurrencyFunctionList { TagNameField = tagName };
            localInstance.SetNameSpace(nameSpace);
            return localInstance;
        }
    }
}

/*
 * A list of Currency entries whose items are built on demand with the list's namespace.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class CurrencyList : ListBase<Currency>
    {
        protected override Currency CreateObjectOfList()
        {
            // Each item is tagged currency and gets a fresh, cleared Currency through its own
            // factory.
            return Currency.NewEntity("currency", NameSpace);
        }

        private CurrencyList()
        {
        }

        public static CurrencyList NewEntity(string tagName, string nameSpace)
        {
            var localInstance = new CurrencyList { TagNameField = tagName };
            localInstance.SetNameSpace(nameSpace);
            return localInstance;
        }
    }
}

/*
 * List of customs records for one monthly report entry, with an empty tag and namespace. Each new
 * item comes from InformacionAduanera.NewEntity, so it starts already registered and cleared.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    public class InformacionAduaneraList : ListBase<InformacionAduanera>
    {
        protected override InformacionAduanera CreateObjectOfList()
        {
            return InformacionAduanera.NewEntity();
        }

        private InformacionAduaneraList()
        {
        }

        public static InformacionAduaneraList NewEntity()
        {
            var value = new InformacionAduaneraList
            {
                TagNameField = string.Empty
            };
            value.SetNameSpace(string.Empty);

            return value;
        }
    }
}

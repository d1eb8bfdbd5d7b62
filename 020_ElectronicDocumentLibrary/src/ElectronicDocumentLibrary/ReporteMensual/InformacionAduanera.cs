/*
 * Customs record for a monthly report entry, holding a number, a date and a customs office, each
 * created with an empty name. The factory registers the members, sets an empty namespace and
 * clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.ReporteMensual
{
    public class InformacionAduanera : ObjectBase
    {
        protected override void AddToCleanList()
        {
            ObjectList.Add(Numero);
            ObjectList.Add(Fecha);
            ObjectList.Add(Aduana);
        }

        private InformacionAduanera()
        {
            Numero = FieldString.NewEntity(string.Empty);
            // The date field is given the day-first pattern dd/MM/yyyy, whereas the Document
            // Importacion date is created without a pattern.
            Fecha = FieldDate.NewEntity(string.Empty, "dd/MM/yyyy");
            Aduana = FieldString.NewEntity(string.Empty);
        }

        public static InformacionAduanera NewEntity()
        {
            var value = new InformacionAduanera
            {
                TagNameField = string.Empty
            };
            value.AddToCleanList();
            value.SetNameSpace(string.Empty);
            value.Clear();
            return value;
        }

        public FieldString Numero { get; private set; }

        public FieldDate Fecha { get; private set; }

        public FieldString Aduana { get; private set; }
    }
}

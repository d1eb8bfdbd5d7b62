/*
 * Import record with two string fields and one date field. The factory creates the members,
 * registers them, sets the namespace and clears, in that order.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class Importacion : ObjectBase
    {
        protected override void AddToCleanList()
        {
            // Registration order is number, customs office, then date; the ReporteMensual customs
            // record registers the date before the customs office.
            ObjectList.Add(Numero);
            ObjectList.Add(Aduana);
            ObjectList.Add(Fecha);
        }

        private Importacion()
        {
            Numero = FieldString.NewEntity("numero");
            Aduana = FieldString.NewEntity("aduana");
            Fecha = FieldDate.NewEntity("fecha");
        }

        public static Importacion NewEntity(string tagName, string nameSpace)
        {
            var value = new Importacion
            {
                TagNameField = tagName
            };
            value.AddToCleanList();
            value.SetNameSpace(nameSpace);
            value.Clear();
            return value;
        }

        public FieldString Numero { get; private set; }
        public FieldString Aduana { get; private set; }

        public FieldDate Fecha { get; private set; }
    }
}

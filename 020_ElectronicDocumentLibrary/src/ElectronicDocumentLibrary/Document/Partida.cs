/*
 * Line item with quantity, unit, description, identifier, unit value and amount fields, plus a
 * list of import records. The constructor is protected so that Concepto can extend it.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class Partida : ObjectBase
    {
        protected override void AddToCleanList()
        {
            // These seven members come first in a Concepto's clean list, because Concepto calls
            // this method before adding its own members.
            ObjectList.Add(Cantidad);
            ObjectList.Add(Unidad);
            ObjectList.Add(Descripcion);
            ObjectList.Add(NumeroIdentificacion);
            ObjectList.Add(ValorUnitario);
            ObjectList.Add(Importe);
            ObjectList.Add(InformacionAduanera);
        }

        protected Partida()
        {
            Cantidad = FieldDouble.NewEntity("cantidad");
            Unidad = FieldString.NewEntity("unidad");
            Descripcion = FieldString.NewEntity("descripcion");
            NumeroIdentificacion = FieldString.NewEntity("noIdentificacion");
            ValorUnitario = FieldDouble.NewEntity("valorUnitario");
            Importe = FieldDouble.NewEntity("importe");
            // The import list is created with an empty namespace; NewEntity then sets the
            // namespace only on the Partida itself.
            InformacionAduanera = Document.InformacionAduanera.NewEntity("InformacionAduanera", "");
        }

        public static Partida NewEntity(string tagName, string nameSpace)
        {
            var value = new Partida
            {
                TagNameField = tagName
            };
            // Follows the same order as the other element factories: tag name, member
            // registration, namespace, then Clear.
            value.AddToCleanList();
            value.SetNameSpace(nameSpace);
            value.Clear();
            return value;
        }

        public FieldDouble Cantidad { get; private set; }
        public FieldString Unidad { get; private set; }
        public FieldString Descripcion { get; private set; }
        public FieldString NumeroIdentificacion { get; private set; }
        public FieldDouble ValorUnitario { get; private set; }
        public FieldDouble Importe { get; private set; }
        public InformacionAduanera InformacionAduanera { get; private set; }
    }
}

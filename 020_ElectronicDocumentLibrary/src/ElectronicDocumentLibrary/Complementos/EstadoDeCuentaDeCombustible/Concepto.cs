/*
 * Describes one line of a fuel statement as a set of named fields plus a nested Traslados list.
 * Only the class itself can construct an instance, so NewEntity is the entry point. NewEntity runs
 * a fixed setup order: tag name, registration of the fields in ObjectList, namespace, then Clear.
 * The public properties have private setters, so callers change the values held inside each field
 * object and cannot replace the objects themselves.
 */
using Base = ElectronicDocumentLibrary.Base;
using Document = ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    public class Concepto : ElectronicDocumentLibrary.Base.ObjectBase
    {
        public ElectronicDocumentLibrary.Base.FieldString Identificador { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldDateTime Fecha { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldString RFC { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldString ClaveEstacion { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldDouble Cantidad { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldString NombreCombustible { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldString FolioOperacion { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldDouble ValorUnitario { get; private set; }
        public ElectronicDocumentLibrary.Base.FieldDouble Importe { get; private set; }
        public Document.Traslados Traslados { get; private set; }

        /// <summary>
        /// Adds every field and the Traslados list to ObjectList, ten entries in all.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Identificador);
            ObjectList.Add(Fecha);
            ObjectList.Add(RFC);
            ObjectList.Add(ClaveEstacion);
            ObjectList.Add(Cantidad);
            ObjectList.Add(NombreCombustible);
            ObjectList.Add(FolioOperacion);
            ObjectList.Add(ValorUnitario);
            ObjectList.Add(Importe);
            ObjectList.Add(Traslados);
        }

        private Concepto() : base()
        {
            // Each field receives a lower-camel name, e.g. "claveEstacion" for ClaveEstacion.
            Identificador = ElectronicDocumentLibrary.Base.FieldString.NewEntity("identificador");
            Fecha = ElectronicDocumentLibrary.Base.FieldDateTime.NewEntity("fecha");
            RFC = ElectronicDocumentLibrary.Base.FieldString.NewEntity("rfc");
            ClaveEstacion = ElectronicDocumentLibrary.Base.FieldString.NewEntity("claveEstacion");
            Cantidad = ElectronicDocumentLibrary.Base.FieldDouble.NewEntity("cantidad");
            NombreCombustible = ElectronicDocumentLibrary.Base.FieldString.NewEntity("nombreCombustible");
            FolioOperacion = ElectronicDocumentLibrary.Base.FieldString.NewEntity("folioOperacion");
            ValorUnitario = ElectronicDocumentLibrary.Base.FieldDouble.NewEntity("valorUnitario");
            Importe = ElectronicDocumentLibrary.Base.FieldDouble.NewEntity("importe");

            // Traslados is created with the tag "Traslados" and the fixed prefix "ecc:". These do
            // not depend on the nameSpace argument that NewEntity later passes to SetNameSpace.
            Traslados = ElectronicDocumentLibrary.Document.Traslados.NewEntity("Traslados", "ecc:");
        }

        public static Concepto NewEntity(string tagName, string nameSpace)
        {
            Concepto entity = new Concepto();

            entity.TagNameField = tagName;
            // Registration runs before SetNameSpace and Clear, so ObjectList is already filled
            // when those two calls run.
            entity.AddToCleanList();
            entity.SetNameSpace(nameSpace);
            entity.Clear();

            return entity;
        }
    }
}

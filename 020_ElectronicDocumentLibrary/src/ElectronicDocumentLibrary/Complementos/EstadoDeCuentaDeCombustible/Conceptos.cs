/*
 * A list of Concepto entries, bound to a tag name and a namespace through NewEntity.
 */
namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible
{
    public class Conceptos : ElectronicDocumentLibrary.Base.ListBase<Concepto>
    {
        /// <summary>
        /// Each new item gets the tag "ConceptoEstadoDeCuentaCombustible" and takes this list's
        /// current NameSpace.
        /// </summary>
        protected override Concepto CreateObjectOfList()
        {
            return Concepto.NewEntity("ConceptoEstadoDeCuentaCombustible", NameSpace);
        }

        private Conceptos() : base()
        {
        }

        public static Conceptos NewEntity(string tagName, string nameSpace)
        {
            Conceptos entity = new Conceptos();

            entity.TagNameField = tagName;
            entity.SetNameSpace(nameSpace);

            return entity;
        }
    }
}

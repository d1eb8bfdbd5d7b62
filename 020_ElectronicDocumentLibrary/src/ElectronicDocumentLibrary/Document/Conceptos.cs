/*
 * Collection of conceptos; each new item is tagged "Concepto" and takes the collection's NameSpace
 * as it stands when the item is created.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class Conceptos : ListBase<Concepto>
    {
        protected override Concepto CreateObjectOfList()
        {
            return Concepto.NewEntity("Concepto", NameSpace);
        }

        private Conceptos()
        {
        }

        public static Conceptos NewEntity(string tagName, string nameSpace)
        {
            var newEntity = new Conceptos
            {
                TagNameField = tagName
            };
            newEntity.SetNameSpace(nameSpace);

            return newEntity;
        }
    }
}

/*
 * Collection of parts for a concepto. Its items are plain Partida objects tagged "Parte", so a
 * part has no property account or nested parts of its own.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class Partes : ListBase<Partida>
    {
        protected override Partida CreateObjectOfList()
        {
            return Partida.NewEntity("Parte", NameSpace);
        }

        private Partes()
        {
        }

        public static Partes NewEntity(string tagName, string nameSpace)
        {
            var newEntity = new Partes
            {
                TagNameField = tagName
            };
            newEntity.SetNameSpace(nameSpace);

            return newEntity;
        }
    }
}

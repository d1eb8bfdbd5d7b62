/*
 * Collection of import records under a Partida. Each new item is an Importacion tagged
 * "InformacionAduanera", the same tag Partida gives the collection itself, and takes the
 * collection's NameSpace.
 */
namespace ElectronicDocumentLibrary.Document
{
    public class InformacionAduanera : Base.ListBase<Importacion>
    {
        protected override Importacion CreateObjectOfList()
        {
            return Importacion.NewEntity("InformacionAduanera", NameSpace);
        }

        private InformacionAduanera()
        {
        }

        public static InformacionAduanera NewEntity(string tagName, string nameSpace)
        {
            var newEntity = new InformacionAduanera
            {
                TagNameField = tagName
            };
            newEntity.SetNameSpace(nameSpace);

            return newEntity;
        }
    }
}

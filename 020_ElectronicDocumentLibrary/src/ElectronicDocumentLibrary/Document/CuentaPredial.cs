/*
 * Property account element holding a single string field named "numero".
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Document
{
    public class CuentaPredial : ObjectBase
    {
        protected override void AddToCleanList()
        {
            // This is the only registered member, so it is the only one the clean list covers.
            ObjectList.Add(Numero);
        }

        private CuentaPredial()
        {
            Numero = FieldString.NewEntity("numero");
        }

        public static CuentaPredial NewEntity(string tagName, string nameSpace)
        {
            var value = new CuentaPredial
            {
                TagNameField = tagName
            };
            value.AddToCleanList();
            value.SetNameSpace(nameSpace);
            value.Clear();
            return value;
        }

        public FieldString Numero { get; private set; }
    }
}

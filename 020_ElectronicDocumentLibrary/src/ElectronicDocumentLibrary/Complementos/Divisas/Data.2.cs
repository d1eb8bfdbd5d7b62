/*
 * Holds the currency complement's data, which has one string attribute written under the tag
 * "version". NewEntity sets the element tag, registers the field in ObjectList, applies the
 * namespace and clears, in that order; the private constructor makes the factory the only way to
 * create it.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    public class Data : ObjectBase
    {
        #region Atributos...
        //Cadena que indica la versión de la tabla de tipo de cambio utilizada
        public FieldString Version { get; private set; }
        #endregion


        protected override void AddToCleanList()
        {
            ObjectList.Add(Version);
        }

        private Data()
        {
            Version = FieldString.NewEntity(@"version");
        }


        public static Data NewEntity(string tagName, string nameSpace)
        {
            var internalData = new Data();
            internalData.TagNameField = tagName;
            internalData.AddToCleanList();
            internalData.SetNameSpace(nameSpace);
            internalData.Clear();

            return internalData;
        }
    }
}

/*
 * A list of GLN items created on demand, each given the list's namespace.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class GLNList : ListBase<GLN>
    {
        protected override GLN CreateObjectOfList()
        {
            // The item tag is fixed at gln, independent of the tagName passed to NewEntity.
            return GLN.NewEntity("gln", NameSpace);
        }

        private GLNList()
        {
        }

        public static GLNList NewEntity(string tagName, string nameSpace)
        {
            var localInstance = new GLNList { TagNameField = tagName };
            localInstance.SetNameSpace(nameSpace);
            return localInstance;
        }
    }
}

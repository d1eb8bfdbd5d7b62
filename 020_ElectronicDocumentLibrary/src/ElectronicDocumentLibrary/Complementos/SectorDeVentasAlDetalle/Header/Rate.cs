/*
 * A rate made of a base string field and a percentage value.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class Rate : ObjectBase
    {
        public FieldString Base { get; private set; }
        public ObjectBaseString Percentage { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(Base);
            ObjectList.Add(Percentage);
        }

        private Rate()
        {
            Base = FieldString.NewEntity("base");
            // Percentage is a nested value under the fixed detallista: prefix, while Base is
            // created from a tag name alone.
            Percentage = ObjectBaseString.NewEntity("percentage", "detallista:");
        }

        public static Rate NewEntity(string tagName, string nameSpace)
        {
            // Every instance leaves the factory registered, namespaced and cleared.
            var localInstance = new Rate { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//Rate
}

/*
 * Builds a string-valued element with one extra FieldString tagged "type". NewEntity registers the
 * FieldString in ObjectList, applies the namespace and then calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class Description : ObjectBaseString
    {
        public FieldString TypeDefinition { get; private set; }
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: TypeDefinition);
        }

        private Description()
        {
            // The property is named TypeDefinition but its tag is "type". It gets no namespace
            // because FieldString.NewEntity takes only a tag.
            TypeDefinition = FieldString.NewEntity(tagName: "type");
        }

        public static Description NewEntity(string tagName, string nameSpace)
        {
            return new Description { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Builds a string-valued container code element with one FieldString tagged "type". The
 * FieldString is registered in ObjectList before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class SerialShippingContainerCode : ObjectBaseString
    {
        public FieldString TypeDefinition { get; private set; }
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: TypeDefinition);
        }

        private SerialShippingContainerCode()
        {
            // TypeDefinition is serialized under the tag "type". It is created from a tag name
            // alone, with no namespace argument.
            TypeDefinition = FieldString.NewEntity(tagName: "type");
        }

        public static SerialShippingContainerCode NewEntity(string tagName, string nameSpace)
        {
            return new SerialShippingContainerCode { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Builds a string-valued element with one extra FieldString tagged "type". It is used both alone
 * in AdditionalInformation and as the item of ReferenceIdentificationList.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class ReferenceIdentification : ObjectBaseString
    {
        public FieldString TypeDescription { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: TypeDescription);
        }

        private ReferenceIdentification()
        {
            // The property is named TypeDescription but its tag is "type". FieldString.NewEntity
            // takes no namespace.
            TypeDescription = FieldString.NewEntity(tagName: "type");
        }

        public static ReferenceIdentification NewEntity(string tagName, string nameSpace)
        {
            return new ReferenceIdentification { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

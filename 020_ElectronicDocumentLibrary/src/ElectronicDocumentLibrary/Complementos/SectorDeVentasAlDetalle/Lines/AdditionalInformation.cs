/*
 * Builds a line-level element that holds one ReferenceIdentification child. The private
 * constructor creates the child, and NewEntity is the only way outside code gets an instance.
 * NewEntity sets the tag name, registers the child in ObjectList, applies the caller's namespace
 * and calls Clear last.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AdditionalInformation : ObjectBase
    {
        public ReferenceIdentification ReferenceIdentification { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: ReferenceIdentification);
        }

        private AdditionalInformation()
        {
            // The child's tag and its "detallista:" prefix are fixed here and do not depend on the
            // nameSpace passed to NewEntity.
            ReferenceIdentification = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.ReferenceIdentification.NewEntity(tagName: "referenceIdentification", nameSpace: "detallista:");
        }

        public static AdditionalInformation NewEntity(string tagName, string nameSpace)
        {
            return new AdditionalInformation { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

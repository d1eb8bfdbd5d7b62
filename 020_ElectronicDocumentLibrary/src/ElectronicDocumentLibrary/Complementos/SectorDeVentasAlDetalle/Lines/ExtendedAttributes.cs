/*
 * Wraps a LotNumberList as this element's single child. The child is registered in ObjectList
 * before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class ExtendedAttributes : ObjectBase
    {
        public LotNumberList LotNumberList { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: LotNumberList);
        }

        private ExtendedAttributes()
        {
            // The list is tagged "lotNumber", and LotNumberList gives each of its items the same
            // tag. Items get "detallista:" because the list passes its NameSpace on.
            LotNumberList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.LotNumberList.NewEntity(tagName: "lotNumber", nameSpace: "detallista:");
        }

        public static ExtendedAttributes NewEntity(string tagName, string nameSpace)
        {
            return new ExtendedAttributes { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

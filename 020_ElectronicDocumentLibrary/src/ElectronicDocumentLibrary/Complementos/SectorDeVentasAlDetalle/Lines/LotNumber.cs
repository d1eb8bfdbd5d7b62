/*
 * Builds a string-valued lot number element with a FieldDate tagged "productionDate". NewEntity
 * registers the FieldDate, applies the namespace and calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class LotNumber : ObjectBaseString
    {

        public FieldDate ProductionDate { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: ProductionDate);
        }

        private LotNumber()
        {
            // FieldDate.NewEntity takes only a tag name, so no namespace is passed for this child.
            ProductionDate = FieldDate.NewEntity(tagName: "productionDate");
        }

        public static LotNumber NewEntity(string tagName, string nameSpace)
        {
            return new LotNumber { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

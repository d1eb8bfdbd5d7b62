/*
 * Builds a string-valued quantity element with a FieldString tagged "unitOfMeasure". The
 * FieldString is registered in ObjectList before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class InvoicedQuantity : ObjectBaseString
    {
        public FieldString UnitOfMeasure { get; private set; }
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: UnitOfMeasure);
        }

        private InvoicedQuantity()
        {
            // FieldString.NewEntity receives only a tag name here, so this child has no namespace
            // argument.
            UnitOfMeasure = FieldString.NewEntity(tagName: "unitOfMeasure");
        }

        public static InvoicedQuantity NewEntity(string tagName, string nameSpace)
        {
            return new InvoicedQuantity { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

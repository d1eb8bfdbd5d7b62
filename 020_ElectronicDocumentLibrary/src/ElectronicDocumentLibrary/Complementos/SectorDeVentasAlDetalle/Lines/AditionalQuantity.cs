/*
 * Builds a string-valued element (ObjectBaseString) that carries one extra FieldString tagged
 * "QuantityType". The FieldString is registered in ObjectList before Clear, the last step of
 * NewEntity, runs.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AditionalQuantity : ObjectBaseString
    {
        public FieldString QuantityType { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: QuantityType);
        }

        private AditionalQuantity()
        {
            // FieldString.NewEntity takes only a tag name, so this child gets no namespace
            // argument, and its tag keeps the capital Q as written.
            QuantityType = FieldString.NewEntity(tagName: "QuantityType");
        }

        public static AditionalQuantity NewEntity(string tagName, string nameSpace)
        {
            return new AditionalQuantity { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

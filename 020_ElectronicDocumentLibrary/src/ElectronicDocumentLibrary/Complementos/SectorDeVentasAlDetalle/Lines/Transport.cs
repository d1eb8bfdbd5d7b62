/*
 * Wraps one ObjectBaseString child tagged "methodOfPayment", used inside PalletInformation.
 * NewEntity registers the child, applies the namespace and clears.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class Transport : ObjectBase
    {
        public ObjectBaseString MethodOfPayment { get; private set; }
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: MethodOfPayment);
        }

        private Transport()
        {
            // The child's tag and "detallista:" prefix are fixed and do not follow the parent's
            // namespace.
            MethodOfPayment = ObjectBaseString.NewEntity(tagName: "methodOfPayment", nameSpace: "detallista:");
        }

        public static Transport NewEntity(string tagName, string nameSpace)
        {
            return new Transport { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

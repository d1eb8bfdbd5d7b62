/*
 * Groups a pallet quantity string, a Description and a Transport into one element. All three
 * children are built with the "detallista:" prefix in the private constructor, registered in
 * ObjectList, and then cleared by NewEntity after the caller's namespace is applied.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class PalletInformation : ObjectBase
    {
        public ObjectBaseString PalletQuantity { get; private set; }
        public Description Description { get; private set; }
        public Transport Transport { get; private set; }

        /// <summary>
        /// The Add calls fix the children's order in ObjectList: PalletQuantity, then Description,
        /// then Transport.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: PalletQuantity);
            ObjectList.Add(item: Description);
            ObjectList.Add(item: Transport);
        }

        /// <summary>
        /// The child tags and prefixes set here do not change with the nameSpace passed to
        /// NewEntity.
        /// </summary>
        private PalletInformation() 
        {
            PalletQuantity = ObjectBaseString.NewEntity(tagName: "palletQuantity", nameSpace: "detallista:");
            Description = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.Description.NewEntity(tagName: "description", nameSpace: "detallista:");
            Transport = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.Transport.NewEntity(tagName: "transport", nameSpace: "detallista:");
        }

        public static PalletInformation NewEntity(string tagName, string nameSpace)
        {
            // The tag name is set first, then ObjectList is filled, the namespace is applied and
            // Clear runs last.
            return new PalletInformation { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

/*
 * Builds a customs element from three child types of the Header namespace plus an ObjectBaseDate.
 * The private constructor creates all four children, each with the "detallista:" prefix.
 * AddToCleanList registers them in ObjectList, and NewEntity then applies the caller's namespace
 * and calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class Customs : ObjectBase
    {
        /// <summary>
        /// These three types come from the Header namespace and are written out in full because
        /// this file imports only ElectronicDocumentLibrary.Base.
        /// </summary>
        public ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.GLN GLN { get; private set; }
        public ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.AlternatePartyIdentification AlternatePartyIdentification { get; private set; }
        public ObjectBaseDate ReferenceDate { get; private set; }
        public ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.NameAndAddress NameAndAddress { get; private set; }
        /// <summary>
        /// All four children are registered so that ObjectList holds them before Clear runs in
        /// NewEntity.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: GLN);
            ObjectList.Add(item: AlternatePartyIdentification);
            ObjectList.Add(item: ReferenceDate);
            ObjectList.Add(item: NameAndAddress);
        }

        private Customs() 
        {
            GLN = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.GLN.NewEntity(tagName: "gln", nameSpace: "detallista:");
            AlternatePartyIdentification = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.AlternatePartyIdentification.NewEntity(tagName: "alternatePartyIdentification", nameSpace: "detallista:");
            // ReferenceDate is created with the capitalised tag "ReferenceDate", while the other
            // children here use lower-camel tags.
            ReferenceDate = ObjectBaseDate.NewEntity(tagName: "ReferenceDate", nameSpace: "detallista:");
            NameAndAddress = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header.NameAndAddress.NewEntity(tagName: "nameAndAddress", nameSpace: "detallista:");
        }

        public static Customs NewEntity(string tagName, string nameSpace)
        {
            // The tag name is set first, then ObjectList is filled, the namespace is applied and
            // Clear runs last.
            return new Customs { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

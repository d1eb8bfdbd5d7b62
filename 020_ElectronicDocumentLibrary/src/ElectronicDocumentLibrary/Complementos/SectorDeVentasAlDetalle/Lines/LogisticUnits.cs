/*
 * Wraps one SerialShippingContainerCode child. The child is created with a fixed tag and the
 * "detallista:" prefix, then registered in ObjectList so that Clear, the last step of NewEntity,
 * runs with it already listed.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class LogisticUnits : ObjectBase
    {
        public SerialShippingContainerCode SerialShippingContainerCode { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(item: SerialShippingContainerCode);
        }

        private LogisticUnits()
        {
            // The child's namespace is hard-coded rather than taken from NewEntity's nameSpace
            // argument.
            SerialShippingContainerCode = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.SerialShippingContainerCode.NewEntity(tagName: "serialShippingContainerCode", nameSpace: "detallista:");
        }

        public static LogisticUnits NewEntity(string tagName, string nameSpace)
        {
            // AddToCleanList runs before Clear, so the child is already in ObjectList when Clear
            // runs.
            return new LogisticUnits { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

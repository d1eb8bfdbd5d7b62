/*
 * Holds a list of AditionalQuantity items. Its factory sets only the tag name and namespace and
 * calls neither AddToCleanList nor Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AditionalQuantityList : ListBase<AditionalQuantity>
    {
        protected override AditionalQuantity CreateObjectOfList()
        {
            // Each new item is tagged "aditionalQuantity" and takes the list's NameSpace, so items
            // follow the prefix given to NewEntity.
            return AditionalQuantity.NewEntity(tagName: "aditionalQuantity", nameSpace: NameSpace);
        }

        private AditionalQuantityList() { }
        public static AditionalQuantityList NewEntity(string tagName, string nameSpace)
        {
            return new AditionalQuantityList { TagNameField = tagName }.Set(x => x.SetNameSpace(nameSpace));
        }
    }
}

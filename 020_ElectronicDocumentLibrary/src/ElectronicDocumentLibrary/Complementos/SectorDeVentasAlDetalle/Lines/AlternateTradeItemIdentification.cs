/*
 * A string-valued object, since it derives from ObjectBaseString, that carries one extra field,
 * TypeDefinition, tagged type.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class AlternateTradeItemIdentification : ObjectBaseString
    {
        public FieldString TypeDefinition { get; private set; }

        /// <summary>
        /// This override does not call base.AddToCleanList, unlike InformacionFiscalTercero's, so
        /// only TypeDefinition is added here.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(TypeDefinition);
        }

        private AlternateTradeItemIdentification()
        {
            TypeDefinition = FieldString.NewEntity("type");
        }

        public static AlternateTradeItemIdentification NewEntity(string tagName, string nameSpace)
        {
            // Registration precedes SetNameSpace and Clear.
            var localInstance = new AlternateTradeItemIdentification { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//AlternateTradeItemIdentification
}

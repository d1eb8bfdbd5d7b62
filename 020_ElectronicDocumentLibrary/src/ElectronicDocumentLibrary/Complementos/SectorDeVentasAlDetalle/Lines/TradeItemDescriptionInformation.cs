/*
 * Holds a language FieldString and a long-text ObjectBaseString for an item description. Both are
 * registered in ObjectList before NewEntity calls Clear.
 */
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines
{
    public class TradeItemDescriptionInformation : ObjectBase
    {
        public FieldString Language { get; private set; }
        public ObjectBaseString LongText { get; private set; }

        /// <summary>
        /// ObjectList order comes from these Add calls, Language then LongText, not from the order
        /// in which the constructor creates the children.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(item: Language);
            ObjectList.Add(item: LongText);
        }

        private TradeItemDescriptionInformation() 
        {
            LongText = ObjectBaseString.NewEntity(tagName: "longText", nameSpace: "detallista:");
            // Language gets no namespace because FieldString.NewEntity takes only a tag.
            Language = FieldString.NewEntity(tagName: "language");
        }

        public static TradeItemDescriptionInformation NewEntity(string tagName, string nameSpace)
        {
            return new TradeItemDescriptionInformation { TagNameField = tagName }.Set(x => x.AddToCleanList()).Set(x => x.SetNameSpace(nameSpace)).Set(x => x.Clear());
        }
    }
}

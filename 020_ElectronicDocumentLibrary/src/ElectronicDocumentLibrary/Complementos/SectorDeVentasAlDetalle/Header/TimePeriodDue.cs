/*
 * A due time period made of a timePeriod field and a nested value element.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Header
{
    public class TimePeriodDue : ObjectBase
    {
        public FieldString TimePeriod { get; private set; }
        public ObjectBaseString ValueDescripcion { get; private set; }

        protected override void AddToCleanList()
        {
            ObjectList.Add(TimePeriod);
            ObjectList.Add(ValueDescripcion);
        }

        private TimePeriodDue()
        {
            TimePeriod = FieldString.NewEntity("timePeriod");
            // The ValueDescripcion property is created with the tag value under the fixed
            // detallista: prefix.
            ValueDescripcion = ObjectBaseString.NewEntity("value", "detallista:");
        }

        public static TimePeriodDue NewEntity(string tagName, string nameSpace)
        {
            // The factory follows the usual order: tag, registration, namespace, clear.
            var localInstance = new TimePeriodDue { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//TimePeriodDue
}

/*
 * Writes the digital tax stamp complement as an XML element under a given parent. Save creates the
 * element and writes the namespace declarations set up in the constructor. It then fills FieldList
 * from the data through DataDocument10, writes the fields and appends the element; FieldList is
 * emptied in finally on every exit.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    public class Save10 : SaveBase
    {
        public void Save(System.Xml.XmlNode parent, Data data, bool headerNameSpace)
        {
            try
            {
                if (parent.OwnerDocument == null)
                {
                    // An XmlDocument has no OwnerDocument, so passing the document itself instead
                    // of an element returns without writing anything.
                    return;
                }

                var xmlNode = parent.OwnerDocument.CreateElement(data.TagName, URI);

                var old = URI;
                try
                {
                    URI = "http://www.w3.org/2001/XMLSchema-instance";
                    // With headerNameSpace the declarations go on the document's root element,
                    // otherwise on the new stamp element.
                    BuildNameSpace(headerNameSpace ? xmlNode.OwnerDocument.DocumentElement : xmlNode);
                }
                finally
                {
                    // URI is restored even if BuildNameSpace throws, so the fields and later saves
                    // use the stamp namespace again rather than the schema-instance one.
                    URI = old;
                }

                DataDocument10.TimbreFiscalDigital(FieldList, data);
                WriteData(xmlNode);
                parent.AppendChild(xmlNode);
            }
            finally
            {
                FieldList.Clear();
            }
        }

        private Save10()
        {
            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/TimbreFiscalDigital http://www.sat.gob.mx/TimbreFiscalDigital/TimbreFiscalDigital.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:tfd";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/TimbreFiscalDigital";
            URI = NameSpaceDefinition.NameSpaceValue.Value;
        }


        public new static Save10 NewEntity()
        {
            var entity = new Save10();
            return entity;
        }
    }
}

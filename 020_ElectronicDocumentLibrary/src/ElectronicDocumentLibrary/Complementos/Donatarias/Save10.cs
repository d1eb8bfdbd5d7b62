/*
 * Writes a donation complement element into an existing XML document. Save creates the element in
 * the donat namespace and declares that namespace either on the document root or on the element
 * itself. It then fills FieldList from the data, writes the fields onto the element and appends
 * the element to the given parent.
 */
using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    public class Save10 : SaveBase
    {
        #region ***Methods***

        public void Save(XmlNode parent, Data data, bool headerNameSpace)
        {
            try
            {
                // When the parent has no owner document, nothing is written and no error is
                // raised.
                if (parent.OwnerDocument == null)
                    return;

                var root = parent.OwnerDocument.CreateElement(data.TagName, URI);
                if (root.OwnerDocument == null)
                    return;

                // When headerNameSpace is true, the declarations go on the document element;
                // otherwise they go on the new element.
                BuildNameSpace(headerNameSpace ? root.OwnerDocument.DocumentElement : root);

                DataDocument10.Donatarias(FieldList, data);
                WriteData(root);
                parent.AppendChild(root);
            }
            finally
            {
                // The field list is emptied even if writing throws, so the next Save starts from
                // an empty list.
                FieldList.Clear();
            }
        }

        #endregion

        #region ***Constructors***

        private Save10()
        {
            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/donat http://www.sat.gob.mx/sitio_internet/cfd/donat/donat.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:donat";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/donat";

            // URI copies the declared namespace value, so the element created in Save belongs to
            // the same namespace that gets declared.
            URI = NameSpaceDefinition.NameSpaceValue.Value;
        }

        #endregion

        #region ***Factories***

        public static Save10 NewEntity()
        {
            var result = new Save10();
            return result;
        }

        #endregion
    }
}

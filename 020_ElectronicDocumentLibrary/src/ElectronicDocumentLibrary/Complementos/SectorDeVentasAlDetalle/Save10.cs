/*
 * Writes the retail complement element into an existing XML document. Save creates the element in
 * the detallista namespace and declares that namespace on the document root or on the element. It
 * then fills FieldList with the four top-level fields from DataDocument10, writes them onto the
 * element and appends the element to the parent. Save itself creates only this one element.
 */
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;
using ElectronicDocumentLibrary.Utils;
using Shared;

namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle
{
    public class Save10 : SaveBase
    {
        #region ***Private Fields***

        private Data internalData;

        #endregion

        #region ***Fields***

        private readonly System.Collections.Generic.Dictionary<string, FieldBase> dictionaryField;

        #endregion

        #region ***Methods***

        public void Save(XmlNode parent, Data data, bool headerNameSpace)
        {
            try
            {
                // An XmlDocument passed as the parent has a null OwnerDocument. In that case, and
                // for any other parent without one, nothing is written and no error is raised.
                if (parent.OwnerDocument == null)
                    return;

                var root = parent.OwnerDocument.CreateElement(data.TagName, URI);
                if (root.OwnerDocument == null)
                    return;

                // When headerNameSpace is true, the namespace and schema location are declared
                // once on the document element; otherwise they are declared on the complement
                // element.
                BuildNameSpace(headerNameSpace ? root.OwnerDocument.DocumentElement : root);
                DataDocument10.SectorDeVentasAlDetalle(FieldList, data);
                WriteData(root);
                parent.AppendChild(root);
            }
            finally
            {
                // Emptied even on an exception, so the next Save starts from an empty list.
                FieldList.Clear();
            }
        }

        #endregion

        #region ***Constructors***

        private Save10()
        {
            internalData = null;

            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/detallista http://www.sat.gob.mx/sitio_internet/cfd/detallista/detallista.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:detallista";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/detallista";

            // URI mirrors the declared namespace value, so the element created in Save belongs to
            // the same namespace as its declaration.
            URI = NameSpaceDefinition.NameSpaceValue.Value;
        }

        #endregion

        #region ***Factories***

        /// <summary>
        /// The constructor is private, so NewEntity is the only way to obtain an instance.
        /// </summary>
        public static Save10 NewEntity()
        {
            var result = new Save10();
            return result;
        }

        #endregion
    }
}

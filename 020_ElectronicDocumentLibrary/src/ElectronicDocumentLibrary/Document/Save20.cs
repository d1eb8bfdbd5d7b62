/*
 * Saves a version-2 voucher by specialising the version-1 saver. It sets the cfd/2 namespace,
 * schema location and XML Schema instance namespace, supplies the version-2.0 field layout through
 * CreateDataDocument, and overrides how parts, customs information, taxes and complements are
 * written. Each override fills FieldList with one element's fields and writes that element under
 * the node it is given.
 */
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;
using ElectronicDocumentLibrary.Document.Interface;

namespace ElectronicDocumentLibrary.Document
{
    public class Save20 : Save10
    {
        #region ***Method***

        /// <summary>
        /// For each part of a concept, a child element is written, and that part's customs entries
        /// are placed beneath the part's own element.
        /// </summary>
        protected override void BuildParte(Concepto concepto, System.Xml.XmlNode parent)
        {
            for (var index = 0; index < concepto.Partes.Count; index++)
            {
                var parte = concepto.Partes[index];
                DataDocument.Parte(FieldList, parte);
                var parteNode = WriteData(parent, parte.TagName);

                BuildInformacionAduanera(parte.InformacionAduanera, parteNode);
            }
        }

        /// <summary>
        /// The base saver obtains its field layouts from this object, so the version-2.0 layout
        /// governs every element that DataDocument describes.
        /// </summary>
        protected override DataDocument10 CreateDataDocument()
        {
            return DataDocument20.NewEntity();
        }

        /// <summary>
        /// Writes one element per customs entry, in list order, and an empty collection writes
        /// nothing. The fields come from the static DataDocumentBase layout, not from the versioned
        /// DataDocument instance.
        /// </summary>
        protected override void BuildInformacionAduanera(InformacionAduanera informacionAduanera, System.Xml.XmlNode parentNode)
        {
            for (var index = 0; index < informacionAduanera.Count; index++)
            {
                DataDocumentBase.InformacionAduanera(FieldList, informacionAduanera[index]);
                WriteData(parentNode, informacionAduanera[index].TagName);
            }
        }

        /// <summary>
        /// Returns the node created by WriteData for the taxes element.
        /// </summary>
        protected override System.Xml.XmlNode BuildImpuestos(Impuestos impuestos, System.Xml.XmlNode parent)
        {
            DataDocument.Impuestos(FieldList, impuestos);
            return WriteData(parent, impuestos.TagName);
        }

        /// <summary>
        /// Delegates to the shared complement writer, passing true and this document's URI, and
        /// returns its result unchanged.
        /// </summary>
        protected override bool BuildComplementos(System.Xml.XmlNode root, ComplementoList complementos, ref string errorText)
        {
            return InternalComplementoBussines.Save(root, true, complementos, URI, ref errorText);
        }
        #endregion

        #region ***Constructors***

        /// <summary>
        /// Protected, so subclasses can build on these namespace settings; this class's own
        /// instances come from NewEntity.
        /// </summary>
        protected Save20()
        {
            //URI
            URI = "http://www.sat.gob.mx/cfd/2";
            //schemaLocation
            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/cfd/2 http://www.sat.gob.mx/sitio_internet/cfd/2/cfdv2.xsd";
            //xsiName
            XSIDefinition.Value = "http://www.w3.org/2001/XMLSchema-instance";
        }
        #endregion

        #region ***Factories***
        public static Save20 NewEntity()
        {
            return new Save20();
        }
        #endregion
    }
}

using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.Divisas
{
    /// <summary>
    /// Implementa los métodos necesarios para grabar información en un documento XML de versión 1.0.
    /// </summary>
    public class Save10 : SaveBase
    {
        /// <summary>
        /// Inserta la información de un complemento en un documento XML.
        /// </summary>
        /// <param name="parent">Nodo padre de donde se insertará el complemento.</param>
        /// <param name="data">Información del documento.</param>
        /// <param name="headerNameSpace">Insertar el espacio de nombres de en el documento XML.</param>
        public void Save(XmlNode parent, Data data, bool headerNameSpace)
        {
            try
            {                
                if(parent.OwnerDocument == null)
                {
                    return;
                }

                // The element is created in the divisas namespace set up in the constructor.
                XmlNode node = parent.OwnerDocument.CreateElement(data.TagName, URI);
                
                if(node.OwnerDocument == null)
                {
                    return;
                }

                //Agregar el espacio de nombres. Depende de quien hace la invocación.
                BuildNameSpace(headerNameSpace ? node.OwnerDocument.DocumentElement : node);

                DataDocument10.Divisas(FieldList, data);
                WriteData(node);

                // Attached last, so an exception while writing leaves the parent untouched.
                parent.AppendChild(node);
            }
            finally
            {
                FieldList.Clear();
            }
        }

        #region Constructor

        private Save10()
        {
            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/divisas http://www.sat.gob.mx/sitio_internet/cfd/divisas/divisas.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:divisas";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/divisas";

            // URI must be set after the namespace value, since it copies it.
            URI = NameSpaceDefinition.NameSpaceValue.Value;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase Save10.
        /// </summary>
        /// <returns>Una nueva instancia de la clase Save10.</returns>
        public static Save10 NewEntity()
        {
            Save10 save10 = new Save10();

            return save10;
        }
        #endregion
    }
}

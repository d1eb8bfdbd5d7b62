using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales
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
            // The finally clears the shared field list even after an early return or exception.
            try
            {                
                if(parent.OwnerDocument == null)
                {
                    return;
                }

                XmlNode node = parent.OwnerDocument.CreateElement(data.TagName, URI);
                
                if(node.OwnerDocument == null)
                {
                    return;
                }

                //Agregar el espacio de nombres. Depende de quien hace la invocación.
                BuildNameSpace(headerNameSpace ? node.OwnerDocument.DocumentElement : node);

                //Load Implocal node 
                DataDocument10.ImpuestosLocales(FieldList, data);
                WriteData(node);

                // All retention entries are written before any transfer entry, which fixes their
                // order in the XML.
                for(int i = 0; i < data.Retenciones.Count; i++)
                {
                    //Load Impuesto retenido node 
                    DataDocument10.Retencion(FieldList, data.Retenciones[i]);
                    WriteData(node, data.Retenciones[i].TagName);
                }

                for(int i = 0; i < data.Traslados.Count; i++)
                {
                    //Load Impuesto trasladado node 
                    DataDocument10.Traslado(FieldList, data.Traslados[i]);
                    WriteData(node, data.Traslados[i].TagName);
                }

                // The element is attached only after all children are written, so a failure leaves
                // the parent unchanged.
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
            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/implocal http://www.sat.gob.mx/sitio_internet/cfd/implocal/implocal.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:implocal";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/implocal";

            URI = NameSpaceDefinition.NameSpaceValue.Value;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="Save10"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="Save10"/>.</returns>
        public static Save10 NewEntity()
        {
            Save10 save10 = new Save10();

            return save10;
        }
        #endregion
    }
}

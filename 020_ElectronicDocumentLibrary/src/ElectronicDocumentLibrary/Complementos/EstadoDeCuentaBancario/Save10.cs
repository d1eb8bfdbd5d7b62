using System.Xml;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario
{
    /// <summary>
    /// Implementa los métodos necesarios para grabar información en un documento XML de versión 1.0.
    /// </summary>
    public class Save10 : SaveBase
    {
        /// <summary>
        /// Held only for the length of one Save call and cleared in finally.
        /// </summary>
        private Data internalData;

        /// <summary>
        /// Inserta la información de un complemento en un documento XML.
        /// </summary>
        /// <param name="parent">Nodo padre de donde se insertará el complemento.</param>
        /// <param name="data">Información del documento.</param>
        /// <param name="headerNameSpace">Insertar el espacio de nombres de en el documento XML.</param>
        public void Save(XmlNode parent, Data data, bool headerNameSpace)
        {
            // Work happens in try so the finally below always resets the shared field list, even
            // after an early return.
            internalData = data;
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

                DataDocument10.EstadoDeCuentaBancario(FieldList, internalData);
                WriteData(node);

                // A single container element holds every movement entry.
                XmlNode movimiento = node.OwnerDocument.CreateElement(internalData.Movimientos.TagName, URI);

                for(int i = 0; i < internalData.Movimientos.Normales.Count; i++)
                {
                    DataDocument10.MovimientoNormal(FieldList, internalData.Movimientos.Normales[i]);
                    WriteData(movimiento, internalData.Movimientos.Normales[i].TagName);
                }

                // Fiscal movements are written after the normal ones.
                if(internalData.Movimientos.Fiscales.Count > 0)
                {
                    for(int i = 0; i < internalData.Movimientos.Fiscales.Count; i++)
                    {
                        DataDocument10.MovimientoFiscal(FieldList, internalData.Movimientos.Fiscales[i]);
                        WriteData(movimiento, internalData.Movimientos.Fiscales[i].TagName);
                    }
                }

                node.AppendChild(movimiento);

                parent.AppendChild(node);
            }
            finally
            {
                internalData = null;
                // FieldList is reused by the next call, so it must not keep this document's
                // fields.
                FieldList.Clear();
            }
        }


        #region Constructor

        private Save10()
        {
            internalData = null;

            NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/ecb http://www.sat.gob.mx/sitio_internet/cfd/ecb/ecb.xsd";
            NameSpaceDefinition.NameSpace.Value = "xmlns:ecb";
            NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/ecb";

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

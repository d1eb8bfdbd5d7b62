using System.Xml.XPath;
using ElectronicDocumentLibrary.Base;

namespace ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital
{
    /// <summary>
    /// Implementa los métodos necesarios para leer información en un documento XML de versión 1.0.
    /// </summary>
    public class Load10 : LoadBase
    {
        private Data internalData;

        /// <summary>
        /// Carga la información de un documento XML ya existente.
        /// </summary>
        /// <param name="complemento">Nodo inicial del complemento.</param>
        /// <param name="data">Acceso a la información del documento XML.</param>
        /// <returns>Si se cargó todo el complemento o parte de él regresa verdadero; falso en caso contrario.</returns>
        public bool LoadInfo(XPathNavigator complemento, Data data)
        {
            internalData = data;
            // The data is cleared before any check, so a false return leaves it empty.
            internalData.Clear();

            try
            {
                if(complemento == null)
                {
                    return false;
                }

                // The node name must match the tag exactly, including its prefix, e.g.
                // "tfd:TimbreFiscalDigital".
                if(string.Compare(complemento.Name, data.TagName) != 0)
                {
                    return false;
                }

				DataDocument10.TimbreFiscalDigital(FieldList, internalData);

                LoadData(complemento);

                return true;
            }
            finally
            {
                internalData = null;
                // FieldList is reused and must not keep this document's fields.
                FieldList.Clear();
            }
        }

        #region Constructor
        private Load10()
        {
            this.FieldList = new System.Collections.Generic.List<FieldBase>(2);

            this.internalData = null;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="Load10"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="Load10"/>.</returns>
        public static Load10 NewEntity()
        {
            Load10 load = new Load10();

            return load;
        }
        #endregion
    }
}

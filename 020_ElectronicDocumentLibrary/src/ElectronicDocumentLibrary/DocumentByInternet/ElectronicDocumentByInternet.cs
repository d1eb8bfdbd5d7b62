using System.IO;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos.TimbreFiscalDigital;

namespace ElectronicDocumentLibrary.DocumentByInternet
{
    /// <summary>
    /// Representa un documento electrónico por internet.
    /// </summary>
    internal class ElectronicDocumentByInternet
    {
        private readonly TimbreFiscalDigital timbreFiscalDigital;
        private readonly XmlDocument xmlDocument;
        private string internalErrorText;

        /// <summary>
        /// Obtiene el texto de error de la función.
        /// </summary>
        public string ErrorText
        {
            get
            {
                return internalErrorText;
            }
        }

        /// <summary>
        /// Almacena la información de un documento fiscal para la timbración por internet.
        /// </summary>
        /// <param name="fileToLoad">Nombre del archivo que contiene el documento fiscal.</param>
        /// <param name="fileToCreate">Nombre del archivo donde se almacenará la información.</param>
        /// <param name="timbreData">Información del timbre fiscal digital.</param>
        /// <returns>Si la función fué válida regrea verdadero; falso en caso contrario.</returns>
        public bool Save(Stream fileToLoad, Stream fileToCreate, TimbreData timbreData)
        {
            internalErrorText = string.Empty;
            
            // Both streams are rewound, so the input is read from the start and output is written
            // from the start.
            fileToLoad.Position = 0;
            fileToCreate.Position = 0;

            if(!Load(fileToLoad, ref internalErrorText))
            {
                return false;
            }

            XmlNode root = xmlDocument.DocumentElement;

            if(root == null)
            {
                internalErrorText = "El documento no es válido.";
                return false;
            }

            int version = LoadBase.GetVersionAttribute(root, "version");

            // Only version 3.0 documents, with the cfdi namespace, can take a digital stamp here.
            if(version != 30)
            {
                internalErrorText = "La versión del documento no es válida.";
                return false;
            }
            
            Data data = Data.NewEntity("TimbreFiscalDigital", "tfd:");
            data.Version.Value = timbreData.Version;
            data.UUID.Value = timbreData.UUID;
            data.FechaTimbrado.Value = timbreData.FechaTimbrado;
            data.NumeroCertificadoSAT.Value = timbreData.NumeroCertificadoSAT;
            data.SelloSAT.Value = timbreData.SelloSAT;
            // The stamp carries the document's own seal, read from its sello attribute.
            data.SelloCFD.Value = LoadBase.GetAttributeValue(root, "sello");

            XmlNode complementoNode = null;

            for(int i = 0; i < root.ChildNodes.Count; i++)
            {
                // The match is on the qualified name, so the cfdi prefix is required.
                if(string.Compare(root.ChildNodes[i].Name, "cfdi:Complemento") == 0)
                {
                    complementoNode = root.ChildNodes[i];
                    break;
                }
            }

            // Creates the Complemento element with the cfdi 3 namespace when the document has
            // none.
            if(complementoNode == null)
            {
                complementoNode = xmlDocument.CreateElement("cfdi:Complemento", "http://www.sat.gob.mx/cfd/3");
                root.AppendChild(complementoNode);
            }
            
            // false keeps the namespace declaration on the stamp element, not the document root.
            if(!timbreFiscalDigital.Save(complementoNode, data, false, ref internalErrorText))
            {
                return false;
            }
            
            // The stream's earlier contents beyond the new length are not truncated by this call.
            xmlDocument.Save(fileToCreate);

            return true;
        }

        private bool Load(Stream fileToLoad, ref string errorText)
        {
            errorText = string.Empty;
            
            try
            {
                xmlDocument.Load(fileToLoad);
            }
            catch(XmlException ex)
            {
                errorText = ex.Message;
                return false;
            }

            return true;
        }

        #region Constructor
        private ElectronicDocumentByInternet()
        {
            this.internalErrorText = string.Empty;
            this.timbreFiscalDigital = TimbreFiscalDigital.NewEntity();

            XmlDocument x = new XmlDocument();
            // Whitespace is not preserved, so the saved output may differ in formatting from the
            // input.
            x.PreserveWhitespace = false;
            x.XmlResolver = null;
            this.xmlDocument = x;
        }

        /// <summary>
        /// Crea una nueva instancia de la clase <see cref="ElectronicDocumentByInternet"/>.
        /// </summary>
        /// <returns>Una nueva instancia de la clase <see cref="ElectronicDocumentByInternet"/>.</returns>
        public static ElectronicDocumentByInternet NewEntity()
        {
            return new ElectronicDocumentByInternet() { };
        }
        #endregion
    }
}

using System.Collections.Generic;
using System.Xml;

namespace ElectronicDocumentLibrary.Certificate
{
    /// <summary>
    /// Almacena la lista de certificado de una entidad
    /// </summary>
    internal class CertificateList
    {
        private const string IdAttributeName = "Id";
        private const string Base64AttributeName = "base64";
        private const string CertificateAttributeName = "Certificate";

        /// <summary>
        /// Kept parallel to certificateList: index i in both lists refers to the same certificate,
        /// so every add and remove must touch both.
        /// </summary>
        private readonly List<string> nameList; //Lista con el numero de serie de los certificados
        private readonly List<ElectronicCertificate> certificateList; //Lista de los certificados

        /// <summary>
        /// Elimina la lista
        /// </summary>
        public void Clear()
        {
            nameList.Clear();
            certificateList.Clear();
        }

        /// <summary>
        /// Buscar certficado
        /// </summary>
        /// <param name="id">Numero de serie del certificado a buscar</param>
        /// <returns>Indice del certificado, -1 no se encontro el certificado</returns>
        public int Find(string id)
        {
            return nameList.IndexOf(id);
        }

        /// <summary>
        /// Agrega un objeto de tipo <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/>
        /// </summary>
        /// <param name="electronicCertificate">referencia del objeto <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/></param>
        /// <returns>Indice de la lista</returns>
        public int Add(ElectronicCertificate electronicCertificate)
        {
            nameList.Add(electronicCertificate.Information.SerialNumber);
            // Stores a fresh instance rebuilt from the Base64 form rather than the caller's
            // object, so later changes by the caller do not reach the list.
            certificateList.Add(ElectronicCertificate.NewEntity(electronicCertificate.ConvertToBase64()));

            // Index of the entry just appended; the first certificate added to an empty list
            // returns 0.
            return nameList.Count - 1;
        }

        /// <summary>
        /// Elimina un certificado
        /// </summary>
        /// <param name="index">indice del certificado</param>
        public void RemoveAt(int index)
        {
            // Both lists are removed at the same index to keep them aligned; an index out of range
            // throws from the first call.
            nameList.RemoveAt(index);
            certificateList.RemoveAt(index);
        }

        /// <summary>
        /// Obtiene un certificado en un indice específico
        /// </summary>
        /// <param name="index">indice dentro de la lista</param>
        /// <returns>objeto de tipo <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/></returns>
        public ElectronicCertificate GetAt(int index)
        {
            return certificateList[index];
        }
        
        /// <summary>
        /// Guardar la lista de certificados
        /// </summary>
        /// <param name="parentNode">Objeto <see cref="System.Xml.XmlNode"/> donde se guardaran la lista de certificados</param>
        public void Save(XmlNode parentNode)
        {
            XmlDocument xmlDoc = parentNode.OwnerDocument;
            for (int i = 0; i < certificateList.Count; i++)
            {
                XmlNode xmlCertificateNode = xmlDoc.CreateElement(CertificateAttributeName);

                //Agregar el atributo ID
                XmlAttribute xmlAttributeID = xmlDoc.CreateAttribute(IdAttributeName);
                // The Id attribute is written from the subject organization, while NewEntity reads
                // it back into nameList, which Find searches by serial number.
                xmlAttributeID.Value = certificateList[i].Information.Subject.Organization;
                
                //Agregar el atributo base64
                XmlAttribute xmlAttributeCertificate = xmlDoc.CreateAttribute(Base64AttributeName);
                xmlAttributeCertificate.Value = certificateList[i].ConvertToBase64();
                
                // Id is appended before base64, so each Certificate element carries its attributes
                // in that order.
                xmlCertificateNode.Attributes.Append(xmlAttributeID);
                xmlCertificateNode.Attributes.Append(xmlAttributeCertificate);
                
                parentNode.AppendChild(xmlCertificateNode);
            }
        }


        private CertificateList()
        {
            nameList = new List<string>();
            certificateList = new List<ElectronicCertificate>();
        }

        /// <summary>
        /// Obtiene una nueva instancia de <see cref="ElectronicDocumentLibrary.Certificate.CertificateList"/> a partir de una lista de nodos
        /// </summary>
        /// <param name="childNodes">nodos de los certificados</param>
        /// <returns>objeto de tipo <see cref="T:ElectronicDocumentLibrary.Certificate.CertificateList"/></returns>
        public static CertificateList NewEntity(XmlNodeList childNodes)
        {
            CertificateList certificateList = new CertificateList();
            // Nodes lacking either the Id or the base64 attribute are skipped, so the loaded list
            // may hold fewer entries than the node list.
            foreach (XmlNode childNode in childNodes)
            {
                XmlAttribute xmlAttributeID = childNode.Attributes[IdAttributeName];
                XmlAttribute xmlAttributeCertificate = childNode.Attributes[Base64AttributeName];
                if (xmlAttributeID != null && xmlAttributeCertificate != null)
                {
                    certificateList.nameList.Add(xmlAttributeID.Value);
                    certificateList.certificateList.Add(ElectronicCertificate.NewEntity(xmlAttributeCertificate.Value));
                }
            }

            return certificateList;
        }
    }
}

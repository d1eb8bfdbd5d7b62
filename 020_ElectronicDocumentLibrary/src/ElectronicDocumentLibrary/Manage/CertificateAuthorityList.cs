using System.Collections.Generic;
using System.IO;
using System.Xml;
using ElectronicDocumentLibrary.Certificate;

namespace ElectronicDocumentLibrary.Manage
{
    /// <summary>
    /// Representa una lista de certificados de autoridad.
    /// </summary>
    public class CertificateAuthorityList : ListBase
    {
        private const string XMLVersion = "1.0";
        private const string EncondeType = "UTF-8";

        private const string RootNodeName = "CertificateAuthorityList";
        private const string AuthorityNodeName = "Authority";

        private const string OrganizationAttributeName = "organization";
        private const string Base64AttributeName = "base64";

        private readonly List<string> nameList;
        private readonly List<ElectronicCertificate> certificateList;
        /// <summary>
        /// Index of the authority that last validated a certificate, or -1 when none has yet.
        /// </summary>
        private int authorityDefault;

        /// <summary>
        /// Determinar si se puede validar el certificado contra una certificado de autoridad de la lista.
        /// </summary>
        /// <param name="certificate">Certificado a validar.</param>
        /// <returns>Si la validación fué correcta regresa verdadero; falso en caso contrario.</returns>
        public bool ValidateWithCertificateAuthority(ElectronicCertificate certificate)
        {
            // With no authorities loaded nothing can validate.
            if(certificateList.Count == 0)
            {
                return false;
            }

            // The last successful authority is tried first, since consecutive certificates often
            // share an issuer.
            if(authorityDefault != -1)
            {
                if(certificate.ValidateWithCertificateAuthority(certificateList[authorityDefault]))
                {
                    return true;
                }
            }

            for(int i = 0; i < certificateList.Count; i++)
            {
                if(certificate.ValidateWithCertificateAuthority(certificateList[i]))
                {
                    // Remembering the match speeds up the next call.
                    authorityDefault = i;

                    return true;
                }
            }
            
            return false;
        }        

        /// <summary>
        /// Agregar un certificado de autoridad.
        /// </summary>
        /// <param name="certificate">Certificado de autoridad.</param>
        /// <returns>Indice del certificado agregado.</returns>
        public int Add(ElectronicCertificate certificate)
        {
            // Stores a copy rebuilt from base64, so later changes to the caller's object do not
            // reach the list.
            ElectronicCertificate c = ElectronicCertificate.NewEntity(certificate.ConvertToBase64());
            
            nameList.Add(certificate.Information.Subject.Organization);
            certificateList.Add(c);

            return certificateList.Count - 1;
        }

        /// <summary>
        /// Elimnar un certificado.
        /// </summary>
        /// <param name="index">Indice del certificado.</param>
        public void Delete(int index)
        {
            // nameList and certificateList must be removed together so their indexes stay aligned.
            nameList.RemoveAt(index);
            certificateList.RemoveAt(index);
            authorityDefault = -1;
        }

        /// <summary>
        /// Obtener la cantidad de certificados de autoridad disponibles en la lista.
        /// </summary>
        /// <returns>Cantidad de certificados.</returns>
        public int Count()
        {
            return nameList.Count;
        }

        /// <summary>
        /// Obtener un certificado al indice especificado.
        /// </summary>
        /// <param name="index">Indice del certificado.</param>
        /// <returns>Certificado de autoridad.</returns>
        public ElectronicCertificate GetCertificate(int index)
        {
            // Returns a copy, so callers cannot alter the stored authority.
            return ElectronicCertificate.NewEntity(certificateList[index].ConvertToBase64());
        }

        /// <summary>
        /// Guardar la lista de certificados en un archivo XML.
        /// </summary>
        /// <param name="fileName">Nombre del archivo de salida.</param>
        public void Save(string fileName)
        {
            XmlDocument xml = new XmlDocument();

            XmlNode declarationNode = xml.CreateXmlDeclaration(XMLVersion, EncondeType, string.Empty);
            xml.AppendChild(declarationNode);

            XmlNode rootNode = xml.CreateElement(RootNodeName);

            for(int i = 0; i < certificateList.Count; i++)
            {
                XmlNode node = xml.CreateElement(AuthorityNodeName);
                XmlAttribute attributeName = xml.CreateAttribute(OrganizationAttributeName);
                // The organization is taken from the certificate itself rather than from nameList.
                attributeName.Value = certificateList[i].Information.Subject.Organization;

                XmlAttribute attributeBase64 = xml.CreateAttribute(Base64AttributeName);
                attributeBase64.Value = certificateList[i].ConvertToBase64();

                node.Attributes.Append(attributeName);
                node.Attributes.Append(attributeBase64);

                rootNode.AppendChild(node);
            }

            xml.AppendChild(rootNode);

            FileInfo file = new FileInfo(fileName);

            xml.Save(file.FullName);
        }


        /// <summary>
        /// Carga la lista de certificados desde el archivo especificado.
        /// </summary>
        /// <param name="fileName">Nombre del archivo.</param>
        /// <returns>Si la carga del archivo fué correcta regresa verdadero; falso en caso contrario.</returns>
        public bool Load(string fileName)
        {
            this.FileName = fileName;

            return LoadFile();
        }

        /// <summary>
        /// Elimina todos los certificados de la lista.
        /// </summary>
        public override void Clear()
        {
            nameList.Clear();
            certificateList.Clear();
            // Resetting the remembered authority is needed because its index would no longer point
            // to the same entry.
            authorityDefault = -1;
        }

        /// <summary>
        /// Carga la lista de certificados.
        /// </summary>
        /// <returns>Si la carga del archivo fué correcta regresa verdadero; falso en caso contrario.</returns>
        protected override bool LoadFile()
        {
            Clear();
            
            if(!File.Exists(FileName))
            {
                // A missing file returns false with the list already empty.
                return false;
            }    

            XmlDocument xml = new XmlDocument();
            // No resolver, so external references in the file are not fetched while loading.
            xml.XmlResolver = null;
            try
            {
                xml.Load(FileName);
            }
            catch(System.Exception)
            {
                return false;
            }

            if(xml.DocumentElement == null)
            {
                // A file without a root element counts as a successful load of an empty list.
                return true;
            }

            XmlNode rootNode = xml.DocumentElement;

            for(int i = 0; i < rootNode.ChildNodes.Count; i++)
            {
                XmlNode node = rootNode.ChildNodes[i];

                XmlAttribute orgAttribute = node.Attributes[OrganizationAttributeName];
                XmlAttribute base64Attribute = node.Attributes[Base64AttributeName];

                // Entries without both attributes are skipped without error.
                if(orgAttribute != null && base64Attribute != null)
                {
                    nameList.Add(orgAttribute.Value);
                    certificateList.Add(ElectronicCertificate.NewEntity(base64Attribute.Value));
                }
            }

            // Records the write time so unchanged files are not reloaded.
            this.FileProperty.FileDate = File.GetLastWriteTime(this.FileProperty.FileName);

            return true;
        }

        #region Constructor

        private CertificateAuthorityList()
        {
            this.certificateList = new List<ElectronicCertificate>();
            this.nameList = new List<string>();
            this.authorityDefault = -1;
        }

        /// <summary>
        /// Crea una nueva instancia de laclase <see cref="CertificateAuthorityList"/>.
        /// </summary>
        /// <returns>Una nueva instancia de laclase <see cref="CertificateAuthorityList"/>.</returns>
        public static CertificateAuthorityList NewEntity()
        {
            return new CertificateAuthorityList();
        }
        #endregion
    }
}

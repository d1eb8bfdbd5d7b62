using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using ElectronicDocumentLibrary.Manage;

namespace ElectronicDocumentLibrary.Certificate
{
    /// <summary>
    /// lista de certificados de una o mas entidades
    /// </summary>
    public class ElectronicCertificateList : ListBase
    {
        private const string XMLVersion = "1.0"; //Version del XML
        private const string EncondeType = "UTF-8"; //Codificación
        private const string RootNodeName = "ECL"; //Nombre del nodo raiz
        private const string EntityNodeName = "Entity"; //Nombre del nodo de la entidad
        private const string IdAttribute = "Id";

        /// <summary>
        /// Parallel to certificateList: entity i owns the CertificateList at index i, so adds and
        /// removals must keep both lists aligned.
        /// </summary>
        private readonly List<string> entityList; //Lista con el ID de las entidades
        private readonly List<CertificateList> certificateList; //Lista de certificados por cada entidad

        #region Methods to find

        /// <summary>
        /// Cargar un archivo nuevo
        /// </summary>
        /// <param name="fileName">Directorio del archivo</param>
        /// <returns>Regresa true si lo puede cargar</returns>
        public bool Load(string fileName)
        {
            // FileName is set before loading because LoadFile takes the path from FileProperty,
            // not from a parameter.
            FileName = fileName;
            return LoadFile();
        }
        /// <summary>
        /// Localiza una entidad dentro de la lista
        /// </summary>
        /// <param name="id">Id = RFC de la entidad</param>
        /// <returns>Indice de la entidad</returns>
        public int FindEntity(string id)
        {
            return entityList.IndexOf(id);
        }

        /// <summary>
        /// Localiza un certificado de una entidad
        /// </summary>
        /// <param name="entityIndex">indice de la entidad</param>
        /// <param name="certificateNumber">numero de serie del certificado</param>
        /// <returns>indice del certificado. -1 no lo encontro</returns>
        public int FindCertificate(int entityIndex, string certificateNumber)
        {
            // entityIndex is not checked; -1 from FindEntity throws ArgumentOutOfRangeException
            // here.
            return certificateList[entityIndex].Find(certificateNumber);
        }
        #endregion

        #region Add
        /// <summary>
        /// Agregar un certificado a una entidad
        /// </summary>
        /// <param name="entityIndex">indice de la entidad</param>
        /// <param name="electronicCertificate">objeto de tipo <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/></param>
        /// <returns>indice del certificado dentro de la entidad</returns>
        public int Add(int entityIndex, ElectronicCertificate electronicCertificate)
        {
            return certificateList[entityIndex].Add(electronicCertificate);
        }

        /// <summary>
        /// Agrega un certificado a una entidad
        /// </summary>
        /// <param name="idEntity">clave del emisor</param>
        /// <param name="electronicCertificate">objeto de tipo <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/></param>
        /// <returns>Indice del certificado dentro de la entidad. -1 si no encontro al emisor</returns>
        public int Add(string idEntity, ElectronicCertificate electronicCertificate)
        {
            int entityIndex = FindEntity(idEntity);
            // Only existing entities receive certificates; this overload never creates a new
            // entity.
            if (entityIndex != -1)
                return Add(entityIndex, electronicCertificate);
            return -1;
        }
        #endregion

        #region Delete
        /// <summary>
        /// Elimina la entidad de la lista junto con todos sus certificados
        /// </summary>
        /// <param name="index">indice de la entidad</param>
        public void DeleteEntity(int index)
        {
            // The inner list is cleared before both outer lists are removed at the same index,
            // which keeps them aligned.
            certificateList[index].Clear();
            entityList.RemoveAt(index);
            certificateList.RemoveAt(index);
        }

        /// <summary>
        /// Elimina una entidad
        /// </summary>
        /// <param name="id">Clave de la entidad</param>
        public void DeleteEntity(string id)
        {
            int index = FindEntity(id);
            // When the id is not found, index is -1 and the call throws
            // ArgumentOutOfRangeException.
            DeleteEntity(index);
        }

        /// <summary>
        /// Elimina un certificado dado un indice de entidad
        /// </summary>
        /// <param name="entityIndex">indice de la entidad</param>
        /// <param name="certificateIndex">indice del certificado</param>
        public void DeleteCertificate(int entityIndex, int certificateIndex)
        {
            certificateList[entityIndex].RemoveAt(certificateIndex);
        }

        /// <summary>
        /// Eliminar todas las entidades y certificados
        /// </summary>
        public override void Clear()
        {
            //Eliminar todo
            entityList.Clear();
            // Each per-entity list is emptied before the outer list is cleared, so lists still
            // held elsewhere are left empty too.
            for (int i = 0; i < certificateList.Count; i++)
                certificateList[i].Clear();
            certificateList.Clear();
        }
        #endregion

        /// <summary>
        /// Obtiene un certificado dado de una entidad
        /// </summary>
        /// <param name="entityIndex">indice de la entidad</param>
        /// <param name="certificateIndex">indice del certificado</param>
        /// <returns>objeto de tipo <see cref="ElectronicDocumentLibrary.Certificate.ElectronicCertificate"/></returns>
        public ElectronicCertificate GetCertificate(int entityIndex, int certificateIndex)
        {
            return certificateList[entityIndex].GetAt(certificateIndex);
        }

        /// <summary>
        /// Obtiene un certificado dado la clave de la entidad y su numero de serie
        /// </summary>
        /// <param name="idEntity">Clave de la entidad</param>
        /// <param name="certificateNumber">Numero de serie del certificado</param>
        /// <param name="electronicCertificate">objeto que contiene el certificado a obtener</param>
        /// <returns>true si lo encontro false si no lo encontro</returns>
        public bool GetCertificate(string idEntity, string certificateNumber, out ElectronicCertificate electronicCertificate)
        {
            // The out value is set first so that every false return leaves it null.
            electronicCertificate = null;
            int entityIndex = FindEntity(idEntity);
            if (entityIndex == -1)
                return false;

            int certificateIndex = FindCertificate(entityIndex, certificateNumber);
            if (certificateIndex == -1)
                return false;
            electronicCertificate = certificateList[entityIndex].GetAt(certificateIndex);
            return true;
        }

        protected override bool LoadFile()
        {
            // Existing contents are discarded first, so a failed load leaves the list empty rather
            // than partly replaced.
            Clear();

            XmlDocument xmlDoc = new XmlDocument();
            try
            {
                xmlDoc.Load(FileName);
            }
            catch (Exception)
            {
                // Any read or parse failure is reported as false instead of being thrown.
                return false;
            }

            // A document with no root element counts as a successful load with no entities.
            if (xmlDoc.DocumentElement == null)
                return true;

            XmlNode entityNode = xmlDoc.DocumentElement;
            for (int index = 0; index < entityNode.ChildNodes.Count; index++)
            {
                XmlNode xmlChildNode = entityNode.ChildNodes[index];
                // Every child of the root must carry an Id attribute; if one is missing, Value is
                // read on null and throws.
                XmlAttribute xmlAttributeID = xmlChildNode.Attributes[IdAttribute];
                entityList.Add(xmlAttributeID.Value);
                certificateList.Add(CertificateList.NewEntity(xmlChildNode.ChildNodes));
            }

            // The file date is stored only after a successful parse.
            FileProperty.FileDate = File.GetLastWriteTime(FileProperty.FileName);

            return true;
        }

        /// <summary>
        /// Guardar la lista de certificados
        /// </summary>
        /// <param name="fileName">Ruta y nombre del archivo</param>
        public void Save(string fileName)
        {
            XmlDocument xmlDoc = new XmlDocument();
            XmlNode xmlDeclaration = xmlDoc.CreateXmlDeclaration(XMLVersion, EncondeType, string.Empty);
            xmlDoc.AppendChild(xmlDeclaration);

            // Each Entity node gets the Id attribute and its certificates saved beneath it.
            XmlNode rootNode = xmlDoc.CreateElement(RootNodeName);
            xmlDoc.AppendChild(rootNode);

            for (int index = 0; index < certificateList.Count; index++)
            {
                XmlNode xmlEntityNode = xmlDoc.CreateElement(EntityNodeName);

                XmlAttribute xmlAttributeID = xmlDoc.CreateAttribute(IdAttribute);
                xmlAttributeID.Value = entityList[index];
                xmlEntityNode.Attributes.Append(xmlAttributeID);

                certificateList[index].Save(xmlEntityNode);
                rootNode.AppendChild(xmlEntityNode);
            }

            xmlDoc.Save(fileName);
        }

        private ElectronicCertificateList()
        {
            entityList = new List<string>();
            certificateList = new List<CertificateList>();
        }

        public static ElectronicCertificateList NewEntity()
        {
            return new ElectronicCertificateList();
        }
    }
}

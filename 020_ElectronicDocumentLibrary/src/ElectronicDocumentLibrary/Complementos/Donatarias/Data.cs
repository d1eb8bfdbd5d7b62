using System.Security.Policy;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Base.XmlParser;

namespace ElectronicDocumentLibrary.Complementos.Donatarias
{
    /// <summary>
    /// Estructura de datos para la expreción en memoria de una donataria.
    /// </summary>
    public class Data : ObjectBase
    {
        /// <summary>
        /// Identifica la version de la donataria.
        /// </summary>
        public FieldString Version { get; private set; }

        /// <summary>
        /// Identifica el número de autorización del documento.
        /// </summary>
        public FieldString NumeroAutorizacion { get; private set; }

        /// <summary>
        /// Fecha de autorización.
        /// </summary>
        public FieldDate FechaAutorizacion { get; private set; }

        /// <summary>
        /// Leyenda del documento.
        /// </summary>
        public FieldString Leyenda { get; private set; }

        /// <summary>
        /// Every member added here is reset by Clear; a new field must be added here or it keeps
        /// its old value.
        /// </summary>
        protected override void AddToCleanList()
        {
            ObjectList.Add(Version);
            ObjectList.Add(NumeroAutorizacion);
            ObjectList.Add(FechaAutorizacion);
            ObjectList.Add(Leyenda);
        }

        private Data()
        {
            Version = FieldString.NewEntity("version");
            // The property is NumeroAutorizacion but the XML attribute name is "noAutorizacion".
            NumeroAutorizacion = FieldString.NewEntity("noAutorizacion");
            FechaAutorizacion = FieldDate.NewEntity("fechaAutorizacion");
            Leyenda = FieldString.NewEntity("leyenda");
        }

        //ESTÁTICO
        /// <summary>
        /// Crea una instacia de la estructura.
        /// </summary>
        /// <param name="tagName">El identificador interno de la clase.</param>
        /// <param name="nameSpace">El nombre del espacio donde pertenece este objeto.</param>
        public static Data NewEntity(string tagName, string nameSpace)
        {
            // Members are created in the private constructor, then registered, namespaced and
            // cleared here, in that order.
            var localInstance = new Data { TagNameField = tagName };
            localInstance.AddToCleanList();
            localInstance.SetNameSpace(nameSpace);
            localInstance.Clear();
            return localInstance;
        }
    }//Data
}

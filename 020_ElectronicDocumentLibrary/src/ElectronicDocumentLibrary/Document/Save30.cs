/*
 * Writes a version 3.0 issuer document by reusing Save20's building steps with three changes. The
 * constructor sets the version 3 schema URI and location, the data document is a DataDocument30,
 * and tag names take the "cfdi:" prefix. The receptor's address is written only when it has been
 * assigned.
 */
#region using directives

using System.Xml;
using ElectronicDocumentLibrary.Base;
using Shared;

#endregion

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    ///   Clase para crear archivo XML en Version 3.0 lado emisor
    /// </summary>
    public class Save30 : Save20
    {
        #region Constructors

        private Save30()
        {
            URI = "http://www.sat.gob.mx/cfd/3";
            NameSpaceDefinition.SchemaLocation.Value =
                "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv3.xsd";
        }

        #endregion Constructors

        #region Methods

        protected override DataDocument10 CreateDataDocument()
        {
            // Returned through the DataDocument10 return type that the base method declares.
            return DataDocument30.NewEntity();
        }

        protected override void BuildDomicilioReceptor(Domicilio domicilio, XmlNode parentNode)
        {
            // An unassigned address produces no node instead of an empty one.
            if(!domicilio.IsAssigned)
                return;
            base.BuildDomicilioReceptor(domicilio, parentNode);
        }

        /// <summary>
        ///   Asigna el tipo de nombre del la etiqueta de un objeto
        /// </summary>
        protected override void SetNameSpaceToTagName()
        {
            // SetNameSpace runs only when the prefix differs, so repeated calls do no extra work.
            if(string.Compare(InternalData.NameSpace, "cfdi:") != 0)
                InternalData.SetNameSpace("cfdi:");
        }

        #endregion Methods

        #region Methods

        public static Save30 NewEntity()
        {
            return new Save30();
        }

        #endregion Methods
    }
}

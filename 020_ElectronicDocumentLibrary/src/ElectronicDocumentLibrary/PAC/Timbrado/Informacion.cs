/*
 * Describes one stamping result: file name, XML text, document data, stamp data and errors. Each
 * ShouldSerializeX method follows the XmlSerializer convention, so the matching element is left
 * out when it has no content. The constructor creates Documento and Errores, so neither is null on
 * a new instance.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;

using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.PAC.Timbrado
{
    public class Informacion 
    {
        public string Archivo { get; set; }
        public bool ShouldSerializeArchivo() { return !string.IsNullOrEmpty(this.Archivo); }
        public string Xml { get; set; }
        public bool ShouldSerializeXml() { return !string.IsNullOrEmpty(this.Xml); }
        public InformacionDocumento Documento { get; set; }
        /// <summary>
        /// Folio and Fecha are nullable, and ToString on an empty nullable gives "". A Documento
        /// with no values at all therefore returns false and is omitted.
        /// </summary>
        public bool ShouldSerializeDocumento() { if (string.IsNullOrEmpty(this.Documento.RFCEmisor) && string.IsNullOrEmpty(this.Documento.RFCReceptor) && string.IsNullOrEmpty(this.Documento.Serie) && string.IsNullOrEmpty(this.Documento.Folio.ToString()) && string.IsNullOrEmpty(this.Documento.Fecha.ToString())) {return false;} else {return true;} 
        }
        public InformacionTimbre Timbre { get; set; }
        /// <summary>
        /// Timbre may be null, since the constructor does not create it. The element is
        /// written only when Version is present.
        /// </summary>
        public bool ShouldSerializeTimbre() { return this.Timbre != null && !string.IsNullOrEmpty(this.Timbre.Version); }
        public List<InformacionError> Errores { get; set; }
        /// <summary>
        /// An empty Errores list is left out rather than written as an empty element.
        /// </summary>
        public bool ShouldSerializeErrores() { return this.Errores.Count > 0; }

        private Informacion()
        {
            Documento = InformacionDocumento.NewEntity();
            Errores = new List<InformacionError>();
        }

        public static Informacion NewEntity()
        {
            Informacion entity = new Informacion();
            return entity;
        }
    }
}

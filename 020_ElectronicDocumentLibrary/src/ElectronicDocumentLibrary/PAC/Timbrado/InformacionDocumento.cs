/*
 * Holds the data that identifies a stamped document, for XML output. Strings are written only when
 * they are non-empty, and Folio and Fecha only when they have a value. An instance fresh from
 * NewEntity therefore serializes with no child elements.
 */
using System;
using System.Xml.Serialization;

using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.PAC.Timbrado
{
    public class InformacionDocumento 
    {
        public string Serie { get; set; }
        public bool ShouldSerializeSerie() { return !string.IsNullOrEmpty(this.Serie); }
        /// <summary>
        /// Nullable, so an absent folio can be told apart from 0.
        /// </summary>
        public int? Folio { get; set; }
        public bool ShouldSerializeFolio() { return this.Folio.HasValue; }
        public DateTime? Fecha { get; set; }
        public bool ShouldSerializeFecha() { return this.Fecha.HasValue; }
        public string RFCEmisor { get; set; }
        public bool ShouldSerializeRFCEmisor() { return !string.IsNullOrEmpty(this.RFCEmisor); }
        public string RFCReceptor { get; set; }
        public bool ShouldSerializeRFCReceptor() { return !string.IsNullOrEmpty(this.RFCReceptor); }

        private InformacionDocumento()
        {
        }

        public static InformacionDocumento NewEntity()
        {
            InformacionDocumento entity = new InformacionDocumento();
            return entity;
        }
    }
}

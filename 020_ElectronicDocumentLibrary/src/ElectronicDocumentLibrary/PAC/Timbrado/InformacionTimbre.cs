/*
 * Holds the stamp data for a document: version, UUID, stamping time, seals and SAT certificate
 * number. Each property is written only when it has content. Informacion writes the whole element
 * only when Version is non-empty.
 */
using System;
using System.Xml.Serialization;

using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.PAC.Timbrado
{
    public class InformacionTimbre 
    {
        public string Version { get; set; }
        public bool ShouldSerializeVersion() { return !string.IsNullOrEmpty(this.Version); }
        public string UUID { get; set; }
        /// <summary>
        /// Unlike the string checks around it, this tests only for null, so an empty UUID is still
        /// written as an empty element.
        /// </summary>
        public bool ShouldSerializeUUID() { return this.UUID != null; }
        public DateTime? FechaTimbrado { get; set; }
        public bool ShouldSerializeFechaTimbrado() { return this.FechaTimbrado.HasValue; }
        public string SelloCFD { get; set; }
        public bool ShouldSerializeSelloCFD() { return !string.IsNullOrEmpty(this.SelloCFD); }
        public string NumeroCertificadoSAT { get; set; }
        public bool ShouldSerializeNumeroCertificadoSAT() { return !string.IsNullOrEmpty(this.NumeroCertificadoSAT); }
        public string SelloSAT { get; set; }
        public bool ShouldSerializeSelloSAT() { return !string.IsNullOrEmpty(this.SelloSAT); }

        private InformacionTimbre()
        {
        }

        public static InformacionTimbre NewEntity()
        {
            InformacionTimbre entity = new InformacionTimbre();
            return entity;
        }
    }
}

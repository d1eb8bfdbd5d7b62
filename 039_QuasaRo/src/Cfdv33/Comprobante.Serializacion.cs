using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace QuasaRo.Cfdv33
{
    // Serialisation members of the generated CFDI 3.3 classes (the rest is in Cfdv33.cs). The
    // string the library passes to Serialize/SerializeBytes/SaveToFile ("UTF-8", "cfdv32_7", the
    // XMLSchema URI, or in 003 a key-like literal) is not read: the XML is always UTF-8 without
    // a byte order mark.
    public partial class Comprobante
    {
        public Comprobante()
        {
            Version = "3.3";
            Xmlns = new XmlSerializerNamespaces();
            Xmlns.Add("cfdi", "http://www.sat.gob.mx/cfd/3");
            Xmlns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
            XsiSchemaLocation = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv33.xsd";
        }

        [XmlNamespaceDeclarations]
        public XmlSerializerNamespaces Xmlns { get; set; }

        [XmlAttribute("schemaLocation", Namespace = "http://www.w3.org/2001/XMLSchema-instance")]
        public string XsiSchemaLocation { get; set; }

        /// <summary>
        /// Declares a complement's namespace under its prefix and appends "namespace xsd" to
        /// xsi:schemaLocation.
        /// </summary>
        public void AddXsiSchemaLocationNameSpaces(string nameSpace, string xsd, string prefijo)
        {
            XsiSchemaLocation = XsiSchemaLocation + " " + nameSpace + " " + xsd;
            Xmlns.Add(prefijo, nameSpace);
        }

        public string Serialize(string clave)
        {
            return Encoding.UTF8.GetString(SerializeBytes(clave));
        }

        public byte[] SerializeBytes(string clave)
        {
            return CfdiExtensions.SerializeBytes(this);
        }

        public void SaveToFile(string fileName, string clave)
        {
            File.WriteAllBytes(fileName, SerializeBytes(clave));
        }

        public static Comprobante Deserialize(Stream s)
        {
            return (Comprobante)new XmlSerializer(typeof(Comprobante)).Deserialize(s);
        }

        public static Comprobante LoadFromFile(string fileName)
        {
            using (var s = File.OpenRead(fileName))
                return Deserialize(s);
        }
    }

    public partial class TimbreFiscalDigital
    {
        public static TimbreFiscalDigital Deserialize(string xml)
        {
            using (var reader = new StringReader(xml))
                return (TimbreFiscalDigital)new XmlSerializer(typeof(TimbreFiscalDigital)).Deserialize(reader);
        }
    }

    public partial class ComprobanteComplemento
    {
        public static ComprobanteComplemento Deserialize(string xml)
        {
            using (var reader = new StringReader(xml))
                return (ComprobanteComplemento)new XmlSerializer(typeof(ComprobanteComplemento)).Deserialize(reader);
        }
    }
}

using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace QuasaRo.Cfdv32
{
    // Serialisation members of the generated CFDI 3.2 classes (the rest is in Cfdv32.cs). The
    // string the library passes to Serialize/SerializeBytes/SaveToFile ("UTF-8", "cfdv32_7", the
    // XMLSchema URI, or in 003 a key-like literal) is not read: the XML is always UTF-8 without
    // a byte order mark.
    public partial class Comprobante
    {
        public Comprobante()
        {
            version = "3.2";
            Xmlns = new XmlSerializerNamespaces();
            Xmlns.Add("cfdi", "http://www.sat.gob.mx/cfd/3");
            Xmlns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
            XsiSchemaLocation = "http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd";
        }

        [XmlNamespaceDeclarations]
        public XmlSerializerNamespaces Xmlns { get; set; }

        [XmlAttribute("schemaLocation", Namespace = "http://www.w3.org/2001/XMLSchema-instance")]
        public string XsiSchemaLocation { get; set; }

        /// <summary>
        /// Declares nameSpace under the prefix and appends the "namespace xsd" pair to
        /// xsi:schemaLocation.
        /// </summary>
        public void AddXsiSchemaLocationNameSpaces(string prefijo, string nameSpace, string schemaLocation)
        {
            XsiSchemaLocation = XsiSchemaLocation + " " + schemaLocation;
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
}

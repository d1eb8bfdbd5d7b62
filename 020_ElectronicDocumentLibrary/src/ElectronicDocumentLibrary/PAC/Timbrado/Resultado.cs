/*
 * Wraps a list of Informacion entries and converts it to and from XML with XmlSerializer.
 * Serializar writes into a memory stream and returns the text. The string overload of Deserialize
 * encodes its text as UTF-8 into a stream and then calls the stream overload.
 */
using System.Linq;
using System.Text;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Collections.Generic;

using ElectronicDocumentLibrary.Utils;

namespace ElectronicDocumentLibrary.PAC.Timbrado
{
    public class Resultado
    {
        public List<Informacion> Informacion { get; set; }

        private Resultado()
        {
            Informacion = new List<Informacion>();
        }

        public string Serializar()
        {
            MemoryStream stream = new MemoryStream();
            try
            {
                XmlWriterSettings settings = new XmlWriterSettings();
                // Passing false suppresses the byte-order mark, so the returned string does not
                // start with an invisible U+FEFF character.
                settings.Encoding = new UTF8Encoding(false);
                settings.ConformanceLevel = ConformanceLevel.Document;
                settings.Indent = false;
                XmlWriter writer = XmlWriter.Create(stream, settings);
                XmlSerializer serializer = new XmlSerializer(GetType());
                serializer.Serialize(writer, this);
                // Flush pushes the writer's buffered output into the stream; without it, ToArray
                // could return an incomplete document.
                writer.Flush();
                return Encoding.UTF8.GetString(stream.ToArray());
            }
            finally
            {
                stream.Dispose();
            }
        }

        public static Resultado Deserialize(Stream stream)
        {
            XmlSerializer serializer = new XmlSerializer(typeof(Resultado));
            XmlReader reader = XmlReader.Create(stream);
            return (Resultado)serializer.Deserialize(reader);
        }

        public static Resultado Deserialize(string xmlText)
        {
            MemoryStream stream = new MemoryStream(Encoding.UTF8.GetBytes(xmlText));
            try
            {
                return Deserialize(stream);
            }
            finally
            {
                stream.Dispose();
            }
        }
    }
}

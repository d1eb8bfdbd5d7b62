using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace FenlaTix.Utilerias {
	[Serializable]
	[XmlType(AnonymousType = true)]
	[XmlRoot(Namespace = "", IsNullable = false)]
	[GeneratedCode("System.Xml", "4.8.4084.0")]
	[DebuggerStepThrough]
	[DesignerCategory("code")]
	public class RSAKeyValue {
		[XmlElement(Order = 0)]
		public string Modulus { get; set; }

		[XmlElement(Order = 1)]
		public string Exponent { get; set; }

		[XmlElement(Order = 2)]
		public string P { get; set; }

		[XmlElement(Order = 3)]
		public string Q { get; set; }

		[XmlElement(Order = 4)]
		public string DP { get; set; }

		[XmlElement(Order = 5)]
		public string DQ { get; set; }

		[XmlElement(Order = 6)]
		public string InverseQ { get; set; }

		[XmlElement(Order = 7)]
		public string D { get; set; }

		private static XmlSerializer serializer;

		private static XmlSerializer Serializer {
			get {
                if (serializer == null) {
                    serializer = new XmlSerializerFactory().CreateSerializer(typeof(RSAKeyValue));
                }

                return serializer;
			}
		}

		public virtual string Serialize() {
			StreamReader streamReader = null;
			MemoryStream memoryStream = null;
            try {
                memoryStream = new MemoryStream();
                var xmlWriterSettings = new XmlWriterSettings();
                var xmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings);
                Serializer.Serialize(xmlWriter, this);
                memoryStream.Seek(0, SeekOrigin.Begin);
                streamReader = new StreamReader(memoryStream);

                return streamReader.ReadToEnd();
            } finally {
                if (streamReader != null) {
                    streamReader.Dispose();
                }

                if (memoryStream != null) {
                    memoryStream.Dispose();
                }
            }
        }

		public static bool Deserialize(string input, out RSAKeyValue obj, out Exception exception) {
            exception = null;
            obj = null;

            try {
                obj = Deserialize(input);
                return true;
            } catch (Exception ex) {
                exception = ex;
                return false;
            }
        }

		public static bool Deserialize(string input, out RSAKeyValue obj) {
            Exception exception;
            return Deserialize(input, out obj, out exception);
        }

		public static RSAKeyValue Deserialize(string input) {
			StringReader stringReader = null;
			try {
				stringReader = new StringReader(input);
				return (RSAKeyValue)Serializer.Deserialize(XmlReader.Create(stringReader));
			} finally {
				if (stringReader != null)
					stringReader.Dispose();
			}
		}

		public static RSAKeyValue Deserialize(Stream s) {
            return (RSAKeyValue)Serializer.Deserialize(s);
        }

		public virtual bool SaveToFile(string fileName, out Exception exception) {
            exception = null;

            try {
                SaveToFile(fileName);
                return true;
            } catch (Exception ex) {
                exception = ex;
                return false;
            }
        }

        public virtual void SaveToFile(string fileName) {
			StreamWriter fileWriter = null;
            try {
                var xml = Serialize();
                var xmlFile = new FileInfo(fileName);
                fileWriter = xmlFile.CreateText();
                fileWriter.WriteLine(xml);
                fileWriter.Close();
            } finally {
                if (fileWriter != null)
                    fileWriter.Dispose();
            }
        }

		public static bool LoadFromFile(string fileName, out RSAKeyValue obj, out Exception exception) {
            exception = null;
            obj = null;

            try {
                obj = LoadFromFile(fileName);
                return true;
            } catch (Exception ex) {
                exception = ex;
                return false;
            }
        }

		public static bool LoadFromFile(string fileName, out RSAKeyValue obj) {
            Exception exception;
            return LoadFromFile(fileName, out obj, out exception);
        }

		public static RSAKeyValue LoadFromFile(string fileName) {
			FileStream fileStream = null;
			StreamReader fileReader = null;

			try {
                fileStream = new FileStream(fileName, FileMode.Open, FileAccess.Read);
                fileReader = new StreamReader(fileStream);
				// Read the entire contents
                string xml = fileReader.ReadToEnd();
                fileReader.Close();
                fileStream.Close();

                return Deserialize(xml);
            } finally {
                if (fileStream != null)
                    fileStream.Dispose();
                if (fileReader != null)
                    fileReader.Dispose();
            }
        }
    }
}

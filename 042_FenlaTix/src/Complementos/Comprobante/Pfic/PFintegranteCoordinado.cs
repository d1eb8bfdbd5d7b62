using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Text;
using System.Linq;
namespace FenlaTix.Complementos.Comprobante.Pfic {
	[System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
	[System.SerializableAttribute()]
	[System.Diagnostics.DebuggerStepThroughAttribute()]
	[System.ComponentModel.DesignerCategoryAttribute("code")]
	[System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.sat.gob.mx/pfic")]
	[System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.sat.gob.mx/pfic", IsNullable = false)]
	public class PFintegranteCoordinado {

		private static XmlSerializer serializer;
		
		[System.Xml.Serialization.XmlAttributeAttribute()]
		public string version { get; set; }

		[System.Xml.Serialization.XmlAttributeAttribute()]
		public string ClaveVehicular { get; set; }
		
		[System.Xml.Serialization.XmlAttributeAttribute()]
		public string Placa { get; set; }
		
		[System.Xml.Serialization.XmlAttributeAttribute()]
		public string RFCPF { get; set; }

		public PFintegranteCoordinado()
		{
			this.version = "1.0";
		}

		private static XmlSerializer Serializer {
			get {
				if (serializer == null) {
					serializer = new XmlSerializerFactory().CreateSerializer(typeof(PFintegranteCoordinado));
				}
				return serializer;
			}
		}

		#region Serializer
		/// <summary>
		/// Serializes current PFintegranteCoordinado object into an XML document
		/// </summary>
		/// <returns>string XML value</returns>
		public string Serialize() {
			StreamReader streamReader = null;
			MemoryStream memoryStream = null;
			try {
				XmlSerializerNamespaces ns = new XmlSerializerNamespaces();
				ns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
				ns.Add("pfic", "http://www.sat.gob.mx/pfic");
				memoryStream = new MemoryStream();
				XmlWriterSettings xmlWriterSettings = new XmlWriterSettings();
				xmlWriterSettings.Encoding = new UTF8Encoding(false);
				XmlWriter xmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings);
				Serializer.Serialize(xmlWriter, this, ns);
				memoryStream.Seek(0, SeekOrigin.Begin);

				streamReader = new StreamReader(memoryStream);
				return streamReader.ReadToEnd();
			} finally {
				if (streamReader != null)
					streamReader.Dispose();

				if (memoryStream != null)
					memoryStream.Dispose();
			}
		}

		/// <summary>
		/// Deserializes workflow markup into an PFintegranteCoordinado object
		/// </summary>
		/// <param name="input">string workflow markup to deserialize</param>
		/// <param name="obj">Output PFintegranteCoordinado object</param>
		/// <param name="exception">output Exception value if deserialize failed</param>
		/// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
		public static bool Deserialize(string input, out PFintegranteCoordinado obj, out System.Exception exception) {
			exception = null;
			obj = null;
			try {
				obj = Deserialize(input);
				return true;
			} catch (System.Exception ex) {
				exception = ex;
				return false;
			}
		}

		public static bool Deserialize(string input, out PFintegranteCoordinado obj) {
			System.Exception exception = null;
			return Deserialize(input, out obj, out exception);
		}

		public static PFintegranteCoordinado Deserialize(string input) {
			StringReader stringReader = null;
			try {
				stringReader = new StringReader(input);
				return ((PFintegranteCoordinado)(Serializer.Deserialize(XmlReader.Create(stringReader))));
			} finally {
				if (stringReader != null)
					stringReader.Dispose();
			}
		}

		public static PFintegranteCoordinado Deserialize(System.IO.Stream s) {
			return ((PFintegranteCoordinado)(Serializer.Deserialize(s)));
		}

		/// <summary>
		/// Serializes current PFintegranteCoordinado object into file
		/// </summary>
		/// <param name="fileName">full path of outupt xml file</param>
		/// <param name="exception">output Exception value if failed</param>
		/// <returns>true if can serialize and save into file; otherwise, false</returns>
		public bool SaveToFile(string fileName, out System.Exception exception) {
			exception = null;
			try {
				SaveToFile(fileName);
				return true;
			} catch (System.Exception e) {
				exception = e;
				return false;
			}
		}

		public void SaveToFile(string fileName) {
			StreamWriter streamWriter = null;
			try {
				string xmlString = Serialize();
				FileInfo xmlFile = new FileInfo(fileName);
				streamWriter = xmlFile.CreateText();
				streamWriter.WriteLine(xmlString);
				streamWriter.Close();
			} finally {
				if (streamWriter != null)
					streamWriter.Dispose();
			}
		}

		/// <summary>
		/// Deserializes xml markup from file into an PFintegranteCoordinado object
		/// </summary>
		/// <param name="fileName">string xml file to load and deserialize</param>
		/// <param name="obj">Output PFintegranteCoordinado object</param>
		/// <param name="exception">output Exception value if deserialize failed</param>
		/// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
		public static bool LoadFromFile(string fileName, out PFintegranteCoordinado obj, out System.Exception exception) {
			exception = null;
			obj = null;
			try {
				obj = LoadFromFile(fileName);
				return true;
			} catch (System.Exception ex) {
				exception = ex;
				return false;
			}
		}

		public static bool LoadFromFile(string fileName, out PFintegranteCoordinado obj) {
			System.Exception exception = null;
			return LoadFromFile(fileName, out obj, out exception);
		}

		public static PFintegranteCoordinado LoadFromFile(string fileName) {
			FileStream file = null;
			StreamReader sr = null;
			try {
				file = new FileStream(fileName, FileMode.Open, FileAccess.Read);
				sr = new StreamReader(file);
				string xmlString = sr.ReadToEnd();
				sr.Close();
				file.Close();
				return Deserialize(xmlString);
			} finally {
				if (file != null)
					file.Dispose();

				if (sr != null)
					sr.Dispose();
			}
		}
		#endregion
	}
}

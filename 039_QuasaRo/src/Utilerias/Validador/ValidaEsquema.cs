namespace QuasaRo.Utilerias.Validador
{
    using System;
    using System.IO;
    using System.Xml;
    using System.Xml.Schema;

    /// <summary>
    /// Checks a CFDI against the SAT's XSD files: every .xsd in the "Esquemas" folder beside the
    /// assembly (the SAT publishes them; they are not shipped in the repo). The third argument
    /// names what is checked and appears in the message.
    /// </summary>
    public class ValidaEsquema
    {
        public string MensajeError { get; private set; }

        public bool Validar(byte[] xml, bool validarComplementos, string esquema)
        {
            var carpeta = Path.Combine(Path.GetDirectoryName(typeof(ValidaEsquema).Assembly.Location), "Esquemas");
            var settings = new XmlReaderSettings { ValidationType = ValidationType.Schema };
            if (Directory.Exists(carpeta))
            {
                foreach (var xsd in Directory.GetFiles(carpeta, "*.xsd"))
                    settings.Schemas.Add(null, xsd);
            }
            if (settings.Schemas.Count == 0)
            {
                this.MensajeError = "No se encontraron los esquemas (" + esquema + ") en " + carpeta;
                return false;
            }
            if (!validarComplementos)
                settings.ValidationFlags &= ~XmlSchemaValidationFlags.ReportValidationWarnings;
            try
            {
                using (var reader = XmlReader.Create(new MemoryStream(xml), settings))
                {
                    while (reader.Read())
                    {
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                this.MensajeError = ex.Message;
                return false;
            }
        }
    }
}

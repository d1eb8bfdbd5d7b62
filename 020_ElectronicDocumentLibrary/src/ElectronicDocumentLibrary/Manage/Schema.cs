/*
 * Validates an electronic document stream against XSD files whose paths sit in the FieldString
 * properties. ValidateXml picks the main schema from the CFD version number and adds one schema
 * per complemento in the version information. It then reads the whole stream so the validating
 * reader raises its events. The handler records each event in isValid and resume, which
 * ValidateXml turns into the result and message. Because these fields belong to the instance,
 * calls on one instance must not overlap, and resume is emptied at the end of each call.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.Schema;
using ElectronicDocumentLibrary.Complementos;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Document;


namespace ElectronicDocumentLibrary.Manage
{
    public class Schema
    {
        private int line;
        private bool isValid;

        /// <summary>
        /// Collects one formatted entry per validation event during a call; read once into
        /// errorText and emptied in the finally block.
        /// </summary>
        private readonly StringBuilder resume = new StringBuilder();

        /// <summary>
        /// Each property holds a file path in its Value; a path a call needs must point at an
        /// existing file or ValidateXml returns false with a message naming the missing schema.
        /// Only Version10 can be replaced as a whole; the others change through their Value.
        /// </summary>
        public FieldString Version10 { get; set; }

        public FieldString Version20 { get; private set; }
        public FieldString Version30 { get; private set; }

        public FieldString Divisas10 { get; private set; }
        public FieldString Donatarias10 { get; private set; }
        public FieldString EstadoDeCuentaBancario10 { get; private set; }
        public FieldString EstadoDeCuentaCombustible10 { get; private set; }
        public FieldString ImpuestosLocales10 { get; private set; }
        public FieldString PrestadoresDeServiciosDeCFD10 { get; private set; }
        public FieldString Detallista131 { get; private set; }
        public FieldString Timbre10 { get; private set; }

        /// <summary>
        /// Valida el xml
        /// </summary>
        /// <param name="xml">Stream con el documento electrónico</param>
        /// <param name="versionInformation">Información de version</param>
        /// <param name="errorText">Errores encontrados</param>
        /// <returns>True si el documento electrónico es válido, False si no es válido</returns>
        internal bool ValidateXml(Stream xml, VersionInformation versionInformation, ref string errorText)
        {
            // Cleared first, so a successful call leaves errorText empty.
            errorText = string.Empty;

            try
            {
                // Both are reset on each call because the instance keeps them from the previous
                // one.
                line = 0;
                isValid = true;

                var read = new XmlTextReader(xml);
                // With no resolver, the reader does not fetch external resources referenced by the
                // document.
                read.XmlResolver = null;
                var reader = new XmlValidatingReader(read);
                reader.ValidationType = ValidationType.Schema;
                // Attaching a handler makes the reader report schema errors and warnings as events
                // instead of throwing, so all of them are collected in one pass.
                reader.ValidationEventHandler += xmlValidatingReader_ValidationEventHandler;

                FileInfo infoFile = null;

                // Only 10, 20 and 30 are accepted; any other number throws, and the exception
                // leaves the method after the finally block clears resume.
                switch (versionInformation.CFD)
                {
                    case 10:
                    {
                        infoFile = new FileInfo(Version10.Value);

                        if (!infoFile.Exists)
                        {
                            // A missing schema file ends the call before any of the document is
                            // read.
                            errorText = "No existe el archivo del schema del CFD versión 1.0";
                            return false;
                        }

                        // The 1.0 schema is registered with an empty target namespace, while 2.0
                        // and 3.0 are registered under their own namespaces.
                        reader.Schemas.Add(string.Empty, infoFile.FullName);
                        break;
                    }
                    case 20:
                    {
                        infoFile = new FileInfo(Version20.Value);

                        if (!infoFile.Exists)
                        {
                            errorText = "No existe el archivo del schema del CFD versión 2.0";
                            return false;
                        }

                        reader.Schemas.Add("http://www.sat.gob.mx/cfd/2", infoFile.FullName);
                        break;
                    }
                    case 30:
                    {
                        infoFile = new FileInfo(Version30.Value);

                        if (!infoFile.Exists)
                        {
                            errorText = "No existe el archivo del schema del CFD versión 3.0";
                            return false;
                        }

                        reader.Schemas.Add("http://www.sat.gob.mx/cfd/3", infoFile.FullName);
                        break;
                    }
                    default:
                    {
                        throw new Exception("La version del CFD no es válida");
                    }
                }

                // Each complemento listed in the version information adds its own schema; an empty
                // list adds nothing beyond the main schema.
                for (int i = 0; i < versionInformation.Complementos.Count; i++)
                {
                    switch (versionInformation.Complementos[i].Type)
                    {
                        case ComplementoType.Divisas:
                        {
                            infoFile = new FileInfo(Divisas10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de divisas";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/divisas", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.Donatarias:
                        {
                            infoFile = new FileInfo(Donatarias10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Donatarias";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/donat", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.EstadoDeCuentaBancario:
                        {
                            infoFile = new FileInfo(EstadoDeCuentaBancario10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Estado de cuenta bancario";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/ecb", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.EstadoDeCuentaCombustible:
                        {
                            infoFile = new FileInfo(EstadoDeCuentaCombustible10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Estado de cuenta de combustible";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/ecc", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.ImpuestosLocales:
                        {
                            infoFile = new FileInfo(ImpuestosLocales10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Impuestos locales";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/implocal", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.PrestadoresDeServiciosDeCFD:
                        {
                            infoFile = new FileInfo(PrestadoresDeServiciosDeCFD10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Prestadores de servicios de CFD";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/psgecfd", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.SectorDeVentasAlDetalle:
                        {
                            infoFile = new FileInfo(Detallista131.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Detallista";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/detallista", infoFile.FullName);
                            break;
                        }
                        case ComplementoType.TimbreFiscalDigital:
                        {
                            infoFile = new FileInfo(Timbre10.Value);

                            if (!infoFile.Exists)
                            {
                                errorText = "No existe el archivo del schema del complemento de Timbre fiscal digital";
                                return false;
                            }

                            reader.Schemas.Add("http://www.sat.gob.mx/TimbreFiscalDigital", infoFile.FullName);
                            break;
                        }
                        default:
                        {
                            // A complemento type without a case here throws instead of being
                            // validated without its schema.
                            throw new ArgumentOutOfRangeException();
                        }
                    }
                }

                // Reading every node is what drives validation; line counts the nodes read, not
                // text lines. Malformed XML throws from Read rather than reaching the handler.
                while(reader.Read())
                {
                    line++;
                }

                if(!isValid)
                {
                    // For example, two events give the header, a blank line, then two entries each
                    // followed by a blank line.
                    errorText = "Se generó un error al validar el xml contra el schema.\n\n" + resume;
                }

                return isValid;
            }
            finally
            {
                // Runs on every exit, including the early returns and exceptions, so the next call
                // starts with no leftover entries.
                resume.Remove(0, resume.Length);
            }
        }


        private void xmlValidatingReader_ValidationEventHandler(object sender, ValidationEventArgs args)
        {
            // Any event, warning or error alike, marks the document invalid, since Severity is
            // only recorded, not checked.
            if(isValid)
            {
                isValid = false;
            }

            // An entry reads like "Línea 12 (5): [Error] - message", giving line, position,
            // severity and the reader's text.
            resume.AppendLine(string.Format("Línea {0} ({1}): [{2}] - {3}", args.Exception.LineNumber, args.Exception.LinePosition, args.Severity, args.Message));
            resume.AppendLine();
        }


        private Schema()
        {
            // Every path starts empty and must be set before validating the versions and
            // complementos in use.
            Version10 = FieldString.NewEntity(string.Empty);
            Version20 = FieldString.NewEntity(string.Empty);
            Version30 = FieldString.NewEntity(string.Empty);

            Divisas10 = FieldString.NewEntity(string.Empty);
            Donatarias10 = FieldString.NewEntity(string.Empty);
            EstadoDeCuentaBancario10 = FieldString.NewEntity(string.Empty);
            EstadoDeCuentaCombustible10 = FieldString.NewEntity(string.Empty);
            ImpuestosLocales10 = FieldString.NewEntity(string.Empty);
            PrestadoresDeServiciosDeCFD10 = FieldString.NewEntity(string.Empty);
            PrestadoresDeServiciosDeCFD10 = FieldString.NewEntity(string.Empty);
            Detallista131 = FieldString.NewEntity(string.Empty);
            Timbre10 = FieldString.NewEntity(string.Empty);
        }


        /// <summary>
        /// Internal, so only this assembly creates Schema instances.
        /// </summary>
        internal static Schema NewEntity()
        {
            return new Schema();
        }
    }
}

/*
 * Turns a Data object into a version 1.0 comprobante XML and writes it to a file, a stream or a
 * string. Each public entry point stores the data in InternalData, then calls BuildXml. A finally
 * block then empties the shared XmlDocument and the stored references, so one instance can serve
 * repeated calls, one at a time. BuildXml walks the comprobante, emisor, receptor, conceptos and
 * impuestos in a fixed order. Before each WriteData it loads FieldList through DataDocument or
 * DataDocumentBase. Virtual hooks let later versions change the receptor address, partes,
 * impuestos, complementos and the field layout.
 */
using System;
using System.IO;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;

namespace ElectronicDocumentLibrary.Document
{
    /// <summary>
    /// Classe base para almacenar un CFD 1.0
    /// </summary>
    public class Save10 : Base.SaveBase, ISave
    {
        /// <summary>
        /// Holds a value only for the length of one save call; BuildXml and the hooks read it from
        /// here.
        /// </summary>
        protected Data InternalData;
        protected ComplementoBussines InternalComplementoBussines;
        /// <summary>
        /// Chosen once in the constructor through the virtual CreateDataDocument, so a subclass
        /// override decides the layout.
        /// </summary>
        protected readonly DataDocument10 DataDocument;
        /// <summary>
        /// Starts cleared and is written on the root element only when it has been assigned.
        /// </summary>
        protected readonly Base.FieldString XSIDefinition; //Definicion XSI

        /// <summary>
        /// Guarda los datos en un archivo
        /// </summary>
        /// <param name="fileName">nombre del archivo (con path)</param>
        /// <param name="data">Objeto de Data</param>
        /// <param name="complementoBussines"> </param>
        public void SaveToFile(String fileName, Data data, ComplementoBussines complementoBussines)
        {
            FileStream stream = null;
            try
            {
                // FileMode.Create truncates an existing file. The finally block disposes the
                // stream, so the handle is released even when building the XML throws.
                stream = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite);
                SaveToStream(stream, data, complementoBussines);
            }
            finally
            {
                if (stream != null)
                    stream.Dispose();
            }
        }

        /// <summary>
        /// Guarda los datos en un flujo
        /// </summary>
        /// <param name="stream">flujo a cargar</param>
        /// <param name="data">objeto de Data</param>
        /// <param name="complementoBussines"> </param>
        public void SaveToStream(Stream stream, Data data, ComplementoBussines complementoBussines)
        {
            //Resetar la longitud del Stream
            stream.SetLength(0);
            //Guardar la referencia en caso de errores
            InternalData = data;
            InternalComplementoBussines = complementoBussines;
            try
            {
                BuildXml(); //Construir el xml

                XmlDocument.Save(stream); //Almacenar el xml a un flujo

            }
            finally
            {
                //Colocar el puntero del archivo al inicio
                stream.Position = 0;
                // The stream position is rewound to 0 first, so the caller can read the result at
                // once. RemoveAll then empties the shared XmlDocument, so the next call starts
                // from a blank document.
                XmlDocument.RemoveAll();
                InternalData = null;
                InternalComplementoBussines = null;
            }
        }
        /// <summary>
        /// Guarda los datos en un string
        /// </summary>
        /// <param name="data">objeto de Data</param>
        /// <param name="complementoBussines"> </param>
        /// <returns>regresa un string con el XML</returns>
        public string SaveToString(Data data, ComplementoBussines complementoBussines)
        {
            //Guardar la referencia en caso de errores
            InternalData = data;
            InternalComplementoBussines = complementoBussines;
            try
            {
                // InnerXml is read before the finally block clears the document.
                BuildXml(); //Construir el xml
                //Regresamos el xml como escritura
                return XmlDocument.InnerXml;
            }
            finally
            {
                XmlDocument.RemoveAll();
                InternalData = null;
                InternalComplementoBussines = null;
            }
        }

        /// <summary>
        /// Crea el XML basado en el objeto <see cref="Data"/>
        /// </summary>
        protected virtual void BuildXml()
        {
            // Namespace setup runs first because every TagName read below is built from it.
            SetNameSpaceToTagName();

            try
            {
                // The declaration is appended before the root element, so it becomes the first
                // node of the document.
                XmlNode xmlSchema = XmlDocument.CreateXmlDeclaration("1.0", "UTF-8", string.Empty);
                XmlDocument.AppendChild(xmlSchema);

                //COMPROBANTE
                XmlNode xmlRoot = XmlDocument.CreateElement(InternalData.TagName, URI);
                // Namespace attributes are added to the root before the comprobante fields, so
                // they come first in the output.
                BuildNameSpace(xmlRoot);

                DataDocument.Comprobante(FieldList, InternalData);
                WriteData(xmlRoot);
                XmlDocument.AppendChild(xmlRoot);

                //EMISOR
                DataDocumentBase.Socio(FieldList, InternalData.Emisor);
                XmlNode xmlEmisor = WriteData(xmlRoot, InternalData.Emisor.TagName);

                //EMISOR DOMICILIO
                DataDocumentBase.Domicilio(FieldList, InternalData.Emisor.Domicilio);
                WriteData(xmlEmisor, InternalData.Emisor.Domicilio.TagName);

                //EMISOR EXPEDIDO EN
                if (InternalData.Emisor.ExpedidoEn.IsAssigned)
                {
                    // ExpedidoEn is written only when at least one of its fields is assigned;
                    // DomicilioFiscal above has no such check.
                    DataDocumentBase.Domicilio(FieldList, InternalData.Emisor.ExpedidoEn);
                    WriteData(xmlEmisor, InternalData.Emisor.ExpedidoEn.TagName);
                }

                //RECEPTOR
                DataDocumentBase.Socio(FieldList, InternalData.Receptor);
                XmlNode xmlReceptor = WriteData(xmlRoot, InternalData.Receptor.TagName);

                //RECEPTOR DOMICILIO
                BuildDomicilioReceptor(InternalData.Receptor.Domicilio, xmlReceptor);

                //CONCEPTOS
                if (InternalData.Conceptos.Count > 0)
                {
                    // The Conceptos container is built apart from the tree and appended to the
                    // root only after every concepto has been written, so it comes after emisor
                    // and receptor.
                    XmlNode xmlConceptos = XmlDocument.CreateElement(InternalData.Conceptos.TagName, URI);
                    for (int indexConcepto = 0; indexConcepto < InternalData.Conceptos.Count; indexConcepto++)
                    {
                        Concepto concepto = InternalData.Conceptos[indexConcepto];
                        DataDocument.Concepto(FieldList, concepto);
                        XmlNode xmlConcepto = WriteData(xmlConceptos, concepto.TagName);
                        
                        //INFORMACION ADUANERA
                        BuildInformacionAduanera(concepto.InformacionAduanera, xmlConcepto);

                        //CUENTA PREDIAL
                        if (concepto.CuentaPredial.IsAssigned)
                        {
                            DataDocumentBase.CuentaPredial(FieldList, concepto.CuentaPredial);
                            WriteData(xmlConcepto, concepto.CuentaPredial.TagName);
                        }

                        //PARTE
                        BuildParte(concepto, xmlConcepto);
                    }
                    xmlRoot.AppendChild(xmlConceptos);
                }

                //IMPUESTOS
                XmlNode xmlImpuestos = BuildImpuestos(InternalData.Impuestos, xmlRoot);

                //IMPUESTOS::RETENCIONES
                if (InternalData.Impuestos.Retenciones.IsAssigned)
                {
                    // The Retenciones and Traslados containers are each filled before being
                    // appended under Impuestos, and only when the collection reports assigned.
                    XmlNode xmlRetenciones = XmlDocument.CreateElement(InternalData.Impuestos.Retenciones.TagName, URI);
                    for (int indexRetenciones = 0; indexRetenciones < InternalData.Impuestos.Retenciones.Count;
                         indexRetenciones++)
                    {
                        DataDocumentBase.Retencion(FieldList, InternalData.Impuestos.Retenciones[indexRetenciones]);
                        WriteData(xmlRetenciones, InternalData.Impuestos.Retenciones[indexRetenciones].TagName);
                    }

                    xmlImpuestos.AppendChild(xmlRetenciones);
                }

                //IMPUESTOS::TRASLADOS
                if (InternalData.Impuestos.Traslados.IsAssigned)
                {
                    XmlNode xmlTraslados = XmlDocument.CreateElement(InternalData.Impuestos.Traslados.TagName, URI);
                    for (int indexTraslados = 0; indexTraslados < InternalData.Impuestos.Traslados.Count;
                         indexTraslados++)
                    {
                        // Traslados use the version layout through DataDocument, while retenciones
                        // use the shared DataDocumentBase layout.
                        DataDocument.Traslado(FieldList, InternalData.Impuestos.Traslados[indexTraslados]);
                        WriteData(xmlTraslados, InternalData.Impuestos.Traslados[indexTraslados].TagName);
                    }

                    xmlImpuestos.AppendChild(xmlTraslados);
                }

                //COMPLEMENTO
                string error = string.Empty;
                // Complementos are handled last, after impuestos; the base hook writes nothing and
                // reports success.
                BuildComplementos(xmlRoot, InternalData.Complementos, ref error);
            }
            finally
            {
                // FieldList is cleared even when building throws, so no fields are left over for
                // the next save.
                FieldList.Clear();
            }
        }

        /// <summary>
        /// Calls SetNameSpace only when the data's NameSpace equals the empty string, which passes
        /// the empty prefix down to every registered child. A null NameSpace compares unequal and
        /// is left as it is.
        /// </summary>
        protected virtual void SetNameSpaceToTagName()
        {
            //NameSpace
            if (String.Compare(InternalData.NameSpace, string.Empty) == 0)
            {
                InternalData.SetNameSpace(string.Empty);
            }
        }

        protected virtual void BuildDomicilioReceptor(Document.Domicilio domicilio, XmlNode parentNode)
        {
            DataDocumentBase.Domicilio(FieldList, domicilio);
            WriteData(parentNode, domicilio.TagName);
        }

        /// <summary>
        /// Only the entry at index 0 is written, and only when the collection reports assigned.
        /// </summary>
        protected virtual void BuildInformacionAduanera(Document.InformacionAduanera informacionAduanera, XmlNode parentNode)
        {
            if(!informacionAduanera.IsAssigned)
                return;

            DataDocumentBase.InformacionAduanera(FieldList, informacionAduanera[0]);
            WriteData(parentNode, informacionAduanera[0].TagName);
        }

        protected virtual DataDocument10 CreateDataDocument()
        {
            return DataDocument10.NewEntity();
        }

        protected virtual void BuildParte(Concepto concepto, XmlNode parent)
        {
            //não usado no CFD
        }

        /// <summary>
        /// Creates an Impuestos element with no namespace and no attributes under the given parent.
        /// It returns that element as the container for retenciones and traslados.
        /// </summary>
        protected virtual XmlNode BuildImpuestos(Impuestos impuestos, XmlNode parent)
        {
            XmlNode xmlImpuestos = XmlDocument.CreateElement("Impuestos", string.Empty);
            parent.AppendChild(xmlImpuestos);
            return xmlImpuestos;
        }

        protected override void BuildNameSpace(XmlNode node)
        {
            base.BuildNameSpace(node);

            // The xsi declaration is added after the base namespace and schema attributes, and
            // only when it has a value.
            if(XSIDefinition.IsAssigned)
                WriteAttribute(node, XSIDefinition.TagName, XSIDefinition.Value);
        }

        protected virtual bool BuildComplementos(XmlNode root, ComplementoList complementos, ref string errorText)
        {
            errorText = string.Empty;
            return true;
        }

        /// <summary>
        /// CreateDataDocument is virtual and is called here, so a subclass override runs before
        /// that subclass's own constructor body.
        /// </summary>
        protected Save10()
        {
            InternalData = null;
            DataDocument = CreateDataDocument();
            XSIDefinition = Base.FieldString.NewEntity("xmlns:xsi");
            XSIDefinition.Clear();
        }

        public static Save10 NewEntity()
        {
            Save10 save = new Save10();
            save.XSIDefinition.Clear();
            return save;
        }
    }
}

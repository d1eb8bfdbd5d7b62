using System;
using System.Xml;
using System.Xml.XPath;

namespace ElectronicDocumentLibrary.Document {
  /// <summary>
  /// Clase para leer los documentos XML
  /// </summary>
  internal class Load10: Base.LoadBase, ILoad {
    /// <summary>
    /// Objeto para guardar los datos del documento
    /// </summary>
    private Data internalData;
    /// <summary>
    /// Guardar el objeto del manejador de los complementos
    /// </summary>
    protected Complementos.ComplementoBussines InternalComplementoBussines;
    /// <summary>
    /// Objeto para guardar las estructuras de los datos de la factura
    /// </summary>
    protected readonly DataDocument10 DataDocument10;
    /// <summary>
    /// Cargar los datos del documento desde el archivo
    /// </summary>
    /// <param name="fileName">Ruta del archivo a leer</param>
    /// <param name="data">Objeto de datos para guardar la información</param>
    /// <param name="complementoBussines">Objeto para la carga de los complementos</param>
    /// <param name="errorText">En caso de error este parámetro contendra el error</param>
    /// <returns>Retoran true en caso de exito sino false</returns>
    public bool LoadFromFile(string fileName, ref Data data, Complementos.ComplementoBussines complementoBussines, ref string errorText) {
      // The file is opened read-only and closed by the using block even if loading throws.
      using (var documentStream = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)) {
        return this.LoadFromStream(documentStream, ref data, complementoBussines, ref errorText);
      }
    }
    /// <summary>
    /// Cargar los datos del documento desde el archivo
    /// </summary>
    /// <param name="stream">Stream a leer</param>
    /// <param name="data">Objeto de datos para guardar la información</param>
    /// <param name="complementoBussines">Objeto para la carga de los complementos</param>
    /// <param name="errorText">En caso de error este parámetro contendra el error</param>
    /// <returns>Retoran true en caso de exito sino false</returns>
    public bool LoadFromStream(System.IO.Stream stream, ref Data data, Complementos.ComplementoBussines complementoBussines, ref string errorText) {
      // The stream is rewound first, so a stream already read, for example by ValidateVersion,
      // loads from its start.
      stream.Position = 0;
      this.internalData = data;
      this.InternalComplementoBussines = complementoBussines;
      errorText = string.Empty;
      try {
        this.XmlDocument.Load(stream);
        return this.LoadInformation(ref errorText);
      } finally {
        // Clearing the document and dropping the references in finally lets the same loader be
        // reused safely after a failure.
        this.XmlDocument.RemoveAll();
        this.internalData = null;
        this.InternalComplementoBussines = null;
      }
    }
    /// <summary>
    /// Obtener la cadean del streaming
    /// </summary>
    /// <param name="stream">Streaming del documento</param>
    /// <returns>Retona la cadena del streaming</returns>
    public string XmlText(System.IO.Stream stream) {
      this.XmlDocument.Load(stream);
      return this.XmlDocument.InnerXml;
    }
    /// <summary>
    /// Validar si el documento es del tipo seleccionado
    /// </summary>
    /// <param name="stream">Documento a validar</param>
    /// <param name="complementoBussines">Clase para validar los complementos</param>
    /// <param name="versionInformation">Guardar información del cfd y el cfdi</param>
    /// <param name="errorText">En caso de error notifica el mensaje</param>
    /// <returns>Retorna true en caso de exito sino false</returns>
    internal bool ValidateVersion(System.IO.Stream stream, Complementos.ComplementoBussines complementoBussines, VersionInformation versionInformation, ref String errorText) {
      errorText = String.Empty;
      versionInformation.Clear();

      // The position is saved and restored in finally, so the caller can load the same stream
      // again after this check.
      var position = stream.Position;
      try {
        this.XmlDocument.Load(stream);
      } catch (XmlException exception) {
        errorText = Utils.Internal.BuildExceptionMessage(exception, "Se generó un error al leer el documento.");
        return false;
      } catch (Exception exception) {
        errorText = Utils.Internal.BuildExceptionMessage(exception);
        return false;
      } finally {
        stream.Position = position;
      }

      // A document with no root element fails with an empty error text.
      if (this.XmlDocument.DocumentElement == null) return false;

      if (!versionInformation.SetData(GetVersionAttribute(this.XmlDocument.DocumentElement, "version"), ref errorText))
        return false;

      // Versions with CFD above 20 put the Complemento element under the "cfdi:" prefix; older
      // ones have no prefix.
      var name = (versionInformation.CFD > 20 ? "cfdi:" : String.Empty) + "Complemento";
      XmlNode domComplemento = null;
      // The loop does not stop at a match, so if there are several Complemento children, the last
      // one wins. With none, null is passed on.
      for (var i = 0; i < this.XmlDocument.DocumentElement.ChildNodes.Count; i++) {
        if (String.Compare(name, this.XmlDocument.DocumentElement.ChildNodes[i].Name) == 0) {
          domComplemento = this.XmlDocument.DocumentElement.ChildNodes[i];
        }
      }

      if(complementoBussines.LoadValidateVersion(domComplemento, versionInformation, ref errorText))         
        return true;
      
      //En caso de error
      versionInformation.Clear();
      return false;
    }
    /// <summary>
    /// Cargar la información aduanera de los conceptos
    /// </summary>
    /// <param name="informacionAduanera">Clase de destino</param>
    /// <param name="parent">Parent de origen</param>
    protected virtual void LoadInformacionAduanera(InformacionAduanera informacionAduanera, System.Xml.XPath.XPathNodeIterator parent) {
      // Only the first InformacionAduanera node is read, and it goes into item 0 of the
      // destination.
      if (parent.Count <= 0) return;

      parent.MoveNext();
      informacionAduanera.Add();
      Base.DataDocumentBase.InformacionAduanera(this.FieldList, informacionAduanera[0]);
      this.LoadData(parent.Current);
    }
    /// <summary>
    /// Cargar la información de las partes
    /// </summary>
    /// <param name="concepto">Concepto a determinar</param>
    /// <param name="parent">XML Iterador del concepto</param>
    protected virtual void LoadPartes(Concepto concepto, System.Xml.XPath.XPathNodeIterator parent) {
    }
    /// <summary>
    /// Cargar los impuestos 
    /// </summary>
    /// <param name="impuestos">Clase de destino</param>
    /// <param name="parent">Parent de origen</param>
    protected virtual void LoadImpuestos(Impuestos impuestos, System.Xml.XPath.XPathNavigator parent) {
    }
    /// <summary>
    /// Crear una nueva instancia de la clase DataDocument10
    /// </summary>
    /// <returns>Retorna una instancia de la clase</returns>
    protected virtual DataDocument10 CreateDataDocument() {
      return DataDocument10.NewEntity();
    }
    /// <summary>
    /// Cargar los complementos del documento
    /// </summary>
    /// <returns>Retorna true en caso de exito sino false</returns>
    protected virtual bool LoadComplementos(System.Xml.XmlNode parent, Complementos.ComplementoList complementos, ref String errorText) {
      errorText = String.Empty;
      return true;
    }
    /// <summary>
    /// Cargar los datos del documento
    /// </summary>
    /// <returns>Retorna true en caso de exito sino false</returns>
    private bool LoadInformation(ref string errorText) {
      System.Xml.XPath.XPathNodeIterator iteratorList;

      // The target is cleared before reading, so fields missing from the XML stay empty instead of
      // keeping values from an earlier load.
      this.internalData.Clear();
      errorText = string.Empty;
      var navigator = this.XmlDocument.CreateNavigator();

      try {
        iteratorList = navigator.SelectChildren("Comprobante", this.URI);
        // If there is no Comprobante element, the call returns true with empty data, not an error.
        if (iteratorList.Count == 0) return true;

        //Comprobante
        iteratorList.MoveNext();
        var iteratorComprobante = iteratorList.Current;
        // Each section first fills FieldList with the fields it targets, then LoadData reads them
        // from the node. The list must describe the current node when LoadData runs.
        this.DataDocument10.Comprobante(this.FieldList, this.internalData);
        this.LoadData(iteratorComprobante);

        //Emisor
        iteratorList = iteratorComprobante.SelectChildren("Emisor", this.URI);
        System.Xml.XPath.XPathNavigator iteratorEmisor;
        if (iteratorList.Count > 0) {
          iteratorList.MoveNext();
          iteratorEmisor = iteratorList.Current;
          Base.DataDocumentBase.Socio(this.FieldList, this.internalData.Emisor);
          this.LoadData(iteratorEmisor);
          //Domicilio fiscal
          iteratorList = iteratorEmisor.SelectChildren("DomicilioFiscal", this.URI);
          if (iteratorList.Count > 0) {
            iteratorList.MoveNext();
            Base.DataDocumentBase.Domicilio(this.FieldList, this.internalData.Emisor.Domicilio);
            this.LoadData(iteratorList.Current);
          }
          //Expedido en
          iteratorList = iteratorEmisor.SelectChildren("ExpedidoEn", this.URI);
          if (iteratorList.Count > 0) {
            iteratorList.MoveNext();
            Base.DataDocumentBase.Domicilio(this.FieldList, this.internalData.Emisor.ExpedidoEn);
            this.LoadData(iteratorList.Current);
          }
        }

        //Receptor
        iteratorList = iteratorComprobante.SelectChildren("Receptor", this.URI);
        System.Xml.XPath.XPathNavigator iteratorReceptor;
        if (iteratorList.Count > 0) {
          iteratorList.MoveNext();
          iteratorReceptor = iteratorList.Current;
          Base.DataDocumentBase.Socio(this.FieldList, this.internalData.Receptor);
          this.LoadData(iteratorReceptor);
          iteratorList = iteratorReceptor.SelectChildren("Domicilio", this.URI);
          if (iteratorList.Count > 0) {
            iteratorList.MoveNext();
            Base.DataDocumentBase.Domicilio(this.FieldList, this.internalData.Receptor.Domicilio);
            this.LoadData(iteratorList.Current);
          }
        }

        //Conceptos
        iteratorList = iteratorComprobante.SelectChildren("Conceptos", this.URI);
        System.Xml.XPath.XPathNodeIterator iteratorConceptos;

        if (iteratorList.Count > 0) {
          iteratorList.MoveNext();
          iteratorList = iteratorList.Current.SelectChildren("Concepto", this.URI);
          int i;
          if (iteratorList.Count > 0) {
            // The items are created in advance, one per Concepto, so that index i matches the i-th
            // XML node.
            this.internalData.Conceptos.AddRange(iteratorList.Count);
            for (i = 0; i < iteratorList.Count; i++) {
              iteratorList.MoveNext();
              System.Xml.XPath.XPathNavigator iteratorConcepto = iteratorList.Current;
              this.DataDocument10.Concepto(this.FieldList, this.internalData.Conceptos[i]);
              this.LoadData(iteratorConcepto);

              //Partes
              iteratorConceptos = iteratorConcepto.SelectChildren("Parte", this.URI);
              this.LoadPartes(this.internalData.Conceptos[i], iteratorConceptos);

              //Información aduanera
              iteratorConceptos = iteratorConcepto.SelectChildren("InformacionAduanera", this.URI);
              this.LoadInformacionAduanera(this.internalData.Conceptos[i].InformacionAduanera, iteratorConceptos);

              //Cuenta predial
              iteratorConceptos = iteratorConcepto.SelectChildren("CuentaPredial", this.URI);
              if (iteratorConceptos.Count > 0) {
                iteratorConceptos.MoveNext();
                Base.DataDocumentBase.CuentaPredial(this.FieldList, this.internalData.Conceptos[i].CuentaPredial);
                this.LoadData(iteratorConceptos.Current);
              }
            }
          }
        }

        //Impuestos
        iteratorList = iteratorComprobante.SelectChildren("Impuestos", this.URI);
        System.Xml.XPath.XPathNavigator iteratorImpuestos;

        if (iteratorList.Count > 0) {
          iteratorList.MoveNext();
          iteratorImpuestos = iteratorList.Current;
          this.LoadImpuestos(this.internalData.Impuestos, iteratorImpuestos);

          //Retenciones
          iteratorList = iteratorImpuestos.SelectChildren("Retenciones", this.URI);
          if (iteratorList.Count > 0) {
            iteratorList.MoveNext();
            iteratorConceptos = iteratorList.Current.SelectChildren("Retencion", this.URI);
            if (iteratorConceptos.Count > 0) {
              // The same pre-sizing applies to retentions, which pairs each Retencion node with
              // the entry at the same index.
              this.internalData.Impuestos.Retenciones.AddRange(iteratorConceptos.Count);
              for (var i = 0; i < iteratorConceptos.Count; i++) {
                iteratorConceptos.MoveNext();
                Base.DataDocumentBase.Retencion(this.FieldList, this.internalData.Impuestos.Retenciones[i]);
                this.LoadData(iteratorConceptos.Current);
              }
            }
          }

          //Traslados
          iteratorList = iteratorImpuestos.SelectChildren("Traslados", this.URI);
          if (iteratorList.Count > 0) {
            iteratorList.MoveNext();
            iteratorConceptos = iteratorList.Current.SelectChildren("Traslado", this.URI);
            if (iteratorConceptos.Count > 0) {
              this.internalData.Impuestos.Traslados.AddRange(iteratorConceptos.Count);
              for (var i = 0; i < iteratorConceptos.Count; i++) {
                iteratorConceptos.MoveNext();
                this.DataDocument10.Traslado(this.FieldList, this.internalData.Impuestos.Traslados[i]);                
                this.LoadData(iteratorConceptos.Current);
              }
            }
          }
        }

        //Complementos
        iteratorList = iteratorComprobante.SelectChildren("Complemento", this.URI);
        if (iteratorList.Count > 0) {
          // The Complemento check above uses the namespace URI. This loop matches the root's
          // children by local name only and stops at the first match.
          for (var i = 0; i < this.XmlDocument.DocumentElement.ChildNodes.Count; i++) {
            if (String.Compare(this.XmlDocument.DocumentElement.ChildNodes[i].LocalName, "Complemento") == 0)
              return (this.LoadComplementos(this.XmlDocument.DocumentElement.ChildNodes[i], this.internalData.Complementos, ref errorText));
          }
        }
        return true;
      } finally {
        // FieldList is cleared in finally so stale field bindings never carry over into the next
        // load.
        this.FieldList.Clear();
      }
    }
    /// <summary>
    /// Constructor base
    /// </summary>
    protected Load10() {
      this.FieldList = new System.Collections.Generic.List<Base.FieldBase>(5);
      this.internalData = null;
      // PreserveWhitespace is false, so whitespace-only nodes are dropped while loading.
      this.XmlDocument = new System.Xml.XmlDocument() { PreserveWhitespace = false };
      this.DataDocument10 = this.CreateDataDocument();
      // An empty URI matches only elements with no namespace in the SelectChildren calls.
      this.URI = string.Empty;
    }
    /// <summary>
    /// Crear una nueva instancia de la clase
    /// </summary>
    /// <returns>Retorna la instancia de la clase</returns>
    public static Load10 NewEntity() {
      Load10 ret = new Load10();
      return ret;
    }
  }
}

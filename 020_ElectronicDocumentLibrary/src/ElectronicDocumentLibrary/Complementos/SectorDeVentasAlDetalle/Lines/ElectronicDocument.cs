/*
 * Models and moves the data of electronic tax documents. It holds a retail line item and its list,
 * whose XML children use the "detallista:" prefix, version dispatchers for the local-taxes and
 * currency complements, and a writer for the fuel account-statement complement. It also holds
 * loaders for the currency and local-taxes complements, a monthly report builder, a document
 * fingerprint builder, an RSA signer and a holder of save options and a certificate. The
 * dispatchers pick a version-10 handler from a version value, create it on first use and keep it
 * for later calls. Loaders, writers and the fingerprint builder share one pattern: a
 * DataDocument10 call or a series of adds fills FieldList, then a base-class LoadData, WriteData
 * or Execute uses it, and a finally block clears FieldList so the next call starts empty.
 */
namespace ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines {
  /// <summary>
  /// One retail line item. Its children are created once in the private constructor and have
  /// private setters, so callers change their contents but cannot replace them; NewEntity is the
  /// only way to get an instance.
  /// </summary>
  public class LineItem : ElectronicDocumentLibrary.Base.ObjectBase {
    public ElectronicDocumentLibrary.Base.FieldString TypeDescription {
      get;
      private set;
    }
    public ElectronicDocumentLibrary.Base.FieldInteger Number {
      get;
      private set;
    }
    public TradeItemIdentification TradeItemIdentification {
      get;
      private set;
    }
    public AlternateTradeItemIdentificationList AlternateTradeItemIdentificationList {
      get;
      private set;
    }
    public TradeItemDescriptionInformation TradeItemDescriptionInformation {
      get;
      private set;
    }
    public InvoicedQuantity InvoicedQuantity {
      get;
      private set;
    }
    public AditionalQuantityList AditionalQuantityList {
      get;
      private set;
    }
    public Price GrossPrice {
      get;
      private set;
    }
    public Price NetPrice {
      get;
      private set;
    }
    public AdditionalInformation AdditionalInformation {
      get;
      private set;
    }
    public CustomsList CustomsList {
      get;
      private set;
    }
    public LogisticUnits LogisticUnits {
      get;
      private set;
    }
    public PalletInformation PalletInformation {
      get;
      private set;
    }
    public ExtendedAttributes ExtendedAttributes {
      get;
      private set;
    }
    public AllowanceChargeList AllowanceChargeList {
      get;
      private set;
    }
    public TradeItemTaxInformationList TradeItemTaxInformationList {
      get;
      private set;
    }
    public TotalLineAmount TotalLineAmount {
      get;
      private set;
    }
    /// <summary>
    /// Registers all seventeen children in ObjectList in declaration order. NewEntity calls this
    /// before SetNameSpace and Clear, so the list is already filled when those run; a new child
    /// property has to be added here as well.
    /// </summary>
    protected override void AddToCleanList() {
      ObjectList.Add(TypeDescription);
      ObjectList.Add(Number);
      ObjectList.Add(TradeItemIdentification);
      ObjectList.Add(AlternateTradeItemIdentificationList);
      ObjectList.Add(TradeItemDescriptionInformation);
      ObjectList.Add(InvoicedQuantity);
      ObjectList.Add(AditionalQuantityList);
      ObjectList.Add(GrossPrice);
      ObjectList.Add(NetPrice);
      ObjectList.Add(AdditionalInformation);
      ObjectList.Add(CustomsList);
      ObjectList.Add(LogisticUnits);
      ObjectList.Add(PalletInformation);
      ObjectList.Add(ExtendedAttributes);
      ObjectList.Add(AllowanceChargeList);
      ObjectList.Add(TradeItemTaxInformationList);
      ObjectList.Add(TotalLineAmount);
    }
    /// <summary>
    /// TypeDescription and Number get only a tag name. Every other child gets the literal
    /// "detallista:" prefix, not the nameSpace later passed to NewEntity. GrossPrice and NetPrice
    /// share the Price type and differ only by tag.
    /// </summary>
    private LineItem() {
      TypeDescription = ElectronicDocumentLibrary.Base.FieldString.NewEntity("type");
      Number = ElectronicDocumentLibrary.Base.FieldInteger.NewEntity("number");
      TradeItemIdentification = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.TradeItemIdentification.NewEntity("tradeItemIdentification", "detallista:");
      AlternateTradeItemIdentificationList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.AlternateTradeItemIdentificationList.NewEntity("alternateTradeItemIdentification", "detallista:");
      TradeItemDescriptionInformation = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.TradeItemDescriptionInformation.NewEntity("tradeItemDescriptionInformation", "detallista:");
      InvoicedQuantity = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.InvoicedQuantity.NewEntity("invoicedQuantity", "detallista:");
      AditionalQuantityList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.AditionalQuantityList.NewEntity("aditionalQuantity", "detallista:");
      GrossPrice = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.Price.NewEntity("grossPrice", "detallista:");
      NetPrice = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.Price.NewEntity("netPrice", "detallista:");
      AdditionalInformation = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.AdditionalInformation.NewEntity("AdditionalInformation", "detallista:");
      CustomsList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.CustomsList.NewEntity("Customs", "detallista:");
      LogisticUnits = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.LogisticUnits.NewEntity("LogisticUnits", "detallista:");
      PalletInformation = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.PalletInformation.NewEntity("palletInformation", "detallista:");
      ExtendedAttributes = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.ExtendedAttributes.NewEntity("extendedAttributes", "detallista:");
      AllowanceChargeList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.AllowanceChargeList.NewEntity("allowanceCharge", "detallista:");
      TradeItemTaxInformationList = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.TradeItemTaxInformationList.NewEntity("tradeItemTaxInformation", "detallista:");
      TotalLineAmount = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle.Lines.TotalLineAmount.NewEntity("totalLineAmount", "detallista:");
    }
    /// <summary>
    /// The order matters: the children list is filled, then the namespace is set, then everything
    /// is cleared, so a new entity starts empty.
    /// </summary>
    public static LineItem NewEntity(string tagName, string nameSpace) {
      LineItem entity = new LineItem();
      entity.TagNameField = tagName;
      entity.AddToCleanList();
      entity.SetNameSpace(nameSpace);
      entity.Clear();
      return entity;
    }
  }
  /// <summary>
  /// Growable list of line items whose new items take the list's own namespace.
  /// </summary>
  public class LineItemList : ElectronicDocumentLibrary.Base.ListBase<LineItem> {
    /// <summary>
    /// Each new element is tagged "lineItem" and uses NameSpace as set on the list by NewEntity, so
    /// a list created with "detallista:" yields items with that prefix.
    /// </summary>
    protected override LineItem CreateObjectOfList() {
      return LineItem.NewEntity("lineItem", NameSpace);
    }
    private LineItemList() {
    }
    /// <summary>
    /// Unlike LineItem.NewEntity, this runs no clean-list or Clear step.
    /// </summary>
    public static LineItemList NewEntity(string tagName, string nameSpace) {
      LineItemList entity = new LineItemList();
      entity.TagNameField = tagName;
      entity.SetNameSpace(nameSpace);
      return entity;
    }
  }
}
namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  /// <summary>
  /// Routes save, load and fingerprint of the local-taxes complement to the handler for the
  /// document's version. Only version 10 has a handler, and each handler is created on first use
  /// and then reused.
  /// </summary>
  internal class ImpuestosLocales : Base {
    private FingerPrint10 fingerPrint10;
    private Save10 save10;
    private Load10 load10;
    public bool Save(System.Xml.XmlNode complemento, Data data, bool headerNameSpace, ref string errorText) {
      int version = 0;
      // SaveVersion turns data.Version.Value into an integer and reports any failure through
      // errorText; false goes straight back to the caller and nothing is written.
      if (!SaveVersion(ElectronicDocumentLibrary.Base.ComplementoType.ImpuestosLocales, data.Version.Value, ref version, ref errorText)) {
        return false;
      }
      switch (version) {
      case 10:
        if (save10 == null) {
          save10 = Save10.NewEntity();
        }
        save10.Save(complemento, data, headerNameSpace);
        break;
      // Reached when SaveVersion succeeds with a version other than 10, so the caller sees an
      // exception rather than a false result.
      default: throw new System.ArgumentOutOfRangeException();
      }
      return true;
    }
    /// <summary>
    /// The version is read from the XML node itself rather than from data. An XPath navigator over
    /// that node is then handed to the version-10 loader, and the loader's result is returned.
    /// </summary>
    public bool Load(System.Xml.XmlNode complemento, Data data, ref string errorText) {
      int version = 0;
      if (!LoadVersion(ElectronicDocumentLibrary.Base.ComplementoType.ImpuestosLocales, complemento, ref version, ref errorText)) {
        return false;
      }
      switch (version) {
      case 10:
        if (load10 == null) {
          load10 = Load10.NewEntity();
        }
        return load10.Load(complemento.CreateNavigator(), data);
      }
      // A version other than 10 that passes LoadVersion ends here.
      throw new System.ArgumentOutOfRangeException();
    }
    /// <summary>
    /// Unlike Save and Load, an unknown version is not an error here: the fingerprint part is
    /// simply an empty string.
    /// </summary>
    public string FingerPrint(Data data) {
      int version = ElectronicDocumentLibrary.Utils.Internal.GetVersion(data.Version.Value);
      switch (version) {
      case 10:
        if (fingerPrint10 == null) {
          fingerPrint10 = FingerPrint10.NewEntity();
        }
        return fingerPrint10.Get(data);
      }
      return string.Empty;
    }
    private ImpuestosLocales() {
    }
    public static ImpuestosLocales NewEntity() {
      return new ImpuestosLocales();
    }
  }
}
namespace ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible {
  /// <summary>
  /// Writes the fuel account-statement complement, version 10, as XML under a parent node.
  /// </summary>
  public class Save10 : ElectronicDocumentLibrary.Base.SaveBase {
    /// <summary>
    /// Builds the root element in the URI namespace and writes its fields. It then adds a Conceptos
    /// container with one element per concepto, and inside each of those a Traslados container with
    /// one element per traslado. A container is only created when its list has at least one entry,
    /// so an empty list leaves no wrapper element. The root is appended to parent last, so parent
    /// gets nothing if an exception is thrown part way.
    /// </summary>
    public void Save(System.Xml.XmlNode parent, Data data, bool headerNameSpace) {
      try {
        // A node without an owner document cannot create elements, so nothing is written.
        if (parent.OwnerDocument == null) {
          return;
        }
        System.Xml.XmlNode node = parent.OwnerDocument.CreateElement(data.TagName, URI);
        if (node.OwnerDocument == null) {
          return;
        }
        // With headerNameSpace set, the namespace and schema-location declarations go on the
        // document's root element; otherwise they go on this complement element.
        BuildNameSpace(headerNameSpace ? node.OwnerDocument.DocumentElement : node);
        // Fills FieldList with the statement-level fields of data before WriteData writes them
        // onto node.
        DataDocument10.EstadoCuentaCombustible(FieldList, data);
        WriteData(node);
        if (data.Conceptos.Count > 0) {
          System.Xml.XmlNode nodeConceptoS = parent.OwnerDocument.CreateElement(data.Conceptos.TagName, URI);
          for (int c = 0; c < data.Conceptos.Count; c++) {
            Concepto concepto = data.Conceptos[c];
            // FieldList is refilled for each concepto before its element is written; traslados
            // follow the same pattern one level down.
            DataDocument10.Concepto(FieldList, concepto);
            System.Xml.XmlNode nodeConcepto = WriteData(nodeConceptoS, concepto.TagName);
            if (concepto.Traslados.Count > 0) {
              System.Xml.XmlNode nodeTrasladoS = parent.OwnerDocument.CreateElement(concepto.Traslados.TagName, URI);
              for (int t = 0; t < concepto.Traslados.Count; t++) {
                DataDocument10.Traslado(FieldList, concepto.Traslados[t]);
                WriteData(nodeTrasladoS, concepto.Traslados[t].TagName);
              }
              nodeConcepto.AppendChild(nodeTrasladoS);
            }
          }
          node.AppendChild(nodeConceptoS);
        }
        parent.AppendChild(node);
      } finally {
        // Clears the shared FieldList on every path, so a later call does not write stale fields.
        FieldList.Clear();
      }
    }
    /// <summary>
    /// Sets the namespace prefix, its value and the schema location. URI copies the namespace value
    /// and is used for every element this class creates.
    /// </summary>
    private Save10() {
      NameSpaceDefinition.SchemaLocation.Value = "http://www.sat.gob.mx/ecc http://www.sat.gob.mx/sitio_internet/cfd/ecc/ecc.xsd";
      NameSpaceDefinition.NameSpace.Value = "xmlns:ecc";
      NameSpaceDefinition.NameSpaceValue.Value = "http://www.sat.gob.mx/ecc";
      URI = NameSpaceDefinition.NameSpaceValue.Value;
    }
    public static Save10 NewEntity() {
      Save10 entity = new Save10();
      return entity;
    }
  }
}
namespace ElectronicDocumentLibrary.Complementos.Divisas {
  /// <summary>
  /// Reads the currency complement, version 10, from an XPath navigator into a Data object.
  /// </summary>
  public class Load10 : ElectronicDocumentLibrary.Base.LoadBase {
    private Data internalData;
    /// <summary>
    /// data is cleared first, so it is left empty when false is returned. Loading only happens when
    /// the navigator exists and its Name equals data.TagName under string.Compare, which is
    /// case-sensitive. DataDocument10.Divisas maps the Data fields into FieldList, and LoadData
    /// fills them from the node.
    /// </summary>
    public bool Load(System.Xml.XPath.XPathNavigator complemento, Data data) {
      internalData = data;
      internalData.Clear();
      try {
        if (complemento == null) {
          return false;
        }
        if (string.Compare(complemento.Name, data.TagName) != 0) {
          return false;
        }
        DataDocument10.Divisas(FieldList, internalData);
        LoadData(complemento);
        return true;
      } finally {
        internalData = null;
        FieldList.Clear();
      }
    }
    private Load10() {
      // This is only an initial capacity; the list grows if more fields are added.
      FieldList = new System.Collections.Generic.List<ElectronicDocumentLibrary.Base.FieldBase>(2);
      internalData = null;
    }
    public static Load10 NewEntity() {
      Load10 entity = new Load10();
      return entity;
    }
  }
}
namespace ElectronicDocumentLibrary.Complementos.Divisas {
  /// <summary>
  /// Same dispatch as the local-taxes complement, keyed on the currency complement type; version-10
  /// handlers are created on first use and kept.
  /// </summary>
  internal class Divisas : Base {
    private FingerPrint10 fingerPrint10;
    private Save10 save10;
    private Load10 load10;
    public bool Save(System.Xml.XmlNode complemento, Data data, bool headerNameSpace, ref string errorText) {
      int version = 0;
      if (!SaveVersion(ElectronicDocumentLibrary.Base.ComplementoType.Divisas, data.Version.Value, ref version, ref errorText)) {
        return false;
      }
      switch (version) {
      case 10:
        if (save10 == null) {
          save10 = Save10.NewEntity();
        }
        save10.Save(complemento, data, headerNameSpace);
        break;
      default: throw new System.ArgumentOutOfRangeException();
      }
      return true;
    }
    public bool Load(System.Xml.XmlNode complemento, Data data, ref string errorText) {
      int version = 0;
      if (!LoadVersion(ElectronicDocumentLibrary.Base.ComplementoType.Divisas, complemento, ref version, ref errorText)) {
        return false;
      }
      switch (version) {
      case 10:
        if (load10 == null) {
          load10 = Load10.NewEntity();
        }
        return load10.Load(complemento.CreateNavigator(), data);
      }
      // Only reached for a version other than 10 that passed LoadVersion.
      throw new System.ArgumentOutOfRangeException();
    }
    /// <summary>
    /// Returns an empty string for any version without a fingerprint builder.
    /// </summary>
    public string FingerPrint(Data data) {
      int version = ElectronicDocumentLibrary.Utils.Internal.GetVersion(data.Version.Value);
      switch (version) {
      case 10:
        if (fingerPrint10 == null) {
          fingerPrint10 = FingerPrint10.NewEntity();
        }
        return fingerPrint10.Get(data);
      }
      return string.Empty;
    }
    private Divisas() {
    }
    public static Divisas NewEntity() {
      return new Divisas();
    }
  }
}
namespace ElectronicDocumentLibrary.Base {
  /// <summary>
  /// Two parallel tables of eight entries. Each ComplementoURI entry holds a prefix and a root
  /// element name separated by a colon, and the same index in ComplementoName holds that
  /// complement's display name, so an insertion in one array needs the same insertion in the other.
  /// </summary>
  public static class Constants {
    public static readonly string[] ComplementoURI = new string[] {
      "divisas:Divisas", 
      "donat:Donatarias", 
      "ecb:EstadoDeCuentaBancario", 
      "ecc:EstadoDeCuentaCombustible", 
      "implocal:ImpuestosLocales", 
      "psgecfd:PrestadoresDeServiciosDeCFD", 
      "detallista:Detallista", 
      "tfd:TimbreFiscalDigital"};
    public static readonly string[] ComplementoName = new string[] {
      "Divisas", 
      "Donatarias", 
      "Estado de cuenta bancario", 
      "Estado de cuenta de combustible", 
      "Impuestos locales", 
      "Prestadores de servicios de CFD", 
      "Detallista", 
      "Timbre fiscal digital"};
  }
}
namespace ElectronicDocumentLibrary.ReporteMensual {
  /// <summary>
  /// Builds the monthly report. FillInformation collects one row per loaded document of the chosen
  /// year and month, SaveToStream validates the rows and writes them in the format for Version, and
  /// SaveToFile puts that output on disk. Failures are reported through ErrorText and a false
  /// result.
  /// </summary>
  public class ElectronicReport {
    private Save10 save10;
    private Save20 save20;
    private Validate10 validate10;
    private Validate20 validate20;
    private int version;
    private int year;
    private int month;
    private int posicionesPedimento;
    private string internalErrorText;
    /// <summary>
    /// Any value other than 10 or 20 becomes 20; for example, setting 15 leaves Version at 20.
    /// </summary>
    public int Version {
      get {
        return version;
      }
      set {
        if (value == 10 || value == 20) {
          version = value;
        } else {
          version = 20;
        }
      }
    }
    /// <summary>
    /// A year below 2005 falls back to the current year, or to the previous year when the clock is
    /// in January. Setting 1999 while the clock is in January of year Y gives Y-1.
    /// </summary>
    public int Year {
      get {
        return year;
      }
      set {
        if (value >= 2005) {
          year = value;
        } else {
          year = System.DateTime.Now.Month == 1 ? (System.DateTime.Now.Year - 1) : System.DateTime.Now.Year;
        }
      }
    }
    /// <summary>
    /// An out-of-range month falls back to December when the clock is in January and to the current
    /// month otherwise; setting 13 in March gives 3.
    /// </summary>
    public int Month {
      get {
        return month;
      }
      set {
        if ((value >= 1) && (value <= 12)) {
          month = value;
        } else {
          month = System.DateTime.Now.Month == 1 ? 12 : System.DateTime.Now.Month;
        }
      }
    }
    public string RFCEmisor {
      get;
      set;
    }
    /// <summary>
    /// Only 14 and 15 are kept; anything else, including 0, becomes 14. The value is passed on to
    /// the writer unchanged.
    /// </summary>
    public int PosicionesPedimento {
      get {
        return posicionesPedimento;
      }
      set {
        if (value == 14 || value == 15) {
          posicionesPedimento = value;
        } else {
          posicionesPedimento = 14;
        }
      }
    }
    public Data Data {
      get;
      private set;
    }
    public string ErrorText {
      get {
        return internalErrorText;
      }
    }
    public static string LibraryVersion() {
      return ElectronicDocumentLibrary.Document.ElectronicDocument.LibraryVersion();
    }
    /// <summary>
    /// directory is prepended as is, with no separator added, so it must already end with one:
    /// "out\" plus "1XYZ032010.txt" gives "out\1XYZ032010.txt". The report is built in memory
    /// first, so no file is created when validation fails. The finally block disposes the file on
    /// every path.
    /// </summary>
    public bool SaveToFile(string directory, ref string fileName) {
      internalErrorText = string.Empty;
      System.IO.FileStream file = null;
      System.IO.MemoryStream reportStream = new System.IO.MemoryStream();
      try {
        if (!SaveToStream(reportStream, ref fileName)) {
          return false;
        }
        fileName = directory + fileName;
        try {
          file = new System.IO.FileStream(fileName, System.IO.FileMode.Create);
        } catch (System.Exception) {
          internalErrorText = "No se pudo creart el archivo del reporte mensual.\n\nArchivo : " + fileName + "\n\nMensaje : ";
          return false;
        }
        // FileMode.Create already truncates an existing file; the length is also set to zero
        // before the whole buffer is written in one call.
        file.SetLength(0);
        byte[] databytes = reportStream.ToArray();
        file.Write(databytes, 0, databytes.Length);
        return true;
      } finally {
        if (file != null) {
          file.Dispose();
        }
      }
    }
    /// <summary>
    /// fileName is emptied first, so it stays empty when validation fails. The validator for the
    /// current Version writes its message into ErrorText; only after it passes is the name built
    /// and the writer called. Validators and writers are created on first use and kept.
    /// </summary>
    public bool SaveToStream(System.IO.Stream stream, ref string fileName) {
      internalErrorText = string.Empty;
      fileName = string.Empty;
      switch (Version) {
      case 10:
        if (validate10 == null) {
          validate10 = Validate10.NewEntity();
        }
        if (!validate10.Execute(Data, ref internalErrorText)) {
          return false;
        }
        break;
      case 20:
        if (validate20 == null) {
          validate20 = Validate20.NewEntity();
        }
        if (!validate20.Execute(Data, ref internalErrorText)) {
          return false;
        }
        break;
      }
      // The month is padded to two digits and followed by the year. With RFCEmisor "XYZ", Month 3
      // and Year 2010 the name is "1XYZ032010.txt"; Month 11 gives "1XYZ112010.txt".
      if (Month < 10) {
        fileName = '1' + RFCEmisor + '0' + Month + Year + ".txt";
      } else {
        fileName = '1' + RFCEmisor + Month + Year + ".txt";
      }
      switch (Version) {
      case 10:
        if (save10 == null) {
          save10 = Save10.NewEntity();
        }
        save10.SaveToStream(stream, Data, Year, Month, PosicionesPedimento);
        break;
      case 20:
        if (save20 == null) {
          save20 = Save20.NewEntity();
        }
        save20.SaveToStream(stream, Data, Year, Month, PosicionesPedimento);
        break;
      }
      return true;
    }
    /// <summary>
    /// Searches the directory and all of its subdirectories for .xml files.
    /// </summary>
    public void FillInformation(string directory) {
      FillInformation(System.IO.Directory.GetFiles(directory, "*.xml", System.IO.SearchOption.AllDirectories));
    }
    /// <summary>
    /// Replaces the report rows with one row per file that exists, loads as an electronic document
    /// and has a Fecha in Year and Month; any other file is skipped without an error. One document
    /// object is reused for every file. Only fields assigned in the document are copied, and the
    /// document's Total becomes the row's Importe.
    /// </summary>
    public void FillInformation(string[] fileList) {
      Data.Clear();
      ElectronicDocumentLibrary.Document.ElectronicDocument document = ElectronicDocumentLibrary.Document.ElectronicDocument.NewEntity();
      for (int f = 0; f < fileList.Length; f++) {
        if (!System.IO.File.Exists(fileList[f])) {
          continue;
        }
        if (!document.LoadFromFile(fileList[f])) {
          continue;
        }
        if (Year != document.Data.Fecha.Value.Year) {
          continue;
        }
        if (Month != document.Data.Fecha.Value.Month) {
          continue;
        }
        ReportInformation information = Data.Add();
        if (document.Data.Emisor.RFC.IsAssigned) {
          information.RFC.Value = document.Data.Emisor.RFC.Value;
        }
        if (document.Data.Serie.IsAssigned) {
          information.Serie.Value = document.Data.Serie.Value;
        }
        if (document.Data.Folio.IsAssigned) {
          information.Folio.Value = document.Data.Folio.Value;
        }
        if (document.Data.NumeroAprobacion.IsAssigned) {
          information.NumeroAprobacion.Value = document.Data.NumeroAprobacion.Value;
        }
        if (document.Data.Fecha.IsAssigned) {
          information.Fecha.Value = document.Data.Fecha.Value;
        }
        if (document.Data.Total.IsAssigned) {
          information.Importe.Value = document.Data.Total.Value;
        }
      }
    }
    /// <summary>
    /// Goes through the property setters, so the defaults pass their checks: version 20, the
    /// current year and month, and 14 positions.
    /// </summary>
    private ElectronicReport() {
      Version = 20;
      Year = System.DateTime.Now.Year;
      Month = System.DateTime.Now.Month;
      RFCEmisor = string.Empty;
      PosicionesPedimento = 14;
      Data = ElectronicDocumentLibrary.ReporteMensual.Data.NewEntity();
      internalErrorText = string.Empty;
      validate10 = null;
      validate20 = null;
      save10 = null;
      save20 = null;
    }
    public static ElectronicReport NewEntity() {
      return new ElectronicReport();
    }
  }
}
namespace ElectronicDocumentLibrary.Document {
  /// <summary>
  /// Collects, in a fixed order, the document fields that make up the version-10 fingerprint and
  /// lets the base class Execute produce the result string. The protected constructor and virtual
  /// members let derived versions change single sections.
  /// </summary>
  public class FingerPrint10 : ElectronicDocumentLibrary.Base.FingerPrintBase {
    protected Data InternalData;
    /// <summary>
    /// InternalData is only valid during this call; the finally block clears both it and FieldList
    /// so the instance can be reused.
    /// </summary>
    public virtual string Get(Data data) {
      InternalData = data;
      try {
        return Execute();
      } finally {
        FieldList.Clear();
        InternalData = null;
      }
    }
    /// <summary>
    /// Fields reach the base class in the order they are added here, so reordering these calls
    /// changes the result. For each concepto, only the first assigned of CuentaPredial,
    /// InformacionAduanera and Partes contributes: a concepto with both CuentaPredial and
    /// InformacionAduanera adds only CuentaPredial. Each tax list adds its entries before its
    /// summary hook runs.
    /// </summary>
    protected override void Calculate() {
      Comprobante();
      Emisor();
      EmisorDomicilio();
      EmisorExpedidoEn();
      Receptor();
      ReceptorDomicilio();
      for (int c = 0; c < InternalData.Conceptos.Count; c++) {
        Concepto(InternalData.Conceptos[c]);
        if (InternalData.Conceptos[c].CuentaPredial.IsAssigned) {
          CuentaPredial(InternalData.Conceptos[c].CuentaPredial);
        } else if (InternalData.Conceptos[c].InformacionAduanera.IsAssigned) {
          BuildInformacionAduanera(InternalData.Conceptos[c].InformacionAduanera);
        } else if (InternalData.Conceptos[c].Partes.IsAssigned) {
          BuildPartes(InternalData.Conceptos[c].Partes);
        }
      }
      for (int r = 0; r < InternalData.Impuestos.Retenciones.Count; r++) {
        Retencion(InternalData.Impuestos.Retenciones[r]);
      }
      Retenciones();
      for (int t = 0; t < InternalData.Impuestos.Traslados.Count; t++) {
        Traslado(InternalData.Impuestos.Traslados[t]);
      }
      Traslados();
    }
    /// <summary>
    /// Adds nothing in this version; an override may add fields.
    /// </summary>
    protected virtual void BuildPartes(Partes partes) {
    }
    /// <summary>
    /// Only the entry at index 0 of the customs information contributes.
    /// </summary>
    protected virtual void BuildInformacionAduanera(InformacionAduanera informacionAduanera) {
      InformacionAduanera(informacionAduanera[0]);
    }
    protected virtual void Comprobante() {
      FieldList.Add(InternalData.Serie);
      FieldList.Add(InternalData.Folio);
      FieldList.Add(InternalData.Fecha);
      FieldList.Add(InternalData.NumeroAprobacion);
      FieldList.Add(InternalData.FormaPago);
    }
    private void Emisor() {
      FieldList.Add(InternalData.Emisor.RFC);
      FieldList.Add(InternalData.Emisor.Nombre);
    }
    private void EmisorDomicilio() {
      Domicilio(InternalData.Emisor.Domicilio);
    }
    private void EmisorExpedidoEn() {
      // ExpedidoEn is optional and adds nothing when it is not assigned, whereas the issuer's and
      // receiver's own addresses are added unconditionally.
      if (!InternalData.Emisor.ExpedidoEn.IsAssigned) {
        return;
      }
      Domicilio(InternalData.Emisor.ExpedidoEn);
    }
    private void Receptor() {
      FieldList.Add(InternalData.Receptor.RFC);
      FieldList.Add(InternalData.Receptor.Nombre);
    }
    private void ReceptorDomicilio() {
      Domicilio(InternalData.Receptor.Domicilio);
    }
    protected virtual void Concepto(Concepto concepto) {
      FieldList.Add(concepto.Cantidad);
      FieldList.Add(concepto.Unidad);
      FieldList.Add(concepto.Descripcion);
      FieldList.Add(concepto.ValorUnitario);
      FieldList.Add(concepto.Importe);
    }
    /// <summary>
    /// Summary hooks: both are empty here and run after all traslados or all retenciones
    /// respectively, so an override can append totals.
    /// </summary>
    protected virtual void Traslados() {
    }
    protected virtual void Retenciones() {
    }
    private void Retencion(Impuesto impuesto) {
      FieldList.Add(impuesto.Tipo);
      FieldList.Add(impuesto.Importe);
    }
    protected virtual void Traslado(Traslado traslado) {
      FieldList.Add(traslado.Tipo);
      FieldList.Add(traslado.Importe);
    }
    protected FingerPrint10() {
      // This is only an initial capacity for the fields collected per call.
      FieldList = new System.Collections.Generic.List<ElectronicDocumentLibrary.Base.FieldBase>(30);
      InternalData = null;
    }
    public static FingerPrint10 NewEntity() {
      FingerPrint10 entity = new FingerPrint10();
      return entity;
    }
  }
}
namespace ElectronicDocumentLibrary.Complementos.ImpuestosLocales {
  /// <summary>
  /// Reads the local-taxes complement, version 10, from the children of a parent node.
  /// </summary>
  public class Load10 : ElectronicDocumentLibrary.Base.LoadBase {
    private Data internalData;
    /// <summary>
    /// data is cleared first. If parent has no ImpuestosLocales child in the URI namespace, the
    /// result is still true and data stays empty. Only the first such child is read: its own
    /// fields, then each RetencionesLocales and TrasladosLocales child. Each list is grown by the
    /// number of matching elements up front and filled in document order, so entry c matches the
    /// c-th element.
    /// </summary>
    public bool Load(System.Xml.XPath.XPathNavigator parent, Data data) {
      internalData = data;
      internalData.Clear();
      try {
        System.Xml.XPath.XPathNodeIterator ImpuestosLocales = parent.SelectChildren("ImpuestosLocales", URI);
        if (ImpuestosLocales.Count == 0) {
          return true;
        }
        DataDocument10.ImpuestosLocales(FieldList, internalData);
        // An iterator starts before the first node, so MoveNext is needed before Current is valid.
        ImpuestosLocales.MoveNext();
        System.Xml.XPath.XPathNavigator ImpsLocales = ImpuestosLocales.Current;
        LoadData(ImpsLocales);
        System.Xml.XPath.XPathNodeIterator RetencionesLocales = ImpsLocales.SelectChildren("RetencionesLocales", URI);
        if (RetencionesLocales.Count > 0) {
          internalData.Retenciones.AddRange(RetencionesLocales.Count);
          for (int c = 0; c < RetencionesLocales.Count; c++) {
            // FieldList is pointed at entry c before LoadData reads the c-th element into it.
            DataDocument10.Retencion(FieldList, internalData.Retenciones[c]);
            RetencionesLocales.MoveNext();
            LoadData(RetencionesLocales.Current);
          }
        }
        System.Xml.XPath.XPathNodeIterator TrasladosLocales = ImpsLocales.SelectChildren("TrasladosLocales", URI);
        if (TrasladosLocales.Count > 0) {
          internalData.Traslados.AddRange(TrasladosLocales.Count);
          for (int c = 0; c < TrasladosLocales.Count; c++) {
            DataDocument10.Traslado(FieldList, internalData.Traslados[c]);
            TrasladosLocales.MoveNext();
            LoadData(TrasladosLocales.Current);
          }
        }
        return true;
      } finally {
        internalData = null;
        FieldList.Clear();
      }
    }
    private Load10() {
      internalData = null;
      FieldList = new System.Collections.Generic.List<ElectronicDocumentLibrary.Base.FieldBase>();
    }
    public static Load10 NewEntity() {
      Load10 entity = new Load10();
      return entity;
    }
  }
}
namespace ElectronicDocumentLibrary.Manage {
  /// <summary>
  /// Signs text and checks signatures with RSA, an MD5 digest and PKCS#1, and exchanges signatures
  /// as base64 text. Both streams are fields shared by every call and are emptied at the start and
  /// end of each operation.
  /// </summary>
  public class Sign10 : ISign {
    protected readonly System.IO.MemoryStream StreamToSign;
    protected readonly System.IO.MemoryStream StreamSigned;
    /// <summary>
    /// The text is encoded as UTF-8 and signed as a detached signature. The base64 output is turned
    /// into a string with ASCII, which covers every base64 character. On an exception the message
    /// is set and false is returned; crypto is disposed on every path.
    /// </summary>
    public bool Execute(string textToSign, ref string textSigned, SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial, ref string errorText) {
      CleanCryptoBase();
      SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = CreateCryptoBase(System.Text.Encoding.UTF8.GetBytes(textToSign), string.Empty, keyMaterial);
      try {
        try {
          crypto.SignDetached(StreamToSign, StreamSigned, 0);
          errorText = string.Empty;
        } catch (System.Exception) {
          errorText = "Se generó un error desconocido en el momento del firmado\n\n";
          return false;
        }
        byte[] buffer = StreamSigned.ToArray();
        textSigned = System.Text.Encoding.ASCII.GetString(buffer);
        CleanCryptoBase();
      } finally {
        crypto.Dispose();
      }
      return true;
    }
    /// <summary>
    /// The text is UTF-8 encoded and then base64-encoded before it goes into StreamToSign. This
    /// matches the base64 InputEncoding that CreateCryptoBase sets whenever a signature is given. A
    /// result other than success, or an exception from the library, yields false with a message in
    /// errorText.
    /// </summary>
    public bool Validate(string textToValidate, string textSigned, SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial, ref string errorText) {
      CleanCryptoBase();
      errorText = string.Empty;
      byte[] textByte = new byte[0];
      int size = 0;
      SBUtils.__Global.Base64Encode(System.Text.Encoding.UTF8.GetBytes(textToValidate), ref textByte, ref size, false);
      SBPublicKeyCrypto.TElRSAPublicKeyCrypto crypto = CreateCryptoBase(textByte, textSigned, keyMaterial);
      bool result;
      try {
        result = crypto.VerifyDetached(StreamToSign, StreamSigned, 0, 0) == SBPublicKeyCrypto.TSBPublicKeyVerificationResult.pkvrSuccess;
      } catch (System.Exception) {
        result = false;
      }
      if (!result) {
        errorText = "La firma del documento no es válida";
      }
      CleanCryptoBase();
      return result;
    }
    private void CleanCryptoBase() {
      StreamToSign.SetLength(0);
      StreamSigned.SetLength(0);
    }
    /// <summary>
    /// Appends the input and signature bytes to the two streams and rewinds them, so both streams
    /// must be emptied beforehand, as both callers do. InputIsHash set to false makes the library
    /// hash the data itself. The input encoding becomes base64 only when textSigned is non-empty,
    /// which is the validation case; when signing, textSigned is empty and the input stays raw
    /// bytes.
    /// </summary>
    protected virtual SBPublicKeyCrypto.TElRSAPublicKeyCrypto CreateCryptoBase(byte[] textToSign, string textSigned, SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial) {
      StreamToSign.Write(textToSign, 0, textToSign.Length);
      StreamToSign.Position = 0;
      byte[] textSigByte = System.Text.Encoding.UTF8.GetBytes(textSigned);
      StreamSigned.Write(textSigByte, 0, textSigByte.Length);
      StreamSigned.Position = 0;
      SBPublicKeyCrypto.TElRSAPublicKeyCrypto rsaCrypto = new SBPublicKeyCrypto.TElRSAPublicKeyCrypto(SBConstants.__Global.SB_OID_MD5_RSAENCRYPTION, null);
      rsaCrypto.InputIsHash = false;
      rsaCrypto.UseAlgorithmPrefix = true;
      rsaCrypto.OutputEncoding = SBPublicKeyCrypto.TSBPublicKeyCryptoEncoding.pkeBase64;
      rsaCrypto.CryptoType = SBPublicKeyCrypto.TSBRSAPublicKeyCryptoType.rsapktPKCS1;
      rsaCrypto.KeyMaterial = keyMaterial;
      if (!Shared.StringManage.IsEmpty(textSigned)) {
        rsaCrypto.InputEncoding = SBPublicKeyCrypto.TSBPublicKeyCryptoEncoding.pkeBase64;
      }
      return rsaCrypto;
    }
    /// <summary>
    /// Protected so that a derived class can override CreateCryptoBase.
    /// </summary>
    protected Sign10() {
      StreamSigned = new System.IO.MemoryStream();
      StreamToSign = new System.IO.MemoryStream();
    }
    public static Sign10 NewEntity() {
      return new Sign10();
    }
  }
  /// <summary>
  /// Holds the options and the certificate used when saving a document.
  /// </summary>
  public class Save : System.IDisposable {
    public ElectronicDocumentLibrary.Base.SaveOptions Options {
      get;
      set;
    }
    public ElectronicDocumentLibrary.Certificate.ElectronicCertificate Certificate {
      get;
      private set;
    }
    /// <summary>
    /// Nine options are on by default: the schema, information, folios-autorizados, certificate CA,
    /// CRL, subject and stamp checks, plus adding the certificate and signing.
    /// </summary>
    private Save() {
      Certificate = null;
      Options = ElectronicDocumentLibrary.Base.SaveOptions.ValidateWithSchema | ElectronicDocumentLibrary.Base.SaveOptions.ValidateInformation | ElectronicDocumentLibrary.Base.SaveOptions.ValidateWithFoliosAutorizados | ElectronicDocumentLibrary.Base.SaveOptions.ValidateCertificateWithCA | ElectronicDocumentLibrary.Base.SaveOptions.ValidateCertificateWithCRL | ElectronicDocumentLibrary.Base.SaveOptions.ValidateCertificateSubject | ElectronicDocumentLibrary.Base.SaveOptions.ValidateStamp | ElectronicDocumentLibrary.Base.SaveOptions.AddCertificate | ElectronicDocumentLibrary.Base.SaveOptions.Sign;
    }
    public static Save NewEntity() {
      return new Save();
    }
    /// <summary>
    /// Replaces any certificate assigned before.
    /// </summary>
    public void AssignCertificate(ElectronicDocumentLibrary.Certificate.ElectronicCertificate certificate) {
      UnAssignCertificate();
      Certificate = certificate;
    }
    public void UnAssignCertificate() {
      Certificate = null;
    }
    /// <summary>
    /// Only drops the certificate reference; the certificate object itself is not disposed here.
    /// </summary>
    public void Dispose() {
      UnAssignCertificate();
    }
  }
}

/*
 * Holds one CFD document and loads, validates, signs and saves it for document versions 10, 20 and
 * 30. The version read from the data or the stream goes into versionInformation. That version
 * selects which Save, Load, Validate and FingerPrint objects run; each is created on first use and
 * then reused. Optional checks on load and save follow the flags of the assigned ElectronicManage,
 * and with no Manage assigned they are all skipped. Every save path goes through BeforeSave, which
 * may sign the document and write Sello, NumeroCertificado and Certificado into Data before
 * serialization.
 */
using System;
using System.IO;

namespace ElectronicDocumentLibrary.Document
{
  public class ElectronicDocument
  {
    private ISave save;
    private Save10 save10;
    private Save20 save20;
    private Save30 save30;

    private Load10 load10;
    private Load20 load20;
    private Load30 load30;

    private IValidate validate;
    private Validate10 validate10;
    private Validate20 validate20;
    private Validate30 validate30;

    private Manage.ISign sign;
    private Manage.Sign10 sign10;
    private Manage.Sign20 sign20;

    private FingerPrint10 fingerPrint10;
    private FingerPrint20 fingerPrint20;
    private FingerPrint30 fingerPrint30;

    private DocumentByInternet.ElectronicDocumentByInternet electronicDocumentByInternet;

    /// <summary>
    /// Date cut-off: documents dated on or after it are signed with Sign20 and their fingerprint
    /// digest uses SHA1, while earlier ones use Sign10 and MD5.
    /// </summary>
    private readonly DateTime sha1Date = new DateTime(2011, 1, 1);
    private readonly Complementos.ComplementoBussines complementoBussines;
    private readonly VersionInformation versionInformation;

    /// <summary>
    /// Static, so the body of Initialization runs once per process for all instances.
    /// </summary>
    private static bool _initialized;

    private Data internalData;
    private string internalErrorText;

    public Data Data => internalData;
    public string ErrorText => internalErrorText;

    public Manage.ElectronicManage Manage { get; private set; }

    /// <summary>
    /// Rebuilt from the current Data on every read, with the version text choosing the builder.
    /// Versions 20 and 30 also include the complements, and any other version gives an empty
    /// string.
    /// </summary>
    public string FingerPrint
    {
      get
      {
        switch (Utils.Internal.GetVersion(internalData.Version.Value))
        {
          case 10:
            if (fingerPrint10 == null) fingerPrint10 = FingerPrint10.NewEntity();
            return fingerPrint10.Get(internalData);
          case 20:
            if (fingerPrint20 == null) fingerPrint20 = FingerPrint20.NewEntity();
            return fingerPrint20.Get(internalData, complementoBussines);
          case 30:
            if (fingerPrint30 == null) fingerPrint30 = FingerPrint30.NewEntity();
            return fingerPrint30.Get(internalData, complementoBussines, false);
          default:
            return String.Empty;
        }
      }
    }

    /// <summary>
    /// Only version 30 has this variant. It passes true where FingerPrint passes false, and every
    /// other version gives an empty string.
    /// </summary>
    public string FingerPrintPAC
    {
      get
      {
        if (Utils.Internal.GetVersion(internalData.Version.Value) != 30) return String.Empty;
        if (fingerPrint30 == null) fingerPrint30 = FingerPrint30.NewEntity();
        return fingerPrint30.Get(internalData, complementoBussines, true);
      }
    }


    public static string LibraryVersion()
    {
      return "2011.03.15";
    }

    public static void Initialization()
    {
      // Later calls return here, so the setup below happens only on the first call.
      if (_initialized) 
        return;

      _initialized = true;
      
      SBUtils.__Global.SetLicenseKey("YOUR-ZALRENO-LICENSE-KEY");
    }


    /// <summary>
    /// Serializes with the saver that BeforeSave selected. On failure xmlText is left unchanged and
    /// ErrorText holds the reason.
    /// </summary>
    public bool SaveToSring(ref string xmlText)
    {
      if (!BeforeSave())
        return false;

      xmlText = save.SaveToString(internalData, complementoBussines);
      return true;
    }

    public bool SaveToStream(Stream stream)
    {
      // The stream is emptied before validation, so a failed save leaves it empty rather than
      // holding older content.
      stream.SetLength(0);
      if (!BeforeSave())
        return false;

      save.SaveToStream(stream, internalData, complementoBussines);
      return true;
    }

    public bool SavetoFile(string fileName)
    {
      // Saving into memory first means the file is created only after BeforeSave succeeds, and a
      // failed save leaves any existing file untouched.
      using (var ms = new MemoryStream())
      {
        if (!SaveToStream(ms))
          return false;

        ms.Position = 0;

        using (var fs = new FileStream(fileName, FileMode.Create))
        {
          var array = ms.ToArray();    
          fs.Write(array, 0, array.Length);
        }
      }

      return true;
    }

    /// <summary>
    /// The file stream is disposed in finally whether loading succeeds, fails or throws.
    /// </summary>
    public bool LoadFromFile(string fileName)
    {      
      var fi = new FileInfo(fileName);
      
      FileStream fs = null;
      try
      {
        fs = new FileStream(fi.FullName, FileMode.Open);
        return LoadFromStream(fs);
      }
      finally
      {
        if (fs != null)        
          fs.Dispose();
      }      
    }

    public bool LoadFromStream(Stream stream)
    {
      // Error text and data are reset first, so even a load that fails before the try block leaves
      // Data empty.
      internalErrorText = String.Empty;
      internalData.Clear();
      // Rewinds because the version probe, the schema check and the loader all read the same
      // stream.
      stream.Position = 0;

      // The version 10 loader probes the version of any document, filling versionInformation,
      // which then selects the loader below.
      if (load10 == null) load10 = Load10.NewEntity();
      if (!load10.ValidateVersion(stream, complementoBussines, versionInformation, ref internalErrorText))
        return false;

      // Stays true unless every step in the try block succeeds; the finally clause then clears
      // Data, so a partly loaded document is never kept.
      var errors = true;
      // Schema validation runs before the data is parsed.
      if (IsOptionOnLoad(Base.LoadOptions.ValidateWithSchema) && !this.Manage.Schema.ValidateXml(stream, versionInformation, ref internalErrorText))
        return false;

      try
      {
        // A CFD value other than 10, 20 or 30 loads nothing in this switch.
        switch (versionInformation.CFD)
        {
          case 10:
            if (!load10.LoadFromStream(stream, ref internalData, complementoBussines, ref internalErrorText))
              return false;
            break;
          case 20:
            if (load20 == null) load20 = Load20.NewEntity();
            if (!load20.LoadFromStream(stream, ref internalData, complementoBussines, ref internalErrorText))              
              return false;              
            break;
          case 30:
            if (load30 == null) load30 = Load30.NewEntity();
            if (!load30.LoadFromStream(stream, ref internalData, complementoBussines, ref internalErrorText))              
              return false;              
            break;            
        }

        if (IsOptionOnLoad(Base.LoadOptions.ValidateInformation))
        {
          switch (versionInformation.CFD)
          {
            case 10:
              if (validate10 == null)
                validate10 = Validate10.NewEntity();
              validate = validate10;              
              break;

            case 20:
              if (validate20 == null)
                validate20 = Validate20.NewEntity();
              validate = validate20;              
              break;

            case 30:
              if (validate30 == null)
                validate30 = Validate30.NewEntity();
              validate = validate30;              
              break;
          }

          if (!validate.Execute(internalData, ref internalErrorText))
            return false;
        }

        // Looks up the approval year, issuer RFC, series, folio and approval number in the
        // authorized folio list; a miss fails the load with the list's message.
        if (IsOptionOnLoad(Base.LoadOptions.ValidateWithFoliosAutorizados) && !this.Manage.FolioAutorizadoList.Find(versionInformation.CFD, internalData.AnioAprobacion.Value, internalData.Emisor.RFC.Value, internalData.Serie.Value, internalData.Folio.Value, internalData.NumeroAprobacion.Value, ref internalErrorText))
          return false;

        // With no embedded certificate, the certificate is looked up by issuer RFC and certificate
        // number. When the lookup fails, the load fails; no earlier certificate is checked instead.
        if (IsOptionOnLoad(Base.LoadOptions.ValidateSignature) || IsOptionOnLoad(Base.LoadOptions.ValidateCertificateWithCA))
        {
          if (Shared.StringManage.IsEmpty(internalData.Certificado.Value))
          {            
            Certificate.ElectronicCertificate certificate;
            if (!this.Manage.ElectronicCertificateList.GetCertificate(internalData.Emisor.RFC.Value, internalData.NumeroCertificado.Value, out certificate))                         
            {
              internalErrorText = "El certificado del proveedor no se encuentra en la lista de certificados";
              return false;
            }
            this.Manage.Load.Certificate = certificate;            
          }
          else
          {
            try
            {              
              this.Manage.Load.Certificate = Certificate.ElectronicCertificate.NewEntity(internalData.Certificado.Value);
            }
            catch (Exception)
            {
              internalErrorText = "El formato del certificado del proveedor no es válido";
              return false;
            }
          }
        }

        // Relies on Manage.Load.Certificate being set just above. For example, a document dated
        // after the certificate's ValidTo fails here before its signature is checked.
        if (IsOptionOnLoad(Base.LoadOptions.ValidateSignature) || IsOptionOnLoad(Base.LoadOptions.ValidateCertificateWithCA))        
          if (internalData.Fecha.Value < this.Manage.Load.Certificate.Information.ValidFrom || internalData.Fecha.Value > this.Manage.Load.Certificate.Information.ValidTo)
          {
            internalErrorText = "La fecha del documento esta fuera del rango de vigencia del certificado";
            return false;
          }

        if (IsOptionOnLoad(Base.LoadOptions.ValidateSignature))
        {
          // The original string is rebuilt from the loaded data and checked against the document's
          // Sello with the certificate's public key.
          string preSignature = this.FingerPrint;
          // Same date rule BeforeSave applies when signing.
          if (internalData.Fecha.Value >= sha1Date)
          {
            if (sign20 == null) sign20 = ElectronicDocumentLibrary.Manage.Sign20.NewEntity();
            sign = sign20;            
          }
          else
          {
            if (sign10 == null) sign10 = ElectronicDocumentLibrary.Manage.Sign10.NewEntity();
            sign = sign10;            
          }

          // The key material is disposed right after the single Validate call.
          using (SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial = (SBPublicKeyCrypto.TElPublicKeyMaterial) this.Manage.Load.Certificate.ExtractKeyMaterial())
          {
            if (!sign.Validate(preSignature, internalData.Sello.Value, keyMaterial, ref internalErrorText))
              return false;
          }
        }

        if (IsOptionOnLoad(Base.LoadOptions.ValidateCertificateWithCA) && !this.Manage.CertificateAuthorityList.ValidateWithCertificateAuthority(this.Manage.Load.Certificate))
        {
          internalErrorText = "El certificado definido para firmar no es válido contra la autoridad certificadora";
          return false;          
        }

        // On load the revocation check uses the certificate number written in the document; on
        // save it uses the signing certificate's serial number.
        if (IsOptionOnLoad(Base.LoadOptions.ValidateCertificateWithCRL) && !this.Manage.CertificateRevocationList.IsValid(internalData.NumeroCertificado.Value, internalData.Fecha.Value))
        {
          internalErrorText = "El certificado definido para firmar se encuentra revocado.";
          return false;
        }

        // A certificate is added only when both signature and CA checks were requested, so by this
        // point it has passed both.
        if (IsOptionOnLoad(Base.LoadOptions.AddCertificateToCEL) && IsOptionOnLoad(Base.LoadOptions.ValidateSignature) && IsOptionOnLoad(Base.LoadOptions.ValidateCertificateWithCA))
          this.Manage.ElectronicCertificateList.Add(internalData.Emisor.RFC.Value, this.Manage.Load.Certificate);

        errors = false;
        return true;
      }
      finally
      {
        if (errors)
          internalData.Clear();
      }
    }

    /// <summary>
    /// Throws, rather than returning false, when the input file is missing. The output file is
    /// created or truncated before the conversion runs, and both streams are disposed in finally.
    /// </summary>
    public bool CreateCFDI(string fileToLoad, string fileToCreate, Complementos.TimbreFiscalDigital.TimbreData timbreData)
    {
      var fi = new FileInfo(fileToLoad);
      var fiCF = new FileInfo(fileToCreate);

      if (!fi.Exists)
        throw new Exception("El archivo no existe.\n\n" + fileToLoad);

      FileStream fs = null;
      FileStream fsCF = null;

      try
      {
        fs = new FileStream(fi.FullName, FileMode.Open);
        fsCF = new FileStream(fiCF.FullName, FileMode.Create);
        return CreateCFDI(fs, fsCF, timbreData);
      }
      finally
      {
        if (fs != null)        
          fs.Dispose();

        if (fsCF != null)
          fsCF.Dispose();
      }
    }

    public bool CreateCFDI(Stream fileToLoad, Stream fileToCreate, Complementos.TimbreFiscalDigital.TimbreData timbreData)
    {
      if (electronicDocumentByInternet == null) electronicDocumentByInternet = DocumentByInternet.ElectronicDocumentByInternet.NewEntity();
      try
      {
        return electronicDocumentByInternet.Save(fileToLoad, fileToCreate, timbreData);
      }
      finally
      {
        // Copied in finally, so ErrorText is updated even when Save throws.
        internalErrorText = electronicDocumentByInternet.ErrorText;
      }
    }

    /// <summary>
    /// Drops the old reference first. Passing null leaves no Manage, which turns every load and
    /// save option off.
    /// </summary>
    public void AssignManage(Manage.ElectronicManage manage)
    {
      UnAssignManage();
      this.Manage = manage;
    }

    public void UnAssignManage()
    {
      this.Manage = null;
    }

    /// <summary>
    /// An empty fingerprint, as for an unsupported version, gives an empty digest rather than a
    /// hash of an empty string. FingerPrint is built twice here: once for the length test and once
    /// for hashing.
    /// </summary>
    public string Diggest(Base.DiggestType type)
    {
      switch (type)
      {
        case Base.DiggestType.FingerPrint:
          if (FingerPrint.Length == 0) return String.Empty;
          // Example: a document dated on or after sha1Date gets a SHA1 hash of its UTF-8
          // fingerprint; an earlier one gets an MD5 hash.
          return Shared.Hash.Calculate(internalData.Fecha.Value >= sha1Date ? Shared.Hash.HashType.SHA1 : Shared.Hash.HashType.MD5, FingerPrint, System.Text.Encoding.UTF8);

        case Base.DiggestType.FingerPrintPAC:
          if (FingerPrintPAC.Length == 0)
            return String.Empty;
          // The PAC digest is always SHA1, whatever the document date.
          return Shared.Hash.Calculate(Shared.Hash.HashType.SHA1, FingerPrintPAC, System.Text.Encoding.UTF8);

        default:
          throw new ArgumentOutOfRangeException(nameof(type));
      }
    }


    /// <summary>
    /// Runs the save-side steps in a fixed order: version check, saver choice, optional checks from
    /// the Manage save options, and signing last. Any failure returns false with internalErrorText
    /// set.
    /// </summary>
    private bool BeforeSave()
    {
      internalErrorText = String.Empty;      
      
      if (!SaveValidateVersion(ref internalErrorText))
        return false;

      // The saver is chosen before the early return below, so saving still works with no Manage or
      // no options.
      switch (versionInformation.CFD)
      {
        case 10:
          if (save10 == null) save10 = Save10.NewEntity();
          save = save10;          
          break;
        case 20:
          if (save20 == null) save20 = Save20.NewEntity();
          save = save20;          
          break;
        case 30:
          if (save30 == null) save30 = Save30.NewEntity();
          save = save30;          
          break;
      }      

      // With no Manage or no options, the document is saved as it stands, unvalidated and
      // unsigned.
      if (this.Manage == null || this.Manage.Save.Options == Base.SaveOptions.None)
        return true;

      if (IsOptionOnSave(Base.SaveOptions.ValidateInformation))
      {        
        switch (versionInformation.CFD)
        {
          case 10:
            if (validate10 == null)
              validate10 = Validate10.NewEntity();
            validate = validate10;            
            break;

          case 20:
            if (validate20 == null)
              validate20 = Validate20.NewEntity();
            validate = validate20;            
            break;

          case 30:
            if (validate30 == null)
              validate30 = Validate30.NewEntity();
            validate = validate30;            
            break;
        }

        if (!validate.Execute(internalData, ref internalErrorText))
          return false;
      }

      if (IsOptionOnSave(Base.SaveOptions.ValidateWithSchema))
      {
        // For the schema check, the seal and certificate number are set to fixed values and the
        // certificate is emptied. The finally block restores the original values even if saving or
        // validation throws, so this step leaves Data unchanged.
        string savedSing = internalData.Sello.Value;
        string savedNumeroCertificado = internalData.NumeroCertificado.Value;
        string savedCertificado = internalData.Certificado.Value;
        
        try
        {
          internalData.Sello.Value = "X";
          internalData.NumeroCertificado.Value = "10001200000000022514";
          internalData.Certificado.Value = String.Empty;
          var ms = new MemoryStream();
          save.SaveToStream(ms, internalData, complementoBussines);

          if (!this.Manage.Schema.ValidateXml(ms, versionInformation, ref internalErrorText))
            return false;              
        }
        finally
        {          
          internalData.Sello.Value = savedSing;
          internalData.NumeroCertificado.Value = savedNumeroCertificado;
          internalData.Certificado.Value = savedCertificado;          
        }        
      }

      if (IsOptionOnSave(Base.SaveOptions.ValidateWithFoliosAutorizados) && !this.Manage.FolioAutorizadoList.Find(versionInformation.CFD, internalData.AnioAprobacion.Value, internalData.Emisor.RFC.Value, internalData.Serie.Value, internalData.Folio.Value, internalData.NumeroAprobacion.Value, ref internalErrorText))
        return false;

      // Any of these options needs a signing certificate; checking here lets the later steps read
      // Manage.Save.Certificate without a null test.
      if (IsOptionOnSave(Base.SaveOptions.ValidateCertificateWithCA) || IsOptionOnSave(Base.SaveOptions.ValidateCertificateWithCRL) || IsOptionOnSave(Base.SaveOptions.ValidateCertificateSubject) || IsOptionOnSave(Base.SaveOptions.Sign))
      { 
        if (this.Manage.Save.Certificate == null)
        {
          internalErrorText = "No se ha definido el certificado que se va autilizar en el proceso de firmado.";
          return false;
        }        
      }

      if (IsOptionOnSave(Base.SaveOptions.Sign) && !this.Manage.Save.Certificate.Information.IsKeyValid)
      {
        internalErrorText = "No se ha definido la llave privada que se va autilizar en el proceso de firmado";
        return false;
      }

      if (IsOptionOnSave(Base.SaveOptions.ValidateCertificateWithCA) && !this.Manage.CertificateAuthorityList.ValidateWithCertificateAuthority(this.Manage.Save.Certificate))
      {
        internalErrorText = "El certificado definido para firmar no es válido contra la autoridad certificadora";
        return false;
      }

      // A certificate whose subject has no OrganizationUnit is rejected as not being a seal
      // certificate.
      if (IsOptionOnSave(Base.SaveOptions.Sign) && Shared.StringManage.IsEmpty(this.Manage.Save.Certificate.Information.Subject.OrganizationUnit))
      {
        internalErrorText = "El certificado definido para firmar, no es un certiticado de sello.";
        return false;
      }

      // The issuer RFC only has to appear somewhere in the subject Id; IndexOf returning -1 means
      // it is absent.
      if (IsOptionOnSave(Base.SaveOptions.ValidateCertificateSubject) && this.Manage.Save.Certificate.Information.Subject.Id.IndexOf(internalData.Emisor.RFC.Value) == -1)
      {
        internalErrorText = "El RFC del emisor no coincide con la información del certiticado de sello.";
        return false;
      }

      if (IsOptionOnSave(Base.SaveOptions.ValidateCertificateWithCRL) && !this.Manage.CertificateRevocationList.IsValid(this.Manage.Save.Certificate.Information.SerialNumber, internalData.Fecha.Value))
      {
        internalErrorText = "El certificado definido para firmar se encuentra revocado.";
        return false;
      }

      // The document date must fall between ValidFrom and ValidTo, with both ends allowed.
      if (IsOptionOnSave(Base.SaveOptions.Sign))      
        if (internalData.Fecha.Value < this.Manage.Save.Certificate.Information.ValidFrom || internalData.Fecha.Value > this.Manage.Save.Certificate.Information.ValidTo)
        {
          internalErrorText = "La fecha del documento esta fuera del rango de vigencia del certificado";
          return false;
        }

      if (IsOptionOnSave(Base.SaveOptions.Sign))
      {
        // Taken from the data as it stands, before the new Sello is written below.
        string preSignature = this.FingerPrint;

        if (internalData.Fecha.Value >= sha1Date)
        {
          if (sign20 == null) sign20 = ElectronicDocumentLibrary.Manage.Sign20.NewEntity();
          sign = sign20;            
        }
        else
        {
          if (sign10 == null) sign10 = ElectronicDocumentLibrary.Manage.Sign10.NewEntity();
          sign = sign10;            
        }
      
        string signature = String.Empty;
        using (SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial = (SBPublicKeyCrypto.TElPublicKeyMaterial)this.Manage.Save.Certificate.ExtractKeyMaterial())
        {
          if (!sign.Execute(preSignature, ref signature, keyMaterial, ref internalErrorText))
            return false;
        }

        // The signature and the certificate's serial number go into Data, so the serializer that
        // runs after BeforeSave writes them out.
        internalData.Sello.Value = signature;
        internalData.NumeroCertificado.Value = this.Manage.Save.Certificate.Information.SerialNumber;

        // Version 30 always embeds the certificate in base64. Other versions embed it only with
        // AddCertificate and otherwise clear any value already present.
        if (IsOptionOnSave(Base.SaveOptions.AddCertificate) || versionInformation.CFD == 30)        
          internalData.Certificado.Value = this.Manage.Save.Certificate.ConvertToBase64();        
        else        
          internalData.Certificado.Clear();
      }

      return true;
    }

    /// <summary>
    /// Clears versionInformation and refills it from Data's version text, then checks the
    /// complement versions. If a complement fails, it clears versionInformation again so no stale
    /// version stays behind.
    /// </summary>
    private bool SaveValidateVersion(ref string errorText)
    {
      errorText = String.Empty;

      this.versionInformation.Clear();
      if (!this.versionInformation.SetData(Utils.Internal.GetVersion(internalData.Version.Value), ref errorText))
        return false;

      if (!complementoBussines.SaveValidateVersion(internalData.Complementos, this.versionInformation, ref errorText))
      {
        this.versionInformation.Clear();
        return false;
      }

      return true;
    }

    /// <summary>
    /// Options are bit flags, so the test passes when the option's bit is set in the save options.
    /// It always fails when no Manage is assigned.
    /// </summary>
    private bool IsOptionOnSave(Base.SaveOptions option)
    {
      return this.Manage != null && (option & this.Manage.Save.Options) > 0;
    }

    /// <summary>
    /// Same bit test against the load options.
    /// </summary>
    private bool IsOptionOnLoad(Base.LoadOptions option)
    {
      return this.Manage != null && (option & this.Manage.Load.Options) > 0;
    }

    private ElectronicDocument()
    {
      // The root element is "Comprobante" with an empty namespace.
      internalData = Data.NewEntity("Comprobante", "");
      save10 = null;
      save20 = null;
      save30 = null;
      load10 = null;
      load20 = null;
      load30 = null;
      validate10 = null;
      validate20 = null;
      validate30 = null;
      sign10 = null;
      sign20 = null;
      fingerPrint10 = null;
      fingerPrint20 = null;
      fingerPrint30 = null;
      complementoBussines = Complementos.ComplementoBussines.NewEntity();
      internalErrorText = String.Empty;
      // readonly and reused; SaveValidateVersion clears and refills it on every save.
      versionInformation = VersionInformation.NewEntity();
    }

    public static ElectronicDocument NewEntity()
    {
      // Initialization runs before the first instance is built, and only once per process.
      Initialization();
      return new ElectronicDocument();
    }
    
    private static readonly object EventValidatingFolio = new object();

  }
}

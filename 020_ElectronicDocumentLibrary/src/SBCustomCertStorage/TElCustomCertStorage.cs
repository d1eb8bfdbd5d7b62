/*
 * Provides a base certificate container: derived classes supply the storage through GetCount,
 * GetCertificates, Add and Remove, and this class layers validation, issuer lookup, chain
 * discovery, hash searches and import/export on top of them. Loading from PKCS#7, JKS or PFX
 * buffers and streams parses the container and feeds each certificate to Add, while saving walks
 * the indexer into a new container. Chain ends are cached in FChains and recomputed lazily
 * whenever FRebuildChains is set, which the constructor, Add and Clear do. A TElSharedResource
 * guards reading during validation, chain building and PKCS#7 saving, and writing during PKCS#7
 * loading.
 */
namespace SBCustomCertStorage
{
  using System;
  using SBPEM;
  using SBSharedResource;
  using SBUtils;
  using System.ComponentModel;
  using System.Collections;
  using System.Runtime.InteropServices;
  using System.IO;
  using SBRDN;
  using SBCRL;
  using SBX509;
  using SBJKS;
  using SBPKCS12;
  using SBPKCS7;
  
  /// <summary>
  /// This class represents a base cert storage, from which all storage
  /// implementations should be derived. Override its virtual methods to
  /// implement a certificate storage in a convenient way.
  /// </summary>
  [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
  [ToolboxItem(false)]
  public class TElCustomCertStorage: TElBaseCertStorage
  {
    [StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
    public class MetaClass: System.MarshalByRefObject
    {
        internal static readonly MetaClass instance = new MetaClass();
        
        protected internal MetaClass()
        {}
        
        public static MetaClass Instance
        {
            get
            {
                return instance;
            }
        }
        
        public virtual Type ActualType
        {
            get
            {
                return typeof(TElCustomCertStorage);
            }
        }
        
        public virtual bool ReadOnly()
        {
            return false;
        }
        
        /// <summary>
        /// Creates a plain TElCustomCertStorage; the owner-taking overload passes Owner to the
        /// constructor, which does not keep it.
        /// </summary>
        public object @new()
        {
            return new TElCustomCertStorage();
        }
        
        
        public object @new(System.ComponentModel.Component Owner)
        {
            return new TElCustomCertStorage(Owner);
        }
    }


    /// <summary>
    /// Bit flags read by IsIssuerCertificate; the constructor sets 1, which turns on the key
    /// identifier comparison.
    /// </summary>
    private short FOptions;
    
    protected internal bool FDisposed;
    
    /// <summary>
    /// True when FChains is stale; GetChainCount and GetChain rebuild on demand, and BuildAllChains
    /// clears it.
    /// </summary>
    protected internal bool FRebuildChains;
    
    /// <summary>
    /// Storage indexes of certificates that no other certificate in the storage names as its
    /// issuer, i.e. the ends of chains.
    /// </summary>
    protected internal int[] FChains;
    
    /// <summary>
    /// Optional revocation list consulted by Validate, held by reference only.
    /// </summary>
    protected internal TElCertificateRevocationList FCRL;
    
    /// <summary>
    /// Reader/writer guard taken around enumeration and bulk loading, and freed in Dispose.
    /// </summary>
    protected internal TElSharedResource FSharedResource;
    
    // helpfull function to compare distinguished names
    protected bool Equal(TName N1, TName N2)
    {
      // Fields are compared in order and the first mismatch leaves result false; attributes other
      // than these six are not compared.
      bool result = false;
      result = N1.Country == N2.Country;
      if (result)
        result = N1.StateOrProvince == N2.StateOrProvince;
      if (result)
        result = N1.Locality == N2.Locality;
      if (result)
        result = N1.Organization == N2.Organization;
      if (result)
        result = N1.OrganizationUnit == N2.OrganizationUnit;
      if (result)
        result = N1.CommonName == N2.CommonName;
      return result;
    }
    
    // the two following functions are a default implementation for the storage object
    // they should be overriden

    protected virtual int GetCount()
    {
      // The base storage is empty; derived classes return their real count, and every loop in this
      // class is bounded by it.
      return 0;
    }
    
    protected virtual TElX509Certificate GetCertificates(int Index)
    {
      // Returns null here; Validate, the hash searches and IsIssuerCertificate dereference the
      // result, so overrides must return a certificate for every index below GetCount.
      return null;
    }
    
    protected int GetChainCount()
    {
      // Lazy rebuild means the first query after Add or Clear pays for a full BuildAllChains pass.
      if (FRebuildChains)
      {
        BuildAllChains();
      }
      int result = (int) ((FChains != null) ? (uint) FChains.Length : (uint) 0);
      return result;
    }
    
    protected int GetChain(int Index)
    {
      if (FRebuildChains)
      {
        BuildAllChains();
      }

      int result = 0;
      // Negative or past-the-end indexes yield -1 rather than throwing; for example, with FChains
      // = [2, 5], index 1 gives 5 and index 2 gives -1.
      if ((Index >= 0) && (Index < ((FChains != null) ? (uint)FChains.Length : (uint)0)))
        result = (int) FChains[Index];
      else
        result = -1;
      return result;
    }
    
    protected bool IsIssuerCertificate(TElX509Certificate Subject, TElX509Certificate Issuer)
    {
      bool result = false;
      // The subject's issuer name must match the candidate's subject name attribute by attribute.
      TElRelativeDistinguishedName Rdn1 = Subject.IssuerRDN;
      TElRelativeDistinguishedName Rdn2 = Issuer.SubjectRDN;
      // Different attribute counts fail at once, so an extra attribute on either side prevents a
      // match.
      if (Rdn1.Count != Rdn2.Count)
        return result;
      ArrayList values = new ArrayList();
      result = true;
      int tempa = Rdn1.Count - 1;
      int j = 0;
      if (j <= tempa)
      {
        tempa++;
        do
        {
          // For each attribute of the issuer name, all values with the same OID are collected from
          // the candidate's subject name, so attribute order does not matter.
          Rdn2.GetValuesByOID(Rdn1.get_OIDs(j), values);
          bool found = false;
          int tempb = values.Count - 1;
          int v = 0;
          if (v <= tempb)
          {
            tempb++;
            do
            {
              // One byte-equal value among those collected is enough for this attribute.
              if (SBUtils.__Global.CompareMem(values[v] as byte[], Rdn1[j]))
              {
                found = true;
                break;
              }
              v++;
            } while (!(v == tempb));
          }
          // A single unmatched attribute ends the search with false.
          if (!found)
          {
            result = false;
            break;
          }
          j++;
        } while (!(j == tempa));
      }
      if (!result)
        return result;
      
      // With option bit 1 clear, a name match alone is accepted.
      if ((Options & 1) == 0)
        return result;
      
      // Only when both certificates report extension flag 2 are the issuer's subject key
      // identifier and the subject's authority key identifier compared; otherwise the name match
      // decides.
      if ((Issuer.Extensions.Included & 2) == 2 && (Subject.Extensions.Included & 2) == 2)
      {
        result = SBUtils.__Global.CompareContent(Issuer.Extensions.SubjectKeyIdentifier.KeyIdentifier, Subject.Extensions.AuthorityKeyIdentifier.KeyIdentifier);
      }
      
      return result;
    }
    
    protected void BuildAllChains()
    {
      // The read lock is held for the whole pass and released at the end.
      FSharedResource.WaitToRead();
      bool[] pr = new bool[0];
      // pr[k] becomes true when certificate k issues some other certificate in the storage.
      SBUtils.__Global.SetLength(ref pr, Count);
      int tempa = Count - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          pr[i] = false;
          i++;
        } while (!(i == tempa));
      }
      int tempb = Count - 1;
      i = 0;
      int j;
      if (i <= tempb)
      {
        tempb++;
        do
        {
          // GetIssuerCertificate skips a candidate identical to the certificate being checked, so
          // a self-signed root does not mark itself.
          j = GetIssuerCertificate(this[i]);
          if (j >= 0) 
            pr[j] = true;
          i++;
        } while (!(i == tempb));
      }
      SBUtils.__Global.SetLength(ref FChains, 0);
      int tempc = Count - 1;
      i = 0;
      if (i <= tempc)
      {
        tempc++;
        do
        {
          if (!pr[i])
          {
            j = (int) ((FChains != null) ? (uint)FChains.Length : (uint)0);
            SBUtils.__Global.SetLength(ref FChains, j+1);
            FChains[j] = i;
          }
          i++;
        } while (!(i == tempc));
      }
      // Cleared last, so a pass that stops early is retried on the next query.
      FRebuildChains = false;
      FSharedResource.Done();
    }
    
    protected void SetCRL(TElCertificateRevocationList Value)
    {
      // Stores the reference without copying, so the caller keeps ownership of the list.
      if (!object.ReferenceEquals(FCRL, Value))
        FCRL = Value;
    }

    protected override void Dispose(bool Disposing)
    {
      // FDisposed makes every Dispose call after the first do nothing, including the base call.
      if (!FDisposed)
      {
        try
        {
          // The shared resource is freed only on explicit disposal; when Disposing is false, only
          // the flag is set.
          if (Disposing)
          {
            object tmp = FSharedResource;
            SBUtils.__Global.FreeAndNil(ref tmp);
            FSharedResource = tmp as TElSharedResource;
            GC.SuppressFinalize(this);
          }
          FDisposed = true;
        }
        finally
        {
          // base.Dispose runs even if freeing the shared resource throws.
          base.Dispose(Disposing);
        }
      }
    }

    /// <summary>
    /// Owner is not used here. Chains start stale so the first chain query builds them, and option
    /// bit 1 enables key identifier checks.
    /// </summary>
    public TElCustomCertStorage(Component Owner)
    {
      FRebuildChains = true;
      FSharedResource = new TElSharedResource();
      FOptions = 0x1;
      FDisposed = false;
    }

    public TElCustomCertStorage():this(null)
    {
    }
    
    // the function validates the certificate's chain certificates and itself's signature
    public virtual TSBCertificateValidity Validate(TElX509Certificate Certificate, ref int Reason, System.DateTime ValidityMoment)
    {
      SBUtils.__Global.CheckLicenseKey();
      TSBCertificateValidity result = TSBCertificateValidity.cvOk;
      // Reason starts with flag 32, meaning no issuer has been accepted yet. It is cleared when a
      // self-signed check runs or a storage entry is accepted, and if it is still set at the end,
      // the result is cvInvalid.
      Reason = 32;
      double dtValidityMoment = ValidityMoment.ToOADate();
      // A moment whose OLE Automation value is zero, such as default(DateTime), is replaced by the
      // current UTC time.
      if (dtValidityMoment == 0.0)
        dtValidityMoment = DateTime.Now.ToUniversalTime().ToOADate();
      // Flag 4 marks a moment before ValidFrom and flag 8 a moment after ValidTo; both are kept
      // while the search continues, so later success paths still report cvInvalid.
      if (!(Certificate.ValidFrom.ToOADate() <= dtValidityMoment))
      {
        Reason = Reason | 4;
        result = TSBCertificateValidity.cvInvalid;
      }
      if (!(Certificate.ValidTo.ToOADate() >= dtValidityMoment))
      {
        Reason = Reason | 8;
        result = TSBCertificateValidity.cvInvalid;
      }
      // A self-signed certificate is checked against its own signature. On success it returns
      // cvSelfSigned, or cvInvalid if a date flag was set, without consulting the CRL or the
      // storage; on failure it adds flag 16 and falls through.
      if (Certificate.SelfSigned)
      {
        if (result != TSBCertificateValidity.cvInvalid) result = TSBCertificateValidity.cvSelfSigned;
        Reason = Reason & 65503;
        if (Certificate.Validate())
          return result;
        result = TSBCertificateValidity.cvInvalid;
        Reason = Reason | 16;
      }
      // check for CRL
      if (FCRL != null && FCRL.IsPresent(Certificate))
      {
        // A certificate listed in the CRL is rejected at once with flag 2 added, before any
        // storage lookup.
        result = TSBCertificateValidity.cvInvalid;
        Reason = Reason | 2;
        return result;
      }
      // Entries are read under the read lock, and the finally block releases it on every return
      // from the loop.
      FSharedResource.WaitToRead();
      try
      {
        int tempa = GetCount() - 1;
        int i = 0;
        if (i <= tempa)
        {
          tempa++;
          do
          {
            TElX509Certificate testCert = GetCertificates(i);
            // A storage entry whose subject name equals the certificate's issuer name is tried as
            // CA, and the first one whose signature check passes decides the result.
            if (SBMessages.__Global.CompareRDN(Certificate.IssuerRDN, testCert.SubjectRDN))
            {
              if (Certificate.ValidateWithCA(testCert))
              {
                Reason = Reason & 65519;
                Reason = Reason & 65503;
                // Flags 16 and 32 are cleared, so the outcome depends only on date flags 4 and 8;
                // for example, Reason 32|8 becomes 8 and gives cvInvalid.
                result = ((Reason & 12) == 0) ? TSBCertificateValidity.cvOk : TSBCertificateValidity.cvInvalid;
                return result;
              }
              else
              {
                // A failed signature check sets 16 and clears 32 but keeps scanning, because
                // another entry with the same name may verify.
                Reason = Reason | 16;
                Reason = Reason & 65503;
                result = TSBCertificateValidity.cvInvalid;
              }
            }
            else if (Certificate.CertificateSize == testCert.CertificateSize &&
              SBUtils.__Global.CompareMem(Certificate.CertificateBinary, testCert.CertificateBinary))
            {
              // The certificate itself being present byte for byte in the storage counts as
              // accepted, with the same flag handling as a verified issuer.
              Reason = Reason & 65519;
              Reason = Reason & 65503;
              result = ((Reason & 12) == 0) ? TSBCertificateValidity.cvOk : TSBCertificateValidity.cvInvalid;
              return result;
            }
            i++;
          } while (!(i == tempa));
        }
      }
      finally { FSharedResource.Done(); }

      // Reaching here with 32 still set means no entry carried the issuer's name and the
      // certificate itself was not stored.
      if ((Reason & 32) == 32)
        result = TSBCertificateValidity.cvInvalid;
      return result;
    }
    
    // this function adds certificate to the storage
    public virtual void Add(TElX509Certificate Certificate, [DefaultParameterValue(true)] bool CopyPrivateKey)
    {
      // The base Add stores nothing and only marks chains stale, so overrides that call it keep
      // the chain cache in step.
      FRebuildChains = true;
    }
    
    public virtual void Remove(int Index)
    {
    }
    
    // this function copies all certificates from the storage to another storage
    public virtual void ExportTo(TElCustomCertStorage Storage)
    {
      SBUtils.__Global.CheckLicenseKey();
      // Each certificate is handed to the target's Add with private key copying requested; no lock
      // is taken here.
      int count = this.GetCount();
      int tempa = count - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          Storage.Add(this[i], true);
          i++;
        } while (!(i == tempa));
      }
    }

    // this function loads certificates from the PKCS7 format
    public int LoadFromBufferPKCS7(byte[] Buffer)
    {
      SBUtils.__Global.CheckLicenseKey();
      // Input may be Base64 text in Unicode form, plain Base64 or raw binary; decoded data
      // replaces the buffer before parsing.
      byte[] ms = Buffer;
      int size = (int) ((Buffer != null) ? (uint) ms.Length : (uint) 0);
      byte[] tempBuffer = null;
      if (SBPEM.__Global.IsBase64UnicodeSequence(Buffer))
        SBUtils.__Global.Base64UnicodeDecode(Buffer, ref tempBuffer, ref size);
      else
        if (SBPEM.__Global.IsBase64Sequence(Buffer))
          SBUtils.__Global.Base64Decode(Buffer, ref tempBuffer, ref size);
        else
          tempBuffer = Buffer;
      TElPKCS7Message msg = new TElPKCS7Message();
      int result = 0;
      try
      {
        result = msg.LoadFromBuffer(tempBuffer);
        // Parser errors are returned as their nonzero code; only a parsed message of the wrong
        // content type throws.
        if (result != 0)
          return result;
        if (msg.ContentType != TSBPKCS7ContentType.ctSignedData)
          throw new EElCertStorageException("No signed data found");
        // Readers are excluded while the certificates are added.
        this.FSharedResource.WaitToWrite();
        try
        {
          int tempa = (int)msg.SignedData.Certificates.Count - 1;
          int i = 0;
          if (i <= tempa)
          {
            tempa++;
            do
            {
              this.Add(msg.SignedData.Certificates[i], true);
              i++;
            } while (!(i == tempa));
          }
        }
        finally { this.FSharedResource.Done(); }
      }
      finally
      {
        // The message is freed on every exit path, including the early return and the exception.
        object tmp = msg;
        SBUtils.__Global.FreeAndNil(ref tmp);
        msg = tmp as TElPKCS7Message;
      }
      return result;
    }
    
    public bool SaveToBufferPKCS7(ref byte[] Buffer, ref int Size)
    {
      SBUtils.__Global.CheckLicenseKey();
      
      // The read lock is taken before the try, and the finally releases it after the message is
      // written.
      this.FSharedResource.WaitToRead();
      TElPKCS7Message msg = new TElPKCS7Message();
      msg.ContentType = TSBPKCS7ContentType.ctSignedData;
      try
      {
        msg.SignedData.Version = 1;
        // The signed data's certificate list is itself a storage, so ExportTo fills it through
        // that list's Add.
        this.ExportTo(msg.SignedData.Certificates);
        return msg.SaveToBuffer(ref Buffer, ref Size);
      }
      finally
      {
        this.FSharedResource.Done();
        object tmp = msg;
        SBUtils.__Global.FreeAndNil(ref tmp);
        msg = tmp as TElPKCS7Message;
      }
    }
    
    public int LoadFromStreamPKCS7(Stream Stream, [DefaultParameterValue(0)] int Count)
    {
      // Count 0 means the rest of the stream; otherwise it is clamped to what remains. For
      // example, length 100, position 40 and Count 80 read 60 bytes.
      if (Count == 0)
        Count = (int)(Stream.Length - Stream.Position);
      else
        Count = (int) SBUtils.__Global.Min((long)Count, Stream.Length - Stream.Position);
      byte[] buf = new byte[0];
      SBUtils.__Global.SetLength(ref buf, Count);
      Stream.Read(buf, 0, Count);
      
      return LoadFromBufferPKCS7(buf);
    }
    
    public bool SaveToStreamPKCS7(Stream Stream)
    {
      int size = 0;
      byte[] tmp = new byte[0];
      SBUtils.__Global.SetLength(ref tmp, 0);
      // The first call only reports the needed length in size; the buffer is then resized and the
      // message is built again for real.
      this.SaveToBufferPKCS7(ref tmp, ref size);
      SBUtils.__Global.SetLength(ref tmp, size);
      bool result = SaveToBufferPKCS7(ref tmp, ref size);
      if (result)
        Stream.Write(tmp, 0, size);
      return result;
    }
    
    //  this function loads certificates from the JKS format
    public bool LoadFromBufferJKS(byte[] Buffer, string Pass, [DefaultParameterValue(null)] TElJKSPasswordEvent OnPassError)
    {
      byte[] key = null;
      SBUtils.__Global.CheckLicenseKey();
      TElJKS jks = new TElJKS();
      bool result = false;
      try
      {
        int p = 0;
        result = false;
        byte[] ms = Buffer;
        int size = (int) ((Buffer != null) ? (uint) ms.Length : (uint) 0);
        if (jks.LoadFromBuffer(Buffer, size, ref p, Pass) == 0)
        {
          int tempa = jks.Entries_Count;
          // The loop numbers entries from 1 and accesses them with i - 1.
          int i = 1;
          if (i <= tempa)
          {
            tempa++;
            do
            {
              TElX509Certificate cert;
              bool tempb = jks.get_IsPrivateKey(i - 1);
              if (!tempb)
              {
                // Trusted entries are cloned into a new certificate owned by this storage, so the
                // JKS object can be freed afterwards.
                cert = new TElX509Certificate(this);
                jks.GetTrustedCertificate(i - 1).Clone(cert, true);
              }
              else
              {
                // Key entries take their first certificate only when the entry's indexer is
                // nonzero; otherwise the key is read but nothing is added.
                if (jks[i - 1] != 0)
                  cert = jks.GetKeyCertificate(i - 1, 0);
                else
                  cert = null;
                // Without an OnPassError handler, a wrong password ends loading with false, and
                // certificates already added stay in the storage.
                if (!jks.GetPrivateKey(i - 1, Pass, ref key))
                {
                  if (OnPassError == null)
                  {
                    result = false;
                    return result;
                  }
                  string pass = Pass;
                  // The handler may supply a new password through its ref argument, and it is
                  // asked again after each failure until it returns false.
                  while (!jks.GetPrivateKey(i - 1, pass, ref key))
                  {
                    if (!OnPassError(pass, ref pass))
                    {
                      result = false;
                      return result;
                    }
                  }
                }
                if (cert != null) cert.LoadKeyFromBuffer(key);
              }
              if (cert != null) Add(cert, true);
              i++;
            } while (!(i == tempa));
          }
          // True only when the buffer parsed and every entry was processed.
          result = true;
        }
      }
      finally
      {
        object tmp = jks;
        SBUtils.__Global.FreeAndNil(ref tmp);
        jks = tmp as TElJKS;
      }
      return result;
    }
    
    public bool SaveToBufferJKS(ref byte[] Buffer, string Pass, ref int Size)
    {
      SBUtils.__Global.CheckLicenseKey();
      
      TElJKS jks = new TElJKS();
      try
      {
        int tempa = this.Count;
        int i = 1;
        if (i <= tempa)
        {
          tempa++;
          do
          {
            // Certificates without a private key become trusted entries; the rest store their key
            // protected by Pass and attach the certificate to it.
            if (!this[i - 1].PrivateKeyExists)
            {
              jks.AddTrustedCertificate(this[i - 1]);
            }
            else
            {
              byte[] key = new byte[0];
              SBUtils.__Global.SetLength(ref key, 0);
              this[i - 1].SaveKeyToBuffer(out key);
              int index = jks.AddPrivateKey(Pass, key);
              // AddPrivateKey's return value is treated as one-based, hence index - 1.
              jks.AddKeyCertificate(index - 1, this[i - 1]);
            }
            i++;
          } while (!(i == tempa));
        }
        byte[] ms = Buffer;
        int size = (int) ((Buffer != null) ? (uint) ms.Length : (uint) 0);
        int j;
        // Writes only when the buffer is non-empty and Size covers the required length; otherwise
        // Size receives the required length and false is returned, so an empty buffer acts as a
        // size query.
        if (size != 0 && Size >= jks.GetSaveBufferSize())
        {
          j = 0;
          return jks.SaveToBuffer(ref Buffer, Size, ref j, Pass) == 0;
        }
        Size = jks.GetSaveBufferSize();
        return false;
      }
      finally
      {
        object tmp = jks;
        SBUtils.__Global.FreeAndNil(ref tmp);
        jks = tmp as TElJKS;
      }
    }
    
    public bool LoadFromStreamJKS(Stream Stream, string Pass, [DefaultParameterValue(0)] int Count, [DefaultParameterValue(null)] TElJKSPasswordEvent OnPassError)
    {
      if (Count == 0)
        Count = (int)(Stream.Length - Stream.Position);
      else
        Count = (int) SBUtils.__Global.Min((long)Count, Stream.Length - Stream.Position);
      byte[] buf = new byte[0];
      SBUtils.__Global.SetLength(ref buf, Count);
      Stream.Read(buf, 0, Count);
      return LoadFromBufferJKS(buf, Pass, OnPassError);
    }
    
    public bool SaveToStreamJKS(Stream Stream, string Pass)
    {
      int size = 0;
      byte[] tmp = new byte[0];
      SBUtils.__Global.SetLength(ref tmp, 0);
      // The first call, with an empty buffer, only reports the required size.
      SaveToBufferJKS(ref tmp, Pass, ref size);
      SBUtils.__Global.SetLength(ref tmp, size);
      bool result = SaveToBufferJKS(ref tmp, Pass, ref size);
      if (result)
        Stream.Write(tmp, 0, size);
      return result;
    }
    
    //  this function loads certificates from the PFX format
    public int LoadFromBufferPFX(byte[] Buffer, string Password)
    {
      SBUtils.__Global.CheckLicenseKey();
      
      TElPKCS12Message p = new TElPKCS12Message();
      // The password is set before parsing so the encrypted parts can be opened.
      p.Password = Password;
      int result = p.LoadFromBuffer(Buffer);
      // Certificates are added only when parsing returns 0; any other code is passed back, and
      // nothing is added.
      if (result == 0)
      {
        int tempa = (int)p.Certificates.Count - 1;
        int i = 0;
        if (i <= tempa)
        {
          tempa++;
          do
          {
            Add(p.Certificates[i], true);
            i++;
          } while (!(i == tempa));
        }
      }
      
      object tmp = p;
      SBUtils.__Global.FreeAndNil(ref tmp);
      p = tmp as TElPKCS12Message;
      return result;
    }
    
    public int SaveToBufferPFX(ref byte[] Buffer, ref int Size, string Password, int KeyEncryptionAlgorithm, int CertEncryptionAlgorithm)
    {
      SBUtils.__Global.CheckLicenseKey();
      
      TElPKCS12Message p = new TElPKCS12Message();
      p.Password = Password;
      p.KeyEncryptionAlgorithm = KeyEncryptionAlgorithm;
      p.CertEncryptionAlgorithm = CertEncryptionAlgorithm;
      // Iteration count used for password-based key derivation in the written message.
      p.Iterations = 2048;

      int tempa = this.Count - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          // Every storage certificate is copied into the message, with true passed to its Add.
          p.Certificates.Add(this[i], true);
          i++;
        } while (!(i == tempa));
      }
      
      // The result code and Size come straight from the message's SaveToBuffer.
      int result = p.SaveToBuffer(ref Buffer, ref Size);

      object tmp = p;
      SBUtils.__Global.FreeAndNil(ref tmp);
      p = tmp as TElPKCS12Message;
      
      return result;
    }
    
    public int SaveToBufferPFX(ref byte[] Buffer, int StartIndex, ref int Size, string Password)
    {
      byte[] tempBuffer = new byte[0];
      // A temporary buffer of Size bytes is written with the default algorithm pair 0x7203 and
      // 0x7205, and it is copied into Buffer at StartIndex only on success, so Buffer needs Size
      // bytes of room past StartIndex.
      SBUtils.__Global.SetLength(ref tempBuffer, Size);
      int result = SaveToBufferPFX(ref tempBuffer, ref Size, Password, 0x7203, 0x7205);
      if (result == 0)
        SBUtils.__Global.Move(tempBuffer, 0, Buffer, StartIndex, Size);
      return result;
    }
    
    public int LoadFromStreamPFX(Stream Stream, string Password, [DefaultParameterValue(0)] int Count)
    {
      // Same byte-count rule as the other stream loaders.
      if (Count == 0)
        Count = (int)(Stream.Length - Stream.Position);
      else
        Count = (int) SBUtils.__Global.Min((long)Count, Stream.Length - Stream.Position);
      byte[] buf = new byte[0];
      SBUtils.__Global.SetLength(ref buf, Count);
      Stream.Read(buf, 0, Count);
      return LoadFromBufferPFX(buf, Password);
    }
    
    public int SaveToStreamPFX(Stream Stream, string Password, int KeyEncryptionAlgorithm, int CertEncryptionAlgorithm)
    {
      int size = 0;
      byte[] tmp = new byte[0];
      SBUtils.__Global.SetLength(ref tmp, 0);
      // A sizing pass comes first, followed by the real write into a buffer of the reported
      // length.
      SaveToBufferPFX(ref tmp, ref size, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
      SBUtils.__Global.SetLength(ref tmp, size);
      int result = SaveToBufferPFX(ref tmp, ref size, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
      if (result == 0)
        Stream.Write(tmp, 0, size);
      return result;
    }
    
    public int SaveToStreamPFX(Stream Stream, string Password)
    {
      // Uses the same default algorithm pair as the StartIndex overload.
      return SaveToStreamPFX(Stream, Password, 0x7203, 0x7205);
    }
    
    // this function builds chain of certificates
    public TElX509CertificateChain BuildChain(int ChainIndex)
    {
      TElX509CertificateChain result;
      
      // High out-of-range indexes give null; reading ChainCount first triggers a rebuild if the
      // chains are stale.
      if (ChainIndex > ChainCount - 1)
        return null;

      result = new TElX509CertificateChain(null);

      // get_Chains maps the chain number to the storage index of that chain's end certificate.
      TElX509Certificate cert = this[get_Chains(ChainIndex)];
      if (cert != null)
      {
        TElX509Certificate prevCert = cert;
        AddToChain(result, cert);
        TElCertificateLookup lookup = new TElCertificateLookup(null);
        // The lookup searches for entries whose subject name equals the leaf's issuer name, with
        // the date options set.
        lookup.SubjectRDN.Assign(cert.IssuerRDN);
        lookup.Criteria = TSearchCriteria.scSubjectRDN;
        lookup.Options = TSBSearchOptions.soNotBefore | TSBSearchOptions.soNotAfter;
        int index = FindFirst(lookup);
        // The lookup criteria stay fixed, so the loop collects every entry matching that one name;
        // a match identical to the previous one is not added twice.
        while (index != -1)
        {
          cert = this[index];
          if (!object.ReferenceEquals(cert, prevCert))
            AddToChain(result, cert);
          prevCert = cert;  
          index = FindNext(lookup);
        }
      }
      return result;
    }

    public virtual int IndexOf(TElX509Certificate Certificate)
    {
      SBUtils.__Global.CheckLicenseKey();
      int tempa = Count - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          TElX509Certificate cert = this[i];
          // Equality is a byte comparison of the encoded certificates, so the first of several
          // identical copies is reported.
          if (SBUtils.__Global.CompareMem(cert.CertificateBinary, Certificate.CertificateBinary))
            return i;
          i++;
        } while (!(i == tempa));
      }
      return -1;
    }
    
    public bool IsPresent(TElX509Certificate Certificate)
    {
      return IndexOf(Certificate) >= 0;
    }
    
    public virtual void Clear()
    {
      // Clear ends only when each Remove(0) lowers Count, so derived storages must actually delete
      // in Remove.
      while (Count > 0)
        Remove(0);
      FRebuildChains = true;
    }
    
    public int FindByHashSHA1(TMessageDigest160 Digest)
    {
      SBUtils.__Global.CheckLicenseKey();
      int result = -1;
      int tempa = GetCount() - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          TElX509Certificate cert = GetCertificates(i);
          // The SHA-1 digest of each encoded certificate is recomputed on every call; the first
          // match wins, and -1 means none.
          byte[] tempb = cert.CertificateBinary;
          byte[] ms = cert.CertificateBinary;
          int size = (int) ((ms != null) ? (uint) ms.Length : (uint) 0);
          TMessageDigest160 dg = SBSHA.__Global.HashSHA1(tempb, (uint)size);
          if (SBUtils.__Global.CompareMD160(dg, Digest))
          {
            result = i;
            break;
          }
          i++;
        } while (!(i == tempa));
      }
      return result;
    }
    
    public int FindByHashMD5(TMessageDigest128 Digest)
    {
      SBUtils.__Global.CheckLicenseKey();
      int result = -1;
      int tempa = GetCount() - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          TElX509Certificate cert = GetCertificates(i);
          byte[] tempb = cert.CertificateBinary;
          byte[] ms = cert.CertificateBinary;
          int size = (int) ((ms != null) ? (uint) ms.Length : (uint) 0);
          // Same scan as FindByHashSHA1, but with an MD5 digest.
          TMessageDigest128 dg = SBMD.__Global.HashMD5(tempb, (uint)size);
          if (SBUtils.__Global.CompareMD128(dg, Digest))
          {
            result = i;
            break;
          }
          i++;
        } while (!(i == tempa));
      }
      return result;
    }
    
    public virtual int GetIssuerCertificate(TElX509Certificate Certificate)
    {
      SBUtils.__Global.CheckLicenseKey();
      int result = -1;
      int tempa = GetCount() - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          TElX509Certificate cert = this[i];
          // A candidate whose MD5 digest equals the certificate's own is skipped, so a certificate
          // is never reported as its own issuer; the first other match wins.
          if (IsIssuerCertificate(Certificate, cert))
          {
            TMessageDigest128 hash1 = Certificate.GetHashMD5();
            TMessageDigest128 hash2 = cert.GetHashMD5();
            if (!SBUtils.__Global.CompareMD128(hash1, hash2))
            {
              result = i;
              break;
            }
          }
          i++;
        } while (!(i == tempa));
      }
      return result;
    }
    
    public int FindFirst(TElCertificateLookup Lookup)
    {
      // Resetting the lookup's position makes FindNext start at the first entry; the lookup object
      // keeps the search state between calls.
      Lookup.FLastIndex = -1;  
      return FindNext(Lookup);
    }
    
    public int FindNext(TElCertificateLookup Lookup)
    {
      return Lookup.FindNext(this);
    }
    
    public virtual void ImportFrom(TElX509CertificateChain Chain)
    {
      // Adds chain members in chain order, each with private key copying requested.
      int tempa = Chain.Count - 1;
      int i = 0;
      if (i <= tempa)
      {
        tempa++;
        do
        {
          this.Add(Chain[i], true);
          i++;
        } while (!(i == tempa));
      }
    }

    public virtual MetaClass GetMetaClass()
    {
        return MetaClass.instance;
    }      
    
    /// <summary>
    /// Static form that answers for the base metaclass, which returns false.
    /// </summary>
    public static bool ReadOnly()
    {
        return MetaClass.instance.ReadOnly();
    }
    
    public int Count
    {
        get
        {
            return GetCount();
        }
    }

    [System.Runtime.CompilerServices.IndexerName("Certificates")]
    public TElX509Certificate this[int Index]
    {
      get
      {
        return GetCertificates(Index);
      }
    }

    public int ChainCount
    {
        get
        {
            return GetChainCount();
        }
    }

    [System.Runtime.CompilerServices.SpecialName]
    public int get_Chains(int Index)
    {
        return GetChain(Index);
    }
    
    public TElCertificateRevocationList CRL
    {
        get
        {
            return FCRL;
        }
        set
        {
            SetCRL(value);
        }
    }
    
    /// <summary>
    /// Changing Options does not mark chains for rebuild, so cached chains keep the old issuer rule
    /// until the next Add or Clear.
    /// </summary>
    public short Options
    {
        get
        {
            return FOptions;
        }
        set
        {
            FOptions = value;
        }
    }
    
  } // class TElCustomCertStorage
}

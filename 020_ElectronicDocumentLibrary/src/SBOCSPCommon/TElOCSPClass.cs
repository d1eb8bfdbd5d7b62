/*
 * Holds the settings the OCSP components share: a requestor name created at construction and freed
 * on dispose, a flag for including certificates, a signing certificate storage, and a handler that
 * is asked for a certificate. Derived classes read these protected fields directly, as the server
 * does when it parses requests and signs replies.
 */
using System;
using System.Collections.Generic;

namespace SBOCSPCommon
{
	using SBX509Ext;
	using SBCustomCertStorage;
	using SBASN1Tree;
	using SBUtils;
	using QUABELIO;
	using SBPKCS7;
	using System.ComponentModel;





	///  Base class of the OCSP components
  [ToolboxItem(false)]
  public class TElOCSPClass : System.ComponentModel.Component
  {
    protected bool FDisposed;
    protected bool FIncludeCertificates;
    protected SBX509Ext.TElGeneralName FRequestorName;
    protected SBCustomCertStorage.TElCustomCertStorage FSigningCertStorage;
    protected TSBOCSPCertificateNeededEvent FOnCertificateNeeded;
    protected void SetSigningCertStorage(SBCustomCertStorage.TElCustomCertStorage Value)
    {
      FSigningCertStorage = Value;
    }

    protected override void Dispose(bool Disposing)
    {
      // FDisposed makes repeated Dispose calls do nothing; the derived Dispose override checks the
      // same flag before calling down here.
      if (!FDisposed)
      {
        try
        {
          if (Disposing)
          {
            // FreeAndNil works on an object reference, so the field goes through a local and is
            // cast back, which leaves the field null.
            object aa0 = FRequestorName;
            SBUtils.__Global.FreeAndNil(ref aa0);
            FRequestorName = aa0 as SBX509Ext.TElGeneralName;
            GC.SuppressFinalize(this);
          }

          FDisposed = true;
        }
        finally
        {
          base.Dispose(Disposing);
        }
      }
    }

    public TElOCSPClass(System.ComponentModel.Component Owner)
    {
      FRequestorName = new SBX509Ext.TElGeneralName();
      
    }

    public TElOCSPClass() : this(null)
    {
    }

    public SBX509Ext.TElGeneralName RequestorName
    {
      get
      {
        return FRequestorName;
      }
    }

    public bool IncludeCertificates
    {
      get
      {
        return FIncludeCertificates;
      }

      set
      {
        FIncludeCertificates = value;
      }
    }

    public SBCustomCertStorage.TElCustomCertStorage SigningCertStorage
    {
      set
      {
        SetSigningCertStorage(value);
      }

      get
      {
        return FSigningCertStorage;
      }
    }

    public event TSBOCSPCertificateNeededEvent OnCertificateNeeded
    {
      add
      {
        // Delegate.Combine builds a multicast handler; when no handler was added before, the field
        // simply becomes value.
        FOnCertificateNeeded = (TSBOCSPCertificateNeededEvent)Delegate.Combine(FOnCertificateNeeded, value);
      }

      remove
      {
        FOnCertificateNeeded = (TSBOCSPCertificateNeededEvent)Delegate.Remove(FOnCertificateNeeded, value);
      }
    }
  }
}

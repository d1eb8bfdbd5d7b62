/*
 * Wraps a PKCS#7 signed-data message as a list of signature objects plus content type, version,
 * detached flag and CRLs. AfterLoad rejects anything that is not signed data, wraps each loaded
 * signer in a signature object and reads the detached flag, content type and version from the
 * parsed message. BeforeSave reverses this by rebuilding the signer list and content parts from
 * those fields. The FSignatures list is the state both directions share, so signature indexes
 * match signer indexes. ExtractAllCertificates collects certificates from the message and,
 * recursively, from every signature, countersignature and timestamp.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;
using SBUtils;
using SBConstants;
using SBPKCS7;
using SBCustomCertStorage;
using SBCMSCommon;
using SBCRL;
using SBRDN;



namespace SBCMS
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElSignedCMSMessage : TElCMSMessage
	{
		/// <summary>
		/// OID of the encapsulated content; the constructor defaults it to PKCS#7 data, and
		/// BeforeSave copies it into the signed data.
		/// </summary>
		protected internal byte[] FContentType;
		protected internal TElMemoryCRLStorage FCRLs;
		protected internal ArrayList FSignatures;
		/// <summary>
		/// Set on load when the content is empty; when true, BeforeSave writes no content parts.
		/// </summary>
		protected internal bool FDetached;
		protected internal TElCustomCertStorage FCertStorage;
		protected internal TElCMSContentHash FContentHash;
		/// <summary>
		/// Defaults to 3 in the constructor; both Reset and BeforeSave write it into the signed
		/// data.
		/// </summary>
		protected internal int FContentVersion;

		protected internal TElMemoryCertStorage GetCertificates()
		{
			TElMemoryCertStorage Result = null;
			// Null when the message, its signed data or its certificate store is absent, so
			// callers of Certificates must check, as ExtractAllCertificates does.
			if ((FMessage != null) && (FMessage.SignedData != null) && (FMessage.SignedData.Certificates != null))
			{
				Result = FMessage.SignedData.Certificates;
			}
			return Result;
		}

		protected internal TElCMSSignature GetSignature(int Index)
		{
			return FSignatures[Index] as TElCMSSignature;
		}

		protected internal int GetSignatureCount()
		{
			return FSignatures.Count;
		}

		protected internal override void AfterLoad()
		{
			if (FMessage.ContentType != TSBPKCS7ContentType.ctSignedData)
			{
				throw new EElCMSError("No signed data found");
			}
			// SetupSignatureRefs appends to FSignatures and does not clear it.
			SetupSignatureRefs();
			if (FContent == null)
			{
				// Content is only built from the signed data when none was set before loading.
				FContent = new TElCMSContent(FMessage.SignedData);
			}
			// A zero-size content is taken to mean detached, where the signed data lies outside
			// the message.
			FDetached = FContent.Size == 0;
			FContentType = FMessage.SignedData.ContentType;
			FContentVersion = FMessage.SignedData.Version;
		}

		protected internal override void BeforeSave()
		{
			FMessage.ContentType = TSBPKCS7ContentType.ctSignedData;
			// Drops every existing signer so that the signers written match SignatureCount and
			// list order; without this, signers loaded earlier would be saved twice.
			while (FMessage.SignedData.SignerCount > 0)
			{
				FMessage.SignedData.RemoveSigner(0);
			}
			int Cnt;
			int i;
			int d;
			Cnt = SignatureCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				// Each signature prepares itself before its PKCS#7 signer is copied, so the copy
				// reflects that prepared state.
				this[i].BeforeSave();
				d = FMessage.SignedData.AddSigner();
				FMessage.SignedData[d].Assign(this[i].FPKCS7Signer);
			}
			FMessage.SignedData.Version = FContentVersion;
			FMessage.SignedData.ContentType = FContentType;
			// Content parts are cleared and rebuilt on every save; a detached message ends up with
			// none.
			FMessage.SignedData.ClearContentParts();
			if (!Detached)
			{
				Cnt = Content.GetSourceCount() - 1;
				for (i = 0; i <= Cnt; i++)
				{
					d = FMessage.SignedData.AddContentPart();
					Content.GetSource(i).Clone(FMessage.SignedData.get_ContentParts(d));
				}
			}
		}

		protected internal override void Reset()
		{
			if (FSignatures != null)
			{
				// Signatures are cleared before the base reset; the stored FContentVersion
				// survives, while the signed data's content type goes back to the data OID.
				ClearSignatures();
			}
			base.Reset();
			FMessage.ContentType = TSBPKCS7ContentType.ctSignedData;
			FMessage.SignedData.Version = FContentVersion;
			FMessage.SignedData.ContentType = (byte[]) SBConstants.__Global.SB_OID_PKCS7_DATA;
		}

		protected internal void SetupSignatureRefs()
		{
			int Cnt;
			int i;
			Cnt = FMessage.SignedData.SignerCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				// One signature per signer, in signer order, so this[i] corresponds to
				// SignedData[i] after loading.
				TElCMSSignature Sig = new TElCMSSignature(this, FMessage.SignedData[i]);
				FSignatures.Add(Sig);
			}
		}

		protected internal void SetCertStorage(TElCustomCertStorage Value)
		{
			if (FCertStorage != Value)
			{
				FCertStorage = Value;
			}
		}

		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				// The try/finally makes base.Dispose run even if freeing the list or CRL store
				// throws; FDisposed stops a second pass.
				try
				{
					if (Disposing)
					{
						ClearSignatures();
						object TempObj = FSignatures;
						SBUtils.__Global.FreeAndNil(ref TempObj);
						FSignatures = TempObj as ArrayList;
						TempObj = FCRLs;
						SBUtils.__Global.FreeAndNil(ref TempObj);
						FCRLs = TempObj as TElMemoryCRLStorage;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		public TElSignedCMSMessage() : base()
		{
			FSignatures = new ArrayList();
			FDetached = false;
			FContentType = (byte[]) SBConstants.__Global.SB_OID_PKCS7_DATA;
			FContentVersion = 3;
			FCRLs = new TElMemoryCRLStorage();
			FContentHash = new TElCMSContentHash();
		}

		public int AddSignature()
		{
			int Result = 0;
			// The new signature is empty and bound to this message; the returned value is its
			// index in FSignatures.
			TElCMSSignature Sig = new TElCMSSignature(this);
			Result = FSignatures.Add(Sig);
			return Result;
		}

		public void RemoveSignature(int Index)
		{
			FSignatures.RemoveAt(Index);
		}

		/// <summary>
		/// Removes all signatures.
		/// </summary>
		public void ClearSignatures()
		{
			FSignatures.Clear();
		}

		/// <summary>
		/// Stores all the certificates present in the message into the Storage.
		/// </summary>
		public void ExtractAllCertificates(TElMemoryCertStorage Storage)
		{
			int i;
			int Cnt;
			// Message-level certificates are exported first, then those held by each signature
			// tree.
			if (Certificates != null)
			{
				Certificates.ExportTo(Storage);
			}
			Cnt = SignatureCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				SaveCertificatesFromSig(this[i], Storage);
			}
		}

		/// <summary>
		/// Type of the content message (OID).
		/// </summary>
		public byte[] ContentType
		{
			get
			{
				return FContentType;
			}
			set
			{
				FContentType = value;
			}
		}

		/// <summary>
		/// Version of the current signed message.
		/// </summary>
		public int ContentVersion
		{
			get
			{
				return FContentVersion;
			}
			set
			{
				FContentVersion = value;
			}
		}

		/// <summary>
		/// Stores all the certificates present in the signed message.
		/// </summary>
		public TElMemoryCertStorage Certificates
		{
			get
			{
				return GetCertificates();
			}
		}

		/// <summary>
		/// CRLs present in the signed message.
		/// </summary>
		public TElMemoryCRLStorage CRLs
		{
			get
			{
				return FCRLs;
			}
		}

		/// <summary>
		/// Signature with the given index.
		/// </summary>
		/// <param name="Index">
		/// The signature index.
		/// </param>
		[System.Runtime.CompilerServices.IndexerName("Signatures")]
		public TElCMSSignature this[int Index]
		{
			get
			{
				return GetSignature(Index);
			}
		}

		/// <summary>
		/// The number of the signatures in the message.
		/// </summary>
		public int SignatureCount
		{
			get
			{
				return GetSignatureCount();
			}
		}

		/// <summary>
		/// Whether or not the message is detached.
		/// </summary>
		public bool Detached
		{
			get
			{
				return FDetached;
			}
			set
			{
				FDetached = value;
			}
		}

		/// <summary>
		/// Contains the reference to the custom certificate storage component.
		/// </summary>
		public TElCustomCertStorage CertStorage
		{
			get
			{
				return FCertStorage;
			}
			set
			{
				SetCertStorage(value);
			}
		}

		private void SaveCertificatesFromSig(TElCMSSignature Sig, TElMemoryCertStorage Storage)
		{
			// Recurses into countersignatures, then timestamps and validation timestamps;
			// SaveCertificatesFromTSP calls back here for each timestamp's own signatures, so the
			// depth follows the nesting.
			Sig.CertificateValues.ExportTo(Storage);
			int Cnt;
			int i;
			Cnt = Sig.CountersignatureCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				SaveCertificatesFromSig(Sig[i], Storage);
			}
			Cnt = Sig.TimestampCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				SaveCertificatesFromTSP(Sig.get_Timestamps(i), Storage);
			}
			Cnt = Sig.ValidationTimestampCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				SaveCertificatesFromTSP(Sig.get_ValidationTimestamps(i), Storage);
			}
		}

		private void SaveCertificatesFromTSP(TElCMSTimestamp Tsp, TElMemoryCertStorage Storage)
		{
			Tsp.FCertificates.ExportTo(Storage);
			int Cnt;
			int i;
			Cnt = Tsp.SignatureCount - 1;
			for (i = 0; i <= Cnt; i++)
			{
				SaveCertificatesFromSig(Tsp[i], Storage);
			}
		}
	}
}

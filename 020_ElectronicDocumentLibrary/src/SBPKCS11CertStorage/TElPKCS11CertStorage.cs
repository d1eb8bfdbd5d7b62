/*
 * Exposes the X.509 certificates stored on PKCS#11 tokens as a certificate storage, backed by a
 * module library that Open loads. After Open, OpenSession starts a session on a slot, and
 * RefreshSlotCertHandles records one context per certificate object found. The certificate itself
 * is read later, when GetCertificates first asks for it, through UpdateCertificate, which also
 * links the matching private key by CKA_ID. Add writes a certificate, and optionally its private
 * key, to the token, and Remove destroys those token objects. FSessionList and FCtxList are shared
 * state, and the methods that change them hold FSharedResource's write lock; Close ends the
 * sessions and unloads the module, and Dispose calls Close before freeing the lists.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using SBDSA;
using SBPKCS11Base;
using SBPKCS11Common;
using SBRSA;
using SBCryptoProv;
using SBCryptoProvPKCS11;
using SBCustomCertStorage;
using SBX509;
using SBUtils;

namespace SBPKCS11CertStorage
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	[ToolboxItem(true)]
	public class TElPKCS11CertStorage : TElCustomCertStorage
	{
		/// <summary>
		/// PKCS#11 attribute type codes used in search templates, creation templates and attribute
		/// reads; the CKO_, CKC_ and CKK_ values below are object class, certificate type and key
		/// type codes from the same standard.
		/// </summary>
		private const uint CKA_CLASS = 0;
		private const uint CKA_TOKEN = 1;
		private const uint CKA_PRIVATE = 2;
		private const uint CKA_LABEL = 3;
		private const uint CKA_VALUE = 17;
		private const uint CKA_CERTIFICATE_TYPE = 128;
		private const uint CKA_ISSUER = 129;
		private const uint CKA_SERIAL_NUMBER = 130;
		private const uint CKA_KEY_TYPE = 256;
		private const uint CKA_SUBJECT = 257;
		private const uint CKA_ID = 258;
		private const uint CKA_SENSITIVE = 259;
		private const uint CKA_DECRYPT = 261;
		private const uint CKA_SIGN = 264;
		private const uint CKA_MODULUS = 288;
		private const uint CKA_PUBLIC_EXPONENT = 290;
		private const uint CKA_PRIVATE_EXPONENT = 291;
		private const uint CKA_PRIME_1 = 292;
		private const uint CKA_PRIME_2 = 293;
		private const uint CKA_EXPONENT_1 = 294;
		private const uint CKA_EXPONENT_2 = 295;
		private const uint CKA_COEFFICIENT = 296;
		private const uint CKA_PRIME = 304;
		private const uint CKA_SUBPRIME = 305;
		private const uint CKA_BASE = 306;
		private const uint CKA_EXTRACTABLE = 354;
		private const uint CKO_CERTIFICATE = 1;
		private const uint CKO_PUBLIC_KEY = 2;
		private const uint CKO_PRIVATE_KEY = 3;
		private const uint CKC_X_509 = 0;
		private const uint CKK_RSA = 0;
		private const uint CKK_DSA = 1;
		private const uint CKK_X9_42_DH = 4;
		/// <summary>
		/// Return codes from C_FindObjectsInit that the object search methods treat as "nothing
		/// found" instead of passing them to PKCS11CheckError.
		/// </summary>
		private const uint CKR_ATTRIBUTE_TYPE_INVALID = 18;
		private const uint CKR_ATTRIBUTE_VALUE_INVALID = 19;
		/// <summary>
		/// Library algorithm identifiers compared against PublicKeyAlgorithm in Add to choose the
		/// key type and the key attributes.
		/// </summary>
		private const int SB_CERT_ALGORITHM_ID_RSA = 0;
		private const int SB_CERT_ALGORITHM_ID_DSA = 4;
		private const int SB_CERT_ALGORITHM_ID_DH = 6;
		/// <summary>
		/// Written to BelongsTo on certificates loaded or added by this storage.
		/// </summary>
		private const int BT_PKCS11 = 2;

		/// <summary>
		/// Module loaded by Open and cleared by Close; its HLib is passed to every raw PKCS#11 call
		/// here.
		/// </summary>
		protected internal TElPKCS11Module FModule;
		/// <summary>
		/// Raised in OpenSession and lowered in CloseSession, even when the module fails to close
		/// the session; the single-argument Add requires it to be nonzero.
		/// </summary>
		protected internal int FSessionCount;
		/// <summary>
		/// Open sessions; the session indexes taken by Add, CloseSession and RefreshSlotCertHandles
		/// are positions in this list.
		/// </summary>
		protected internal ArrayList FSessionList;
		/// <summary>
		/// One TElPKCS11StgCtx per certificate object, in the order found or added; certificate
		/// indexes and Count refer to positions in this list.
		/// </summary>
		protected internal ArrayList FCtxList;
		/// <summary>
		/// Filled with 16 random bytes in the constructor and exposed through UniqueID.
		/// </summary>
		protected internal byte[] FUniqueID;
		/// <summary>
		/// True between Open and Close; most public operations that use the module check it first.
		/// </summary>
		protected internal bool FOpened;
		protected internal string FDLLName;
		protected internal TElPKCSNotifyEvent FOnNotification;
		/// <summary>
		/// Added to each session's slot in OpenSession and removed in CloseSession; its FOwner
		/// points back at this storage.
		/// </summary>
		protected internal TElPKCS11ConsumerCertStorage FPKCS11Consumer;
		/// <summary>
		/// Explicitly set provider; when it is null, GetSuitableCryptoProvider falls back to the
		/// global PKCS#11 provider.
		/// </summary>
		protected internal TElCustomCryptoProvider FCryptoProvider;
		/// <summary>
		/// Normal GCHandle to this instance, allocated in the constructor and freed in Dispose;
		/// while it is held, the object stays reachable.
		/// </summary>
		protected internal GCHandle gchSelf;

		/// <summary>
		/// Returns the explicit provider when set, otherwise the global PKCS#11 crypto provider;
		/// unlike the CryptoProvider getter, it does not return null unless the global provider is
		/// null.
		/// </summary>
		protected internal TElCustomCryptoProvider GetSuitableCryptoProvider()
		{
			TElCustomCryptoProvider result;
			if (FCryptoProvider != null)
			{
				result = FCryptoProvider;
			}
			else
			{
				result = SBCryptoProvPKCS11.__Global.PKCS11CryptoProvider();
			}
			return result;
		}

		/// <summary>
		/// Only stores the value; certificates that are already loaded keep the provider they were
		/// given.
		/// </summary>
		protected internal void SetCryptoProvider(TElCustomCryptoProvider Value)
		{
			FCryptoProvider = Value;
		}

		/// <summary>
		/// Disposes and removes the contexts of one session, or every context when Session is null,
		/// under the write lock.
		/// </summary>
		protected internal void ClearCerts(TElPKCS11SessionInfo Session)
		{
			FSharedResource.WaitToWrite();
			try
			{
				int i = 0;
				while (true)
				{
					if (i >= FCtxList.Count)
						break;
					// The index advances only when nothing is removed, because RemoveAt shifts the
					// next entry into slot i. With contexts for sessions [A, B, A] and Session A:
					// index 0 is removed, giving [B, A]; B is kept and i becomes 1; A is removed,
					// giving [B]; then i equals Count and the loop ends.
					if (Session != null ? (object)(FCtxList[i] as TElPKCS11StgCtx).Session == (object)Session : true)
					{
						(FCtxList[i] as TElPKCS11StgCtx).Dispose();
						FCtxList.RemoveAt(i);
					}
					else
					{
						i++;
					}
				}
			}
			finally
			{
				FSharedResource.Done();
			}
		}

		/// <summary>
		/// Checks that the storage is open and the index is in range, then returns the cached
		/// certificate. A context made by RefreshSlotCertHandles has no certificate yet, so the
		/// first read loads it from the token through UpdateCertificate and caches it in the
		/// context.
		/// </summary>
		protected override TElX509Certificate GetCertificates(int Index)
		{
			if (!FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			if (Index < 0 || Index > FCtxList.Count - 1)
			{
				throw new ECertStorageError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
			}
			TElX509Certificate result = (FCtxList[Index] as TElPKCS11StgCtx).Cert;
			if (result == null)
			{
				result = UpdateCertificate(FCtxList[Index] as TElPKCS11StgCtx);
			}
			return result;
		}

		/// <summary>
		/// Counts every context, including ones whose certificate is not loaded yet; it does not
		/// check FOpened.
		/// </summary>
		protected override int GetCount()
		{
			return FCtxList.Count;
		}

		/// <summary>
		/// Maps a module callback to DoNotification. It finds the session whose Handle equals
		/// hSession by a linear scan, passes flag 1 when aEvent is 0 and flag 0 otherwise, and
		/// returns 1 when a handler sets AbortOperation. An unknown session handle returns 0 and
		/// raises no event.
		/// </summary>
		protected internal uint HandleNotification(uint hSession, uint aEvent)
		{
			uint result = 0;
			TElPKCS11SessionInfo SessionInfo = null;
			int i = FSessionList.Count - 1;
			int j = 0;
			if (j <= i)
			{
				// i becomes the list count, so the do-while visits j = 0 to Count-1 and stops at
				// the first match; an empty list skips the loop.
				i++;
				do
				{
					if (hSession == (FSessionList[j] as TElPKCS11SessionInfo).Handle)
					{
						SessionInfo = FSessionList[j] as TElPKCS11SessionInfo;
						break;
					}
					j++;
				}
				while (j != i);
			}
			if (SessionInfo != null)
			{
				bool AbortOperation = false;
				uint NotificationFlag = aEvent == 0 ? (uint)(1) : (uint)(0);
				DoNotification(SessionInfo, NotificationFlag, ref AbortOperation);
				if (AbortOperation)
					result = 1;
			}
			return result;
		}

		/// <summary>
		/// Being virtual, a subclass can replace this; the base version calls the handlers only
		/// when at least one is attached.
		/// </summary>
		protected internal virtual void DoNotification(TElPKCS11SessionInfo SessionInfo, uint NotificationFlag, ref bool AbortOperation)
		{
			if (FOnNotification != null)
				FOnNotification(this, SessionInfo, NotificationFlag, ref AbortOperation);
		}

		/// <summary>
		/// Reads one attribute in two calls. The first C_GetAttributeValue has a null pValue and
		/// only reports the length in ulValueLen. A buffer of that length is then allocated, pinned
		/// and passed to a second call that fills it. A zero length skips the second call. A
		/// failing first call is handed to PKCS11CheckError, and so is the result of the second
		/// call.
		/// </summary>
		protected internal byte[] GetObjectAttribute(uint hSession, uint hObject, uint Attribute)
		{
			TPKCS11Attribute Attribute_ = new TPKCS11Attribute();
			Attribute_._type = Attribute;
			Attribute_.ulValueLen = (uint)(0);
			Attribute_.pValue = IntPtr.Zero;
			uint ReturnCode = 0;
			byte[] GetObjectAttribute = null;
			ReturnCode = SBPKCS11Base.__Global.C_GetAttributeValue(FModule.HLib, hSession, hObject, ref Attribute_, 1);
			if (ReturnCode == 0)
			{
				SBUtils.__Global.SetLength(ref GetObjectAttribute, (int)(Attribute_.ulValueLen));
				if ((GetObjectAttribute != null ? GetObjectAttribute.Length : (int)(0)) > 0)
				{
					// Pinning stops the GC from moving the array while the native library writes
					// into it; finally frees the handle even if the call fails.
					GCHandle ByteArray = GCHandle.Alloc((object)(GetObjectAttribute), GCHandleType.Pinned);
					Attribute_.pValue = Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(GetObjectAttribute), 0);
					try
					{
						SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_GetAttributeValue(FModule.HLib, hSession, hObject, ref Attribute_, 1));
					}
					finally
					{
						ByteArray.Free();
					}
				}
			}
			else
				SBPKCS11Base.__Global.PKCS11CheckError(ReturnCode);
			return GetObjectAttribute;
		}

		/// <summary>
		/// Setting the same name does nothing. A different name closes an open storage first, so
		/// the sessions and the module of the old library are released before the name changes;
		/// Open must then be called again.
		/// </summary>
		protected internal void SetDLLName(string Value)
		{
			if (FDLLName != Value)
			{
				if (FOpened)
					Close();
				FDLLName = Value;
			}
		}

		/// <summary>
		/// Loads or reloads a context's certificate under the write lock and links its private key.
		/// The CKA_VALUE bytes are parsed into the certificate, then the certificate's CKA_ID and
		/// CKA_SUBJECT are read and a private key is searched for, first by subject and ID
		/// together, then by ID alone. A key that is found has its handle and the session handle
		/// stored in the certificate's KeyMaterial and in PKHandle, which Remove later uses.
		/// </summary>
		protected internal TElX509Certificate UpdateCertificate(TElPKCS11StgCtx Ctx)
		{
			TElX509Certificate result = null;
			FSharedResource.WaitToWrite();
			try
			{
				if (Ctx.Cert == null)
				{
					// Only a newly created certificate gets the suitable provider here; an
					// existing one keeps its provider.
					Ctx.Cert = new TElX509Certificate(null);
					Ctx.Cert.CryptoProvider = GetSuitableCryptoProvider();
				}
				byte[] Data = GetObjectAttribute(Ctx.Session.Handle, Ctx.Handle, CKA_VALUE);
				if ((Data != null ? Data.Length : (int)(0)) > 0)
				{
					Ctx.Cert.LoadFromBuffer(Data);
				}
				Ctx.Cert.BelongsTo = BT_PKCS11;
				Ctx.SetCertStorageName();
				Ctx.Cert.LoadKeyFromBuffer(SBUtils.__Global.EmptyBuffer);
				Data = GetObjectID(Ctx.Session.Handle, Ctx.Handle);
				byte[] Subject = GetObjectAttribute(Ctx.Session.Handle, Ctx.Handle, CKA_SUBJECT);
				// A certificate object without CKA_ID skips the key lookup entirely and ends up
				// with no key handle.
				if ((Data != null ? Data.Length : (int)(0)) > 0)
				{
					// The subject-plus-ID search is tried first; when it finds nothing, the search
					// by ID alone is used.
					uint hKey = GetObjectBySubjectID(Ctx.Session.Handle, CKO_PRIVATE_KEY, Subject, Data);
					if (hKey == 0)
						hKey = GetObjectByID(Ctx.Session.Handle, CKO_PRIVATE_KEY, Data);
					if (hKey != 0)
					{
						Ctx.Cert.KeyMaterial.KeyHandle = hKey;
						Ctx.Cert.KeyMaterial.SessionHandle = Ctx.Session.Handle;
						Ctx.PKHandle = hKey;
						try
						{
							Data = GetObjectAttribute(Ctx.Session.Handle, hKey, CKA_KEY_TYPE);
							// The key type is kept only when exactly four bytes come back; for
							// example, four zero bytes give 0, which is CKK_RSA.
							if ((Data != null ? Data.Length : (int)(0)) == 4)
							{
								Ctx.KeyType = (uint)(BitConverter.ToInt32(Data, 0));
							}
							Data = GetObjectAttribute(Ctx.Session.Handle, hKey, CKA_EXTRACTABLE);
						}
						catch (ECertStorageError E)
						{
							if ((E.ErrorCode != 106) && (E.ErrorCode != 17))
								throw;
						}
					}
				}
				result = Ctx.Cert;
			}
			finally
			{
				FSharedResource.Done();
			}
			return result;
		}

		/// <summary>
		/// Runs only once. When Disposing is true, it closes the storage, frees the consumer and
		/// both lists, frees gchSelf and suppresses finalization. base.Dispose runs in finally, so
		/// the base class is disposed even if Close or a free throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						Close();
						object obj = FPKCS11Consumer;
						SBUtils.__Global.FreeAndNil(ref obj);
						FPKCS11Consumer = obj as TElPKCS11ConsumerCertStorage;
						obj = FSessionList;
						SBUtils.__Global.FreeAndNil(ref obj);
						FSessionList = obj as ArrayList;
						obj = FCtxList;
						SBUtils.__Global.FreeAndNil(ref obj);
						FCtxList = obj as ArrayList;
						gchSelf.Free();
						GC.SuppressFinalize(this);
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}

		/// <summary>
		/// Creates the empty session and context lists, fills FUniqueID with 16 random bytes, holds
		/// a handle to itself and creates the consumer that slots are given. The storage starts
		/// closed; DLLName must be set and Open called before any session can be opened.
		/// </summary>
		public TElPKCS11CertStorage(Component Owner) : base(Owner)
		{
			FSessionList = new ArrayList();
			FCtxList = new ArrayList();
			SBUtils.__Global.SetLength(ref FUniqueID, 16);
			SBUtils.__Global.SBRndGenerate(ref FUniqueID, FUniqueID != null ? FUniqueID.Length : 0);
			gchSelf = GCHandle.Alloc(this);
			FPKCS11Consumer = new TElPKCS11ConsumerCertStorage();
			FPKCS11Consumer.FOwner = this;
		}

		public TElPKCS11CertStorage() : this(null)
		{
		}

		/// <summary>
		/// Requires an open storage with at least one session, and writes to session 0 with a key
		/// copy that is not exportable.
		/// </summary>
		public override void Add(TElX509Certificate X509Certificate, bool CopyPrivateKey = true)
		{
			if (!FOpened || FSessionCount == 0)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			Add(0, X509Certificate, CopyPrivateKey, false);
		}

		/// <summary>
		/// Writes a certificate, and optionally its private key, to the token of the chosen
		/// session, then registers a context for it. The private key object is created before the
		/// certificate object. Both carry the same label and CKA_ID, so UpdateCertificate can link
		/// them afterwards. The key is copied only when CopyPrivateKey is set and the certificate
		/// has an extractable private key.
		/// </summary>
		public void Add(int SessionIndex, TElX509Certificate X509Certificate, bool CopyPrivateKey = true, bool Exportable = false)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			if (SessionIndex < 0 || SessionIndex > FSessionList.Count - 1)
			{
				throw new ECertStorageError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
			}
			FSharedResource.WaitToWrite();
			try
			{
				TElPKCS11SessionInfo Session = FSessionList[SessionIndex] as TElPKCS11SessionInfo;
				// Single-byte boolean values for PKCS#11 attributes; the pinned T_ handle supplies
				// every true flag in both templates.
				byte boolTrue = (byte)(1);
				byte boolFalse = (byte)(0);
				byte bValue = boolFalse;
				TElX509Certificate cert = new TElX509Certificate(null);
				// Declared before the try so that the finally block can reach them.
				GCHandle C__ = default(GCHandle);
				GCHandle CertificateType_ = default(GCHandle);
				GCHandle T_ = default(GCHandle);
				GCHandle Label__ = default(GCHandle);
				GCHandle Subject_ = default(GCHandle);
				GCHandle Issuer_ = default(GCHandle);
				GCHandle SerialNumber_ = default(GCHandle);
				GCHandle ID_ = default(GCHandle);
				GCHandle certBuf_ = default(GCHandle);
				try
				{
					X509Certificate.Clone(cert, false);
					// Creation template for the certificate object. Each PKCS11AddAttribute call
					// appends an entry that holds only an address, so every value must stay pinned
					// until C_CreateObject returns.
					TPKCS11Attribute[] SearchTemplate = new TPKCS11Attribute[0];
					uint Certificate__ = CKO_CERTIFICATE;
					C__ = GCHandle.Alloc(Certificate__, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_CLASS, C__.AddrOfPinnedObject(), 4);
					uint CertificateType = CKC_X_509;
					CertificateType_ = GCHandle.Alloc(CertificateType, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_CERTIFICATE_TYPE, CertificateType_.AddrOfPinnedObject(), 4);
					T_ = GCHandle.Alloc(boolTrue, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_TOKEN, T_.AddrOfPinnedObject(), 1);
					// The same label goes on the key; for example, issuer common name "Root CA"
					// and subject common name "Signer" give "Root CA | Signer".
					string Label_ = cert.IssuerName.CommonName + " | " + cert.SubjectName.CommonName;
					byte[] Label = SBUtils.__Global.BytesOfString(Label_);
					Label__ = GCHandle.Alloc(Label, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_LABEL, Label__.AddrOfPinnedObject(), (uint)(Label != null ? Label.Length : (int)(0)));
					byte[] Subject = cert.WriteSubject();
					Subject_ = GCHandle.Alloc(Subject, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_SUBJECT, Subject_.AddrOfPinnedObject(), (uint)(Subject != null ? Subject.Length : (int)(0)));
					byte[] Issuer = cert.WriteIssuer();
					Issuer_ = GCHandle.Alloc(Issuer, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_ISSUER, Issuer_.AddrOfPinnedObject(), (uint)(Issuer != null ? Issuer.Length : (int)(0)));
					byte[] SerialNumber = cert.WriteSerialNumber();
					SerialNumber_ = GCHandle.Alloc(SerialNumber, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_SERIAL_NUMBER, SerialNumber_.AddrOfPinnedObject(), (uint)(SerialNumber != null ? SerialNumber.Length : (int)(0)));
					// CKA_ID comes from the subject key identifier extension when it is present,
					// otherwise from the SHA-1 hash of the certificate; either way the bytes go
					// through BinaryToString and BytesOfString before use.
					byte[] ID = cert.WriteExtensionSubjectKeyIdentifier();
					if ((ID != null ? ID.Length : (int)(0)) == 0)
					{
						TMessageDigest160 Digest = cert.GetHashSHA1();
						byte[] Digest_ = SBUtils.__Global.StructureToByteArray(Digest);
						ID = SBUtils.__Global.BytesOfString(SBUtils.__Global.BinaryToString(Digest_));
					}
					else
						ID = SBUtils.__Global.BytesOfString(SBUtils.__Global.BinaryToString(ID));
					ID_ = GCHandle.Alloc(ID, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_ID, ID_.AddrOfPinnedObject(), (uint)(ID != null ? ID.Length : (int)(0)));
					// SaveToBuffer is called twice: first with an empty buffer to get the length
					// in certLen, then with a buffer of that size to write the encoding.
					byte[] certBuf = null;
					SBUtils.__Global.SetLength(ref certBuf, 0);
					int certLen = 0;
					cert.SaveToBuffer(ref certBuf, ref certLen);
					SBUtils.__Global.SetLength(ref certBuf, certLen);
					cert.SaveToBuffer(ref certBuf, ref certLen);
					certBuf_ = GCHandle.Alloc(certBuf, GCHandleType.Pinned);
					SBPKCS11Base.__Global.PKCS11AddAttribute(ref SearchTemplate, CKA_VALUE, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(certBuf), 0), (uint)certLen);
					if (CopyPrivateKey && X509Certificate.PrivateKeyExists && X509Certificate.PrivateKeyExtractable)
					{
						TPKCS11Attribute[] KeyTemplate = new TPKCS11Attribute[0];
						uint Key__ = CKO_PRIVATE_KEY;
						GCHandle K__ = GCHandle.Alloc(Key__, GCHandleType.Pinned);
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_CLASS, K__.AddrOfPinnedObject(), 4);
						// Unknown algorithms default to CKK_RSA here, but the later switch creates
						// a key object only for RSA, DSA and DH.
						uint kType;
						switch (X509Certificate.PublicKeyAlgorithm)
						{
							case SB_CERT_ALGORITHM_ID_RSA:
								kType = CKK_RSA;
								break;
							case SB_CERT_ALGORITHM_ID_DSA:
								kType = CKK_DSA;
								break;
							case SB_CERT_ALGORITHM_ID_DH:
								kType = CKK_X9_42_DH;
								break;
							default:
								kType = CKK_RSA;
								break;
						}
						GCHandle K = GCHandle.Alloc(kType, GCHandleType.Pinned);
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_KEY_TYPE, K.AddrOfPinnedObject(), 4);
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_TOKEN, T_.AddrOfPinnedObject(), 1);
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_LABEL, Label__.AddrOfPinnedObject(), (uint)(Label != null ? Label.Length : (int)(0)));
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_ID, ID_.AddrOfPinnedObject(), (uint)(ID != null ? ID.Length : (int)(0)));
						// The key is marked sensitive unless it is exportable, and further down it
						// is also marked private.
						// The template also carries the same token flag, label and ID as the
						// certificate, so the key can later be matched to the certificate by
						// CKA_ID.
						bValue = Exportable ? boolFalse : boolTrue;
						GCHandle B = GCHandle.Alloc(bValue, GCHandleType.Pinned);
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_SENSITIVE, B.AddrOfPinnedObject(), 1);
						// Only RSA keys get CKA_DECRYPT, and only RSA and DSA keys get CKA_SIGN,
						// so a DH key carries neither flag.
						if (X509Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSA)
						{
							SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_DECRYPT, T_.AddrOfPinnedObject(), 1);
						}
						if (X509Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_RSA || X509Certificate.PublicKeyAlgorithm == SB_CERT_ALGORITHM_ID_DSA)
						{
							SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_SIGN, T_.AddrOfPinnedObject(), 1);
						}
						SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIVATE, T_.AddrOfPinnedObject(), 1);
						// Same two-call sizing as for the certificate: the first SaveKeyToBuffer
						// reports keyLen, and the second fills a buffer of that length.
						int keyLen = 0;
						byte[] keyBuf = null;
						SBUtils.__Global.SetLength(ref keyBuf, 0);
						X509Certificate.SaveKeyToBuffer(ref keyBuf, ref keyLen);
						SBUtils.__Global.SetLength(ref keyBuf, keyLen);
						X509Certificate.SaveKeyToBuffer(ref keyBuf, ref keyLen);
						// Receives the handle of the object created from KeyTemplate; it is not
						// stored, because UpdateCertificate finds the key again by ID.
						uint PublicKey = 0;
						try
						{
							switch (X509Certificate.PublicKeyAlgorithm)
							{
								case SB_CERT_ALGORITHM_ID_RSA:
									int modLen = 0, pubExpLen = 0, privExpLen = 0, p1Len = 0, p2Len = 0, ex1Len = 0, ex2Len = 0, coeffLen = 0;
									byte[] modBuffer = null, pubExpBuffer = null, privExpBuffer = null, p1Buffer = null, p2Buffer = null, ex1Buffer = null, ex2Buffer = null, coeffBuffer = null;
									// DecodePrivateKey runs twice, first to get each component
									// length and then with buffers of those sizes to fill them.
									// TruncateZeros then shortens each buffer, and the lengths are
									// recomputed from the resulting arrays so the attribute
									// lengths match them.
									SBRSA.__Global.DecodePrivateKey(keyBuf, ref modBuffer, ref modLen, ref pubExpBuffer, ref pubExpLen, ref privExpBuffer, ref privExpLen, ref p1Buffer, ref p1Len, ref p2Buffer, ref p2Len, ref ex1Buffer, ref ex1Len, ref ex2Buffer, ref ex2Len, ref coeffBuffer, ref coeffLen);
									SBUtils.__Global.SetLength(ref modBuffer, modLen);
									SBUtils.__Global.SetLength(ref pubExpBuffer, pubExpLen);
									SBUtils.__Global.SetLength(ref privExpBuffer, privExpLen);
									SBUtils.__Global.SetLength(ref p1Buffer, p1Len);
									SBUtils.__Global.SetLength(ref p2Buffer, p2Len);
									SBUtils.__Global.SetLength(ref ex1Buffer, ex1Len);
									SBUtils.__Global.SetLength(ref ex2Buffer, ex2Len);
									SBUtils.__Global.SetLength(ref coeffBuffer, coeffLen);
									SBRSA.__Global.DecodePrivateKey(keyBuf, ref modBuffer, ref modLen, ref pubExpBuffer, ref pubExpLen, ref privExpBuffer, ref privExpLen, ref p1Buffer, ref p1Len, ref p2Buffer, ref p2Len, ref ex1Buffer, ref ex1Len, ref ex2Buffer, ref ex2Len, ref coeffBuffer, ref coeffLen);
									modBuffer = __Global.TruncateZeros(modBuffer, modLen);
									pubExpBuffer = __Global.TruncateZeros(pubExpBuffer, pubExpLen);
									privExpBuffer = __Global.TruncateZeros(privExpBuffer, privExpLen);
									p1Buffer = __Global.TruncateZeros(p1Buffer, p1Len);
									p2Buffer = __Global.TruncateZeros(p2Buffer, p2Len);
									ex1Buffer = __Global.TruncateZeros(ex1Buffer, ex1Len);
									ex2Buffer = __Global.TruncateZeros(ex2Buffer, ex2Len);
									coeffBuffer = __Global.TruncateZeros(coeffBuffer, coeffLen);
									modLen = modBuffer != null ? modBuffer.Length : (int)(0);
									pubExpLen = pubExpBuffer != null ? pubExpBuffer.Length : (int)(0);
									privExpLen = privExpBuffer != null ? privExpBuffer.Length : (int)(0);
									p1Len = p1Buffer != null ? p1Buffer.Length : (int)(0);
									p2Len = p2Buffer != null ? p2Buffer.Length : (int)(0);
									ex1Len = ex1Buffer != null ? ex1Buffer.Length : (int)(0);
									ex2Len = ex2Buffer != null ? ex2Buffer.Length : (int)(0);
									coeffLen = coeffBuffer != null ? coeffBuffer.Length : (int)(0);
									// Every component stays pinned until C_CreateObject returns,
									// because the template holds only their addresses.
									GCHandle modBuffer_ = GCHandle.Alloc(modBuffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_MODULUS, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(modBuffer), 0), (uint)modLen);
									GCHandle pubExpBuffer_ = GCHandle.Alloc(pubExpBuffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PUBLIC_EXPONENT, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(pubExpBuffer), 0), (uint)pubExpLen);
									GCHandle privExpBuffer_ = GCHandle.Alloc(privExpBuffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIVATE_EXPONENT, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(privExpBuffer), 0), (uint)privExpLen);
									GCHandle part1Buffer_ = GCHandle.Alloc(p1Buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIME_1, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(p1Buffer), 0), (uint)p1Len);
									GCHandle part2Buffer_ = GCHandle.Alloc(p2Buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIME_2, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(p2Buffer), 0), (uint)p2Len);
									GCHandle exp1Buffer_ = GCHandle.Alloc(ex1Buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_EXPONENT_1, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(ex1Buffer), 0), (uint)ex1Len);
									GCHandle exp2Buffer_ = GCHandle.Alloc(ex2Buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_EXPONENT_2, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(ex2Buffer), 0), (uint)ex2Len);
									GCHandle coeffBuffer_ = GCHandle.Alloc(coeffBuffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_COEFFICIENT, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(coeffBuffer), 0), (uint)coeffLen);
									// The template array is itself pinned and passed by address
									// together with its entry count.
									GCHandle t5_ = GCHandle.Alloc(KeyTemplate, GCHandleType.Pinned);
									try
									{
										SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_CreateObject(FModule.HLib, Session.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(KeyTemplate), 0), (uint)(KeyTemplate != null ? KeyTemplate.Length : (int)(0)), ref PublicKey));
									}
									finally
									{
										t5_.Free();
										modBuffer_.Free();
										pubExpBuffer_.Free();
										privExpBuffer_.Free();
										part1Buffer_.Free();
										part2Buffer_.Free();
										exp1Buffer_.Free();
										exp2Buffer_.Free();
										coeffBuffer_.Free();
									}
									break;
								case SB_CERT_ALGORITHM_ID_DSA:
									int p_len = 0, q_len = 0, g_len = 0, y_len = 0, x_len = 0;
									byte[] p_buffer = null, q_buffer = null, g_buffer = null, y_buffer = null, x_buffer = null;
									SBDSA.__Global.DecodePrivateKey(keyBuf, p_buffer, ref p_len, ref q_buffer, ref q_len, ref g_buffer, ref g_len, ref y_buffer, ref y_len, ref x_buffer, ref x_len);
									SBUtils.__Global.SetLength(ref p_buffer, p_len);
									SBUtils.__Global.SetLength(ref q_buffer, q_len);
									SBUtils.__Global.SetLength(ref g_buffer, g_len);
									SBUtils.__Global.SetLength(ref y_buffer, y_len);
									// x is brought up to at least 20 bytes. The buffer is sized
									// x_len + x_pad, the decode writes x_len bytes at its start,
									// and Move shifts them right by x_pad. For x_len 19, x_pad is
									// 1, the buffer is 20 bytes and the value sits in bytes 1 to
									// 19, leaving byte 0 as padding. Values of 20 bytes or more
									// are not padded.
									int x_pad;
									if (x_len < 20)
									{
										x_pad = 20 - x_len;
									}
									else
									{
										x_pad = 0;
									}
									SBUtils.__Global.SetLength(ref x_buffer, x_len + x_pad);
									SBDSA.__Global.DecodePrivateKey(keyBuf, p_buffer, ref p_len, ref q_buffer, ref q_len, ref g_buffer, ref g_len, ref y_buffer, ref y_len, ref x_buffer, ref x_len);
									SBUtils.__Global.Move(x_buffer, 0, x_buffer, x_pad, x_len);
									SBUtils.__Global.FillChar(x_buffer, x_pad, (byte)(0), 0);
									GCHandle p_buffer_ = GCHandle.Alloc(p_buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIME, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(p_buffer), 0), (uint)p_len);
									GCHandle q_buffer_ = GCHandle.Alloc(q_buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_SUBPRIME, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(q_buffer), 0), (uint)q_len);
									GCHandle g_buffer_ = GCHandle.Alloc(g_buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_BASE, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(g_buffer), 0), (uint)g_len);
									GCHandle x_buffer_ = GCHandle.Alloc(x_buffer, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_VALUE, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(x_buffer), 0), (uint)(x_len + x_pad));
									GCHandle t4_ = GCHandle.Alloc(KeyTemplate, GCHandleType.Pinned);
									try
									{
										SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_CreateObject(FModule.HLib, Session.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(KeyTemplate), 0), (uint)(KeyTemplate != null ? KeyTemplate.Length : (int)(0)), ref PublicKey));
									}
									finally
									{
										t4_.Free();
										p_buffer_.Free();
										q_buffer_.Free();
										g_buffer_.Free();
										x_buffer_.Free();
									}
									break;
								// For DH, p and g come from the certificate through GetDHParams
								// with the same two-call sizing, and CKA_VALUE is the whole saved
								// key buffer.
								case SB_CERT_ALGORITHM_ID_DH:
									int p_len1 = 0, g_len1 = 0, y_len1 = 0;
									byte[] p_buffer1 = null, g_buffer1 = null, y_buffer1 = null;
									X509Certificate.GetDHParams(ref p_buffer1, ref p_len1, ref g_buffer1, ref g_len1, ref y_buffer1, ref y_len1);
									SBUtils.__Global.SetLength(ref p_buffer1, p_len1);
									SBUtils.__Global.SetLength(ref g_buffer1, g_len1);
									SBUtils.__Global.SetLength(ref y_buffer1, y_len1);
									X509Certificate.GetDHParams(ref p_buffer1, ref p_len1, ref g_buffer1, ref g_len1, ref y_buffer1, ref y_len1);
									GCHandle p_buffer1_ = GCHandle.Alloc(p_buffer1, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_PRIME, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(p_buffer1), 0), (uint)p_len1);
									GCHandle g_buffer1_ = GCHandle.Alloc(g_buffer1, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_BASE, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(g_buffer1), 0), (uint)g_len1);
									GCHandle keyBuf_ = GCHandle.Alloc(keyBuf, GCHandleType.Pinned);
									SBPKCS11Base.__Global.PKCS11AddAttribute(ref KeyTemplate, CKA_VALUE, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(keyBuf), 0), (uint)keyLen);
									GCHandle t3_ = GCHandle.Alloc(KeyTemplate, GCHandleType.Pinned);
									try
									{
										SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_CreateObject(FModule.HLib, Session.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(KeyTemplate), 0), (uint)(KeyTemplate != null ? KeyTemplate.Length : (int)(0)), ref PublicKey));
									}
									finally
									{
										t3_.Free();
										p_buffer1_.Free();
										g_buffer1_.Free();
										keyBuf_.Free();
									}
									break;
							}
						}
						finally
						{
							// Frees only the key-specific pins; T_, Label__ and ID_ are shared
							// with the certificate template and are freed in the outer finally.
							K__.Free();
							K.Free();
							B.Free();
						}
					}
					// The certificate object is created after any key object, from the template
					// built above.
					GCHandle t2_ = GCHandle.Alloc(SearchTemplate, GCHandleType.Pinned);
					uint hObject = 0;
					try
					{
						SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_CreateObject(FModule.HLib, Session.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(SearchTemplate), 0), (uint)(SearchTemplate != null ? SearchTemplate.Length : (int)(0)), ref hObject));
					}
					finally
					{
						t2_.Free();
					}
					// The context gets its own clone of the caller's certificate. If filling it or
					// adding it fails, the context is freed and the error rethrown.
					// UpdateCertificate then rereads the certificate from the token and links the
					// key just written by CKA_ID.
					TElPKCS11StgCtx Pkcs11Ctx = new TElPKCS11StgCtx();
					try
					{
						Pkcs11Ctx.SlotInfo = Session.Slot;
						Pkcs11Ctx.Session = Session;
						Pkcs11Ctx.Handle = hObject;
						Pkcs11Ctx.Cert = new TElX509Certificate(null);
						X509Certificate.Clone(Pkcs11Ctx.Cert, true);
						Pkcs11Ctx.Cert.CryptoProvider = GetSuitableCryptoProvider();
						Pkcs11Ctx.Cert.BelongsTo = BT_PKCS11;
						Pkcs11Ctx.SetCertStorageName();
						FCtxList.Add(Pkcs11Ctx);
					}
					catch
					{
						object t4 = Pkcs11Ctx;
						SBUtils.__Global.FreeAndNil(ref t4);
						Pkcs11Ctx = t4 as TElPKCS11StgCtx;
						throw;
					}
					UpdateCertificate(Pkcs11Ctx);
				}
				finally
				{
					C__.Free();
					CertificateType_.Free();
					T_.Free();
					Label__.Free();
					Subject_.Free();
					Issuer_.Free();
					SerialNumber_.Free();
					ID_.Free();
					certBuf_.Free();
					// The working copy made at the start is released here, whether or not the
					// writes succeeded.
					object obj = cert;
					SBUtils.__Global.FreeAndNil(ref obj);
					cert = obj as TElX509Certificate;
				}
			}
			finally
			{
				FSharedResource.Done();
			}
		}

		/// <summary>
		/// On an open storage, closes the sessions while ignoring any error from doing so, then
		/// unloads the module and marks the storage closed; on a closed storage it does nothing.
		/// Open can be called again afterwards.
		/// </summary>
		public void Close()
		{
			if (FOpened)
			{
				try
				{
					if (FSessionCount > 0)
						CloseAllSessions(null);
				}
				catch
				{
				}
				SBPKCS11Base.__Global.ModuleList.UnloadModule(FModule);
				FModule = null;
				FOpened = false;
			}
		}

		/// <summary>
		/// Logs out of and closes each session on SlotInfo, or every session when SlotInfo is null.
		/// Errors from logout and close are swallowed so the loop goes on to the next session. The
		/// index does not advance after a close, because CloseSession removes the session and the
		/// next one moves into its place.
		/// </summary>
		public void CloseAllSessions(TElPKCS11SlotInfo SlotInfo)
		{
			int i = 0;
			FSharedResource.WaitToWrite();
			try
			{
				while (true)
				{
					if (i >= FSessionList.Count)
						break;
					if (SlotInfo != null ? (object)(FSessionList[i] as TElPKCS11SessionInfo).Slot == (object)SlotInfo : true)
					{
						try
						{
							TElPKCS11SessionInfo SessionInfo = FSessionList[i] as TElPKCS11SessionInfo;
							try
							{
								SessionInfo.Logout();
							}
							catch
							{
							}
							CloseSession(i);
						}
						catch
						{
						}
					}
					else
					{
						i++;
					}
				}
			}
			finally
			{
				FSharedResource.Done();
			}
		}

		/// <summary>
		/// Does nothing when already open. Otherwise it requires a library name, loads the module
		/// through the shared module list and passes the same path to the suitable crypto provider
		/// as its DLL path property. Sessions must then be opened with OpenSession.
		/// </summary>
		public void Open()
		{
			SBUtils.__Global.CheckLicenseKey();
			if (FOpened)
				return;
			if ((FDLLName != null ? FDLLName.Length : (int)(0)) == 0)
			{
				throw new ECertStorageError("No PKCS#11 provider DLL has been specified");
			}
			FModule = SBPKCS11Base.__Global.ModuleList.LoadModule(FDLLName);
			GetSuitableCryptoProvider().SetProviderProp((byte[])SBCryptoProv.__Global.SB_PROVPROP_DLL_PATH, SBUtils.__Global.BytesOfString(FDLLName));
			FOpened = true;
		}

		/// <summary>
		/// Order matters: the consumer is removed and the session's certificate contexts are
		/// cleared before the session leaves the list and the module closes it, so no context is
		/// left pointing at a closed session. The count drops in finally, keeping it in step with
		/// the list even when closing fails.
		/// </summary>
		public void CloseSession(int SessionIndex)
		{
			if (!FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			if (SessionIndex < 0 || SessionIndex > FSessionList.Count - 1)
			{
				throw new ECertStorageError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
			}
			FSharedResource.WaitToWrite();
			try
			{
				TElPKCS11SessionInfo SessionInfo = FSessionList[SessionIndex] as TElPKCS11SessionInfo;
				SessionInfo.Slot.RemoveConsumer(FPKCS11Consumer);
				ClearCerts(SessionInfo);
				FSessionList.Remove(SessionInfo);
				try
				{
					FModule.CloseSession(SessionInfo);
				}
				finally
				{
					FSessionCount--;
				}
			}
			finally
			{
				FSharedResource.Done();
			}
		}

		/// <summary>
		/// Returns the handle of the first object with the given class and CKA_ID, or 0. The search
		/// asks for at least one result and is finalized whenever init succeeded. A C_FindObjects
		/// error also gives 0, while an init error other than the two attribute-invalid codes goes
		/// to PKCS11CheckError.
		/// </summary>
		public uint GetObjectByID(uint hSession, uint ObjectClass, byte[] ID)
		{
			uint result = 0;
			TPKCS11Attribute[] SearchTemplate = new TPKCS11Attribute[2];
			SearchTemplate[0]._type = CKA_CLASS;
			SearchTemplate[0].ulValueLen = 4;
			GCHandle ObjectClass_ = GCHandle.Alloc(ObjectClass, GCHandleType.Pinned);
			SearchTemplate[0].pValue = ObjectClass_.AddrOfPinnedObject();
			SearchTemplate[1]._type = CKA_ID;
			SearchTemplate[1].ulValueLen = (uint)(ID != null ? ID.Length : (int)(0));
			GCHandle ID_ = GCHandle.Alloc(ID, GCHandleType.Pinned);
			SearchTemplate[1].pValue = Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(ID), 0);
			GCHandle t2_ = GCHandle.Alloc(SearchTemplate, GCHandleType.Pinned);
			uint ReturnCode = 0;
			try
			{
				ReturnCode = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, hSession, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(SearchTemplate), 0), (uint)(SearchTemplate != null ? SearchTemplate.Length : (int)(0)));
			}
			finally
			{
				ObjectClass_.Free();
				ID_.Free();
				t2_.Free();
			}
			if (ReturnCode == 0)
			{
				uint hObject = 0;
				uint Count = 0;
				ReturnCode = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, hSession, ref hObject, 1, ref Count);
				// No match and a failing C_FindObjects both give 0, the same value callers read as
				// "not found".
				if (ReturnCode == 0 ? Count != 0 : false)
					result = hObject;
				else
					result = 0;
				SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, hSession);
				return result;
			}
			else if (ReturnCode != CKR_ATTRIBUTE_TYPE_INVALID && ReturnCode != CKR_ATTRIBUTE_VALUE_INVALID)
			{
				SBPKCS11Base.__Global.PKCS11CheckError(ReturnCode);
			}
			return 0;
		}

		/// <summary>
		/// Same search as GetObjectByID with CKA_SUBJECT added as a third condition, so an object
		/// matches only when its class, ID and subject all equal the given values.
		/// </summary>
		public uint GetObjectBySubjectID(uint hSession, uint ObjectClass, byte[] Subject, byte[] ID)
		{
			uint result = 0;
			TPKCS11Attribute[] SearchTemplate = new TPKCS11Attribute[3];
			SearchTemplate[0]._type = CKA_CLASS;
			SearchTemplate[0].ulValueLen = 4;
			GCHandle ObjectClass_ = GCHandle.Alloc(ObjectClass, GCHandleType.Pinned);
			SearchTemplate[0].pValue = ObjectClass_.AddrOfPinnedObject();
			SearchTemplate[1]._type = CKA_ID;
			SearchTemplate[1].ulValueLen = (uint)(ID != null ? ID.Length : (int)(0));
			GCHandle ID_ = GCHandle.Alloc(ID, GCHandleType.Pinned);
			SearchTemplate[1].pValue = Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(ID), 0);
			SearchTemplate[2]._type = CKA_SUBJECT;
			SearchTemplate[2].ulValueLen = (uint)(Subject != null ? Subject.Length : (int)(0));
			GCHandle Subject_ = GCHandle.Alloc(Subject, GCHandleType.Pinned);
			SearchTemplate[2].pValue = Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(Subject), 0);
			GCHandle t1_ = GCHandle.Alloc(SearchTemplate, GCHandleType.Pinned);
			uint ReturnCode = 0;
			try
			{
				ReturnCode = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, hSession, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(SearchTemplate), 0), (uint)(SearchTemplate != null ? SearchTemplate.Length : (int)(0)));
			}
			finally
			{
				ObjectClass_.Free();
				ID_.Free();
				Subject_.Free();
				t1_.Free();
			}
			if (ReturnCode == 0)
			{
				uint hObject = 0;
				uint Count = 0;
				ReturnCode = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, hSession, ref hObject, 1, ref Count);
				if (ReturnCode == 0 ? Count != 0 : false)
					result = hObject;
				else
					result = 0;
				SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, hSession);
				return result;
			}
			else if (ReturnCode != CKR_ATTRIBUTE_TYPE_INVALID && ReturnCode != CKR_ATTRIBUTE_VALUE_INVALID)
			{
				SBPKCS11Base.__Global.PKCS11CheckError(ReturnCode);
			}
			return 0;
		}

		/// <summary>
		/// Reads CKA_ID through the two-call GetObjectAttribute, so an object without an ID gives
		/// an empty result.
		/// </summary>
		public byte[] GetObjectID(uint hSession, uint hObject)
		{
			return GetObjectAttribute(hSession, hObject, CKA_ID);
		}

		/// <summary>
		/// Opens a session on the given slot. A returned session is added to the list, counted and
		/// its slot gets the consumer, then its certificates are listed. If the module returns
		/// null, IndexOf gives -1 and RefreshSlotCertHandles raises "Index out of bounds".
		/// </summary>
		public TElPKCS11SessionInfo OpenSession(int SlotIndex, bool ReadOnly)
		{
			if (!FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			TElPKCS11SessionInfo Session = FModule.OpenSession(SlotIndex, ReadOnly, FPKCS11Consumer);
			if (Session != null)
			{
				FSessionList.Add(Session);
				FSessionCount++;
				Session.Slot.AddConsumer(FPKCS11Consumer);
			}
			RefreshSlotCertHandles(FSessionList.IndexOf(Session));
			return Session;
		}

		/// <summary>
		/// Appends one context per X.509 certificate object visible in the session, with the
		/// certificate left null so it loads on first read. Handles come in batches of up to 16.
		/// The loop stops on an error, on an empty batch or on a batch shorter than 16; for
		/// example, 20 certificates give batches of 16 and 4. Contexts already in the list are
		/// kept.
		/// </summary>
		public void RefreshSlotCertHandles(int SessionIndex)
		{
			uint Found = default(uint);
			TPKCS11Attribute[] SearchTemplate = new TPKCS11Attribute[2];
			uint[] Handles = new uint[16];
			if (!FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", -1, 0);
			}
			if (SessionIndex < 0 || SessionIndex > FSessionList.Count - 1)
			{
				throw new ECertStorageError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
			}
			TElPKCS11SessionInfo SessionInfo = FSessionList[SessionIndex] as TElPKCS11SessionInfo;
			uint objectClass = CKO_CERTIFICATE;
			uint certType = CKC_X_509;
			SearchTemplate[0]._type = CKA_CLASS;
			SearchTemplate[0].ulValueLen = 4;
			GCHandle objectClass_ = GCHandle.Alloc(objectClass, GCHandleType.Pinned);
			SearchTemplate[0].pValue = objectClass_.AddrOfPinnedObject();
			SearchTemplate[1]._type = CKA_CERTIFICATE_TYPE;
			SearchTemplate[1].ulValueLen = 4;
			GCHandle certType_ = GCHandle.Alloc(certType, GCHandleType.Pinned);
			SearchTemplate[1].pValue = certType_.AddrOfPinnedObject();
			GCHandle t1_ = GCHandle.Alloc(SearchTemplate, GCHandleType.Pinned);
			uint ReturnCode = 0;
			try
			{
				ReturnCode = SBPKCS11Base.__Global.C_FindObjectsInit(FModule.HLib, SessionInfo.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(SearchTemplate), 0), 2);
			}
			finally
			{
				t1_.Free();
				objectClass_.Free();
				certType_.Free();
			}
			if (ReturnCode == 0)
			{
				while (true)
				{
					// Handles stays pinned only during each C_FindObjects call, which writes up to
					// 16 handles into it.
					GCHandle t0_ = GCHandle.Alloc(Handles, GCHandleType.Pinned);
					try
					{
						ReturnCode = SBPKCS11Base.__Global.C_FindObjects(FModule.HLib, SessionInfo.Handle, Marshal.UnsafeAddrOfPinnedArrayElement((Array)(object)(Handles), 0), 16, ref Found);
					}
					finally
					{
						t0_.Free();
					}
					if (!(ReturnCode == 0 && Found != 0))
						break;
					for (int i = 0, stop = (int)(Found) - 1; i <= stop; i++)
					{
						TElPKCS11StgCtx Ctx = new TElPKCS11StgCtx();
						Ctx.SlotInfo = SessionInfo.Slot;
						Ctx.Session = SessionInfo;
						Ctx.Handle = Handles[i];
						Ctx.Cert = null;
						FCtxList.Add(Ctx);
					}
					if (Found < 16)
						break;
				}
				SBPKCS11Base.__Global.C_FindObjectsFinal(FModule.HLib, SessionInfo.Handle);
			}
			else if (ReturnCode != CKR_ATTRIBUTE_TYPE_INVALID && ReturnCode != CKR_ATTRIBUTE_VALUE_INVALID)
			{
				SBPKCS11Base.__Global.PKCS11CheckError(ReturnCode);
			}
		}

		/// <summary>
		/// Destroys the certificate's token objects and drops its context. The linked private key
		/// goes first, if there is one. Next goes any public key with the same CKA_ID; its destroy
		/// result is not checked. The certificate object goes last. Only after these calls is the
		/// context removed from the list and disposed.
		/// </summary>
		public override void Remove(int Index)
		{
			if (!this.FOpened)
			{
				throw new ECertStorageError("PKCS#11 storage is not opened", - 1, 0);
			}
			if (Index < 0 || (Index > FCtxList.Count - 1))
			{
				throw new ECertStorageError("Index out of bounds", Marshal.GetLastWin32Error(), 0);
			}
			FSharedResource.WaitToWrite();
			try
			{
				TElPKCS11StgCtx Ctx = FCtxList[Index] as TElPKCS11StgCtx;
				if (Ctx.PKHandle != 0)
				{
					SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_DestroyObject(this.FModule.HLib, Ctx.Session.Handle, Ctx.PKHandle));
				}
				uint pubKey = GetObjectByID(Ctx.Session.Handle, CKO_PUBLIC_KEY, GetObjectID(Ctx.Session.Handle, Ctx.Handle));
				if (pubKey != 0)
				{
					SBPKCS11Base.__Global.C_DestroyObject(this.FModule.HLib, Ctx.Session.Handle, pubKey);
				}
				SBPKCS11Base.__Global.PKCS11CheckError(SBPKCS11Base.__Global.C_DestroyObject(this.FModule.HLib, Ctx.Session.Handle, Ctx.Handle));
				FCtxList.Remove(Ctx);
				Ctx.Dispose();
			}
			finally
			{
				FSharedResource.Done();
			}
		}

		/// <summary>
		/// Returns the shared metaclass instance for this storage type.
		/// </summary>
		public override TElCustomCertStorage.MetaClass GetMetaClass()
		{
			return TElPKCS11CertStorage.MetaClass.instance;
		}

		/// <summary>
		/// Single metaclass instance, created in the static constructor, that reports the actual
		/// type and makes new storages with or without an owner.
		/// </summary>
		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		public class MetaClass : TElCustomCertStorage.MetaClass
		{
			internal static readonly TElPKCS11CertStorage.MetaClass instance;

			protected internal MetaClass()
			{
			}

			public static TElPKCS11CertStorage.MetaClass Instance
			{
				get
				{
					return instance;
				}
			}

			static MetaClass()
			{
				instance = new TElPKCS11CertStorage.MetaClass();
			}

			public override Type ActualType
			{
				get
				{
					return typeof(TElPKCS11CertStorage);
				}
			}

			public object @new()
			{
				return new TElPKCS11CertStorage();
			}

			public object @new(Component Owner)
			{
				return new TElPKCS11CertStorage(Owner);
			}
		}

		/// <summary>
		/// Read-only access through GetCertificates; reading an entry that is not loaded yet reads
		/// it from the token.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Certificates")]
		public TElX509Certificate this[int Index]
		{
			get
			{
				return GetCertificates(Index);
			}
		}

		/// <summary>
		/// Counts certificate contexts, including ones not yet loaded.
		/// </summary>
		public int Count
		{
			get
			{
				return GetCount();
			}
		}

		/// <summary>
		/// Returns the internal array itself, so changes made by a caller affect the stored ID.
		/// </summary>
		public byte[] UniqueID
		{
			get
			{
				return FUniqueID;
			}
		}

		/// <summary>
		/// Null while the storage is closed.
		/// </summary>
		public TElPKCS11Module Module
		{
			get
			{
				return FModule;
			}
		}

		/// <summary>
		/// Setting a different name closes an open storage.
		/// </summary>
		public string DLLName
		{
			get
			{
				return FDLLName;
			}
			set
			{
				SetDLLName(value);
			}
		}

		/// <summary>
		/// The getter returns only the explicitly set provider; when it is null, certificates get
		/// GetSuitableCryptoProvider's fallback.
		/// </summary>
		public TElCustomCryptoProvider CryptoProvider
		{
			get
			{
				return FCryptoProvider;
			}
			set
			{
				SetCryptoProvider(value);
			}
		}

		/// <summary>
		/// Handlers are combined into one delegate; DoNotification invokes them when
		/// HandleNotification matches a session.
		/// </summary>
		public event TElPKCSNotifyEvent OnNotification
		{
			add
			{
				FOnNotification = Delegate.Combine(FOnNotification, value) as TElPKCSNotifyEvent;
			}

			remove
			{
				FOnNotification = Delegate.Remove(FOnNotification, value) as TElPKCSNotifyEvent;
			}
		}
	}
}

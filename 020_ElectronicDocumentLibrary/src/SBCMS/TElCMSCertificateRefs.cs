/*
 * Serializes a list of signer identifiers as a CMS property value and parses that value back.
 * GetObjectID supplies the property's OID, and GetValue and SetValue convert between the in-memory
 * list FList and an ASN.1 SEQUENCE. Each element of that SEQUENCE is one identifier's own saved
 * encoding. Add, Remove and Clear edit FList directly, the CertIDs indexer and CertIDCount read
 * it, and Dispose clears and frees it. Saving and loading both set each entry's
 * SignerIdentifierType to sitOtherCertID before the entry is written or read.
 */
using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using Org.Mentalis.Security.Cryptography;
using Org.Mentalis.Security.Certificates;
using SBAppleSystemProv;
using QUABELIO;
using SBASN1Tree;
using SBAuthorityKeyIdentifier;
using SBBigIntegerMath;
using SBCAdES;
using SBCertValidation;
using SBCMS;
using SBConstants;
using SBCRLStorage;
using SBCustomCertStorage;
using SBDateTime;
using SBDHDigestPKI;
using SBDigestPKI;
using SBDSAPKI;
using SBECCPKI;
using SBEncryptedCMS;
using SBFortezzaConstants;
using SBFortezzaKeys;
using SBFortezzaProv;
using SBLDAPUtils;
using SBMSTrustProv;
using SBNCryptProv;
using SBOCSPClient;
using SBOID;
using SBPFX;
using SBPKCS10;
using SBPKCS15;
using SBPKCS7;
using SBPKCS8;
using SBPKCS9;
using SBPKIAsync;
using SBPrivateKeyAlgorithms;
using SBRandom;
using SBRC2;
using SBRSA;
using SBRSAPKI;
using SBSHA;
using SBSMIME;
using SBSMIMECrypto;
using SBSMIMEUtils;
using SBStrUtils;
using SBSubjectKeyIdentifier;
using SBTimestampingClient;
using SBTimestampRequest;
using SBTimestampResponse;
using SBTree;
using SBUtils;
using SBWindowsCryptoProv;
using SBX509;
using SBX509Custom;
using SBX509Extensions;
using SBX509Ex;
using SBX509KeyUsage;
using SBXMLBinAlg;
using SBXMLDefs;
using SBXMLEnc;
using SBXMLSec;
using SBUnicode;
using SBCryptoProv;
using SBMD5;
using SBHashFunction;
using SBMath;
using SBSS;
using SBCrypto;
using SBDH;
using SBDSA;
using SBElgamal;
using SBECC;
using SBCES;
using SBHMAC;
using SBPEM;
using SBPGP;
using static SBUtils.__Global;
using static SBConstants.__Global;
using static QUABELIO.__Global;


namespace SBCMS
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	#pragma warning disable 1591
	
	public class TElCMSCertificateRefs : TElCMSProperty
	{
		
		/// <summary>
		/// Holds the TElCMSSignerIdentifier objects created by Add or SetValue; the positions are
		/// the indices returned by Add, and they shift down after a Remove.
		/// </summary>
		protected internal ArrayList FList;
		
		protected internal override byte[] GetObjectID()
		{
			
			return (byte[])SB_OID_CERTIFICATE_REFS;
		}
		
		protected internal override byte[] GetValue()
		{
			byte[] result = default(byte[]);
			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			try
			{
				Tag.TagId = SB_ASN1_SEQUENCE;
				// This is a loop from 0 to count-1 that is skipped when the list is empty, which
				// leaves an empty SEQUENCE; with 3 entries i becomes 3 and indices 0, 1 and 2 are
				// written.
				int i = GetCertIDCount() - 1;
				int i2 = 0;
				if (i2 <= i)
				{
					i++;
					do
					{
						TElASN1SimpleTag subTag = Tag.GetField(Tag.AddField(false)) as TElASN1SimpleTag;
						// Save already yields a complete encoded element, so header writing is
						// turned off and those bytes go into the sequence as they are, with no
						// second tag around them.
						subTag.WriteHeader = false;
						// The type is set on the stored entry itself, so calling GetValue also
						// changes that entry's SignerIdentifierType.
						GetCertIDs(i2).SignerIdentifierType = TSBCMSSignerIdentifierType.sitOtherCertID;
						subTag.Content = GetCertIDs(i2).Save();
						i2++;
					}
					while (i2 != i);
				}
				// Two-pass save: the first call, made with an empty buffer, reports the needed
				// size in Len, the buffer is sized to that, the second call writes into it, and
				// the last SetLength trims the buffer to the length actually written.
				int Len = 0;
				Tag.SaveToBuffer(ref result, ref Len);
				SetLength(ref result, Len);
				Tag.SaveToBuffer(ref result, ref Len);
				SetLength(ref result, Len);
			}
			finally
			{
				object TagObject = Tag;
				FreeAndNil(ref TagObject);
				Tag = TagObject as TElASN1ConstrainedTag;
			}
			return result;
		}
		
		protected internal override void SetValue(byte[] Value)
		{
			// Existing entries are dropped first, so an input that fails to parse still leaves the
			// list empty.
			Clear();
			byte[] result = default(byte[]);
			TElASN1ConstrainedTag rootTag = new TElASN1ConstrainedTag();
			try
			{
				
				if (!rootTag.LoadFromBuffer(Value))
				{
					throw new EElCMSError("Invalid certificate references");
				}
				// The input must be exactly one top-level SEQUENCE; unparsable bytes or any other
				// shape raise EElCMSError.
				if ((rootTag.Count != 1) || (!rootTag.GetField(0).CheckType(SB_ASN1_SEQUENCE, true)))
				{
					throw new EElCMSError("Invalid certificate references");
				}
				TElASN1ConstrainedTag seqTag = rootTag.GetField(0) as TElASN1ConstrainedTag;
				int i = seqTag.Count - 1;
				int i2 = 0;
				if (i2 <= i)
				{
					i++;
					do
					{
						int Len = 0;
						// Each element is re-serialized with the same size-then-write pattern so
						// that Load gets it as a standalone encoding.
						seqTag.GetField(i2).SaveToBuffer(ref result, ref Len);
						SetLength(ref result, Len);
						seqTag.GetField(i2).SaveToBuffer(ref result, ref Len);
						SetLength(ref result, Len);
						int index = Add();
						try
						{
							
							this[index].SignerIdentifierType = TSBCMSSignerIdentifierType.sitOtherCertID;
							this[index].Load(result);
						}
						catch
						{
							// An element that fails to load is removed and skipped without
							// raising, so CertIDCount can end up smaller than the number of
							// elements in the input.
							Remove(index);
						}
						i2++;
					}
					while (i2 != i);
				}
			}
			finally
			{
				object TagObject = rootTag;
				FreeAndNil(ref TagObject);
				rootTag = TagObject as TElASN1ConstrainedTag;
			}
		}
		
		protected internal TElCMSSignerIdentifier GetCertIDs(int Index)
		{
			
			return FList[Index] as TElCMSSignerIdentifier;
		}
		
		protected internal int GetCertIDCount()
		{
			
			return FList.Count;
		}
		
		/// <summary>
		/// Clear runs before the list itself is freed, and only on explicit disposal; base.Dispose
		/// runs in finally even if that step throws.
		/// </summary>
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						Clear();
						object ListObject = FList;
						FreeAndNil(ref ListObject);
						FList = ListObject as ArrayList;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElCMSCertificateRefs()
		{
			
			FList = new ArrayList();
		}
		
		public int Add()
		{
			return FList.Add(new TElCMSSignerIdentifier());
		}
		
		public void Remove(int Index)
		{
			
			FList.RemoveAt(Index);
		}
		
		public void Clear()
		{
			
			FList.Clear();
		}
		
		[IndexerName("CertIDs")]
		public TElCMSSignerIdentifier this[int Index]
		{
			get
			{
				return GetCertIDs(Index);
			}
		}
		
		public int CertIDCount
		{
			get
			{
				return GetCertIDCount();
			}
		}
	}
	
	#pragma warning restore 1591
}

/*
 * Encodes and decodes a CMS signer-location property made of an optional country name, an optional
 * locality name and a list of postal address lines. GetValue writes a SEQUENCE with up to three
 * context-tagged elements: [0] for the country, [1] for the locality, and [2] wrapping a nested
 * SEQUENCE of address lines. Any part that is empty is left out. SetValue first calls Clear, then
 * reads those elements back in the same order into the same TElASN1DirectoryString objects.
 * Callers edit the names through CountryName and LocalityName, and the lines through
 * AddPostalAddressLine, the PostalAddressLines indexer and the remove and clear methods.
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
	
	public class TElCMSSignerLocation : TElCMSProperty
	{
		
		/// <summary>
		/// The two name objects are created once in the constructor and reused: Clear and SetValue
		/// change their contents instead of replacing them, and the properties return these same
		/// instances.
		/// </summary>
		protected internal TElASN1DirectoryString FCountryName;
		protected internal TElASN1DirectoryString FLocalityName;
		/// <summary>
		/// Holds TElASN1DirectoryString items added by AddPostalAddressLine or SetValue; GetValue
		/// writes no more than six of them.
		/// </summary>
		protected internal ArrayList FPostalAddress;
		
		protected internal override byte[] GetObjectID()
		{
			
			return (byte[])SB_OID_SIGNER_LOCATION;
		}
		
		protected internal override byte[] GetValue()
		{
			byte[] result = default(byte[]);
			TElASN1ConstrainedTag SeqTag = new TElASN1ConstrainedTag();
			try
			{
				SeqTag.TagId = SB_ASN1_SEQUENCE;
				// A name whose FValue is null or of length zero is omitted, which is how Clear
				// makes a field absent from the output.
				if (((FCountryName.FValue != null) ? FCountryName.FValue.Length : 0) > 0)
				{
					TElASN1SimpleTag Tag = SeqTag.GetField(SeqTag.AddField(false)) as TElASN1SimpleTag;
					// The tag goes on a simple tag whose content is the whole encoded string, so
					// the directory string keeps its own header inside the [0] element.
					Tag.TagId = 0xA0;
					Tag.Content = FCountryName.Encode();
				}
				if (((FLocalityName.FValue != null) ? FLocalityName.FValue.Length : 0) > 0)
				{
					TElASN1SimpleTag Tag = SeqTag.GetField(SeqTag.AddField(false)) as TElASN1SimpleTag;
					Tag.TagId = 0xA1;
					Tag.Content = FLocalityName.Encode();
				}
				if (FPostalAddress.Count > 0)
				{
					TElASN1ConstrainedTag DASeqTag = SeqTag.GetField(SeqTag.AddField(true)) as TElASN1ConstrainedTag;
					DASeqTag.TagId = 0xA2;
					TElASN1ConstrainedTag Seq1Tag = DASeqTag.GetField(DASeqTag.AddField(true)) as TElASN1ConstrainedTag;
					Seq1Tag.TagId = SB_ASN1_SEQUENCE;
					// Caps the loop at index 5, so at most six lines are written; with eight
					// lines, Min(7, 5) gives 5, indices 0 to 5 are encoded and the last two are
					// dropped.
					int i = (int)Math.Min(FPostalAddress.Count - 1, 5);
					int i2 = 0;
					if (i2 <= i)
					{
						i++;
						do
						{
							TElASN1SimpleTag Tag = Seq1Tag.GetField(Seq1Tag.AddField(false)) as TElASN1SimpleTag;
							// Encode already yields a complete element, so this tag adds no header
							// of its own.
							Tag.WriteHeader = false;
							Tag.Content = (FPostalAddress[i2] as TElASN1DirectoryString).Encode();
							i2++;
						}
						while (i2 != i);
					}
				}
				// The same size-then-write pattern as in TElCMSCertificateRefs.GetValue: query the
				// size, allocate, write, then trim to Len.
				int Len = 0;
				SeqTag.SaveToBuffer(ref result, ref Len);
				SetLength(ref result, Len);
				SeqTag.SaveToBuffer(ref result, ref Len);
				SetLength(ref result, Len);
			}
			finally
			{
				object TagObject = SeqTag;
				FreeAndNil(ref TagObject);
				SeqTag = TagObject as TElASN1ConstrainedTag;
			}
			return result;
		}
		
		protected internal override void SetValue(byte[] Value)
		{
			Clear();
			byte[] result = default(byte[]);
			TElASN1ConstrainedTag RootTag = new TElASN1ConstrainedTag();
			try
			{
				if (!RootTag.LoadFromBuffer(Value))
				{
					throw new EElCMSError("Invalid signer location");
				}
				if ((RootTag.Count != 1) || (!RootTag.GetField(0).CheckType(SB_ASN1_SEQUENCE, true)))
				{
					throw new EElCMSError("Invalid signer location");
				}
				TElASN1ConstrainedTag SeqTag = RootTag.GetField(0) as TElASN1ConstrainedTag;
				// More than three elements cannot fit the [0], [1], [2] layout and are rejected;
				// an empty SEQUENCE returns at the next check with every field already cleared.
				if (SeqTag.Count > 3)
				{
					throw new EElCMSError("Invalid signer location");
				}
				// i points at the next unread element and advances only when the expected tag
				// matches. Each part is therefore optional but must come in [0], [1], [2] order.
				// With only [1] present, the [0] check fails at index 0 and the [1] check then
				// succeeds at that same index.
				int i = 0;
				if (i >= SeqTag.Count)
				{
					return;
				}
				if (SeqTag.GetField(i).CheckType(0xA0, true))
				{
					TElASN1ConstrainedTag LocTag = SeqTag.GetField(i) as TElASN1ConstrainedTag;
					// An element whose content is not exactly one primitive value is still
					// consumed, because i advances, but the name is left empty.
					if ((LocTag.Count == 1) && (!LocTag.GetField(0).IsConstrained))
					{
						int len = 0;
						// Re-serializing the inner value gives Decode a standalone encoding,
						// header included.
						LocTag.GetField(0).SaveToBuffer(ref result, ref len);
						SetLength(ref result, len);
						LocTag.GetField(0).SaveToBuffer(ref result, ref len);
						SetLength(ref result, len);
						FCountryName.Decode(result);
					}
					i++;
				}
				if (i >= SeqTag.Count)
				{
					return;
				}
				if (SeqTag.GetField(i).CheckType(0xA1, true))
				{
					TElASN1ConstrainedTag LocTag = SeqTag.GetField(i) as TElASN1ConstrainedTag;
					if ((LocTag.Count == 1) && (!LocTag.GetField(0).IsConstrained))
					{
						int len = 0;
						LocTag.GetField(0).SaveToBuffer(ref result, ref len);
						SetLength(ref result, len);
						LocTag.GetField(0).SaveToBuffer(ref result, ref len);
						SetLength(ref result, len);
						FLocalityName.Decode(result);
					}
					i++;
				}
				if (i >= SeqTag.Count)
				{
					return;
				}
				if (SeqTag.GetField(i).CheckType(0xA2, true))
				{
					TElASN1ConstrainedTag LocTag = SeqTag.GetField(i) as TElASN1ConstrainedTag;
					// The [2] element must wrap exactly one SEQUENCE; otherwise the address lines
					// stay empty and no error is raised.
					if ((LocTag.Count == 1) && (LocTag.GetField(0).CheckType(SB_ASN1_SEQUENCE, true)))
					{
						TElASN1ConstrainedTag DALocTag = LocTag.GetField(0) as TElASN1ConstrainedTag;
						int i2 = DALocTag.Count - 1;
						int i3 = 0;
						if (i3 <= i2)
						{
							i2++;
							do
							{
								// Constructed entries in the address sequence are skipped, and
								// each primitive entry becomes a new line; reading has no six-line
								// cap.
								if (!DALocTag.GetField(i3).IsConstrained)
								{
									int len = 0;
									DALocTag.GetField(i3).SaveToBuffer(ref result, ref len);
									SetLength(ref result, len);
									DALocTag.GetField(i3).SaveToBuffer(ref result, ref len);
									SetLength(ref result, len);
									int index = AddPostalAddressLine();
									this[index].Decode(result);
								}
								i3++;
							}
							while (i3 != i2);
						}
					}
				}
			}
			finally
			{
				object TagObject = RootTag;
				FreeAndNil(ref TagObject);
				RootTag = TagObject as TElASN1ConstrainedTag;
			}
		}
		
		protected internal TElASN1DirectoryString GetPostalAddressLine(int Index)
		{
			
			return FPostalAddress[Index] as TElASN1DirectoryString;
		}
		
		protected internal int GetPostalAddressLineCount()
		{
			
			return FPostalAddress.Count;
		}
		
		protected override void Dispose(bool Disposing)
		{
			if (!FDisposed)
			{
				try
				{
					if (Disposing)
					{
						// Clear resets the names and empties the line list before those objects
						// are freed; all of this happens only on explicit disposal.
						Clear();
						object FieldObject = FCountryName;
						FreeAndNil(ref FieldObject);
						FCountryName = FieldObject as TElASN1DirectoryString;
						FieldObject = FLocalityName;
						FreeAndNil(ref FieldObject);
						FLocalityName = FieldObject as TElASN1DirectoryString;
						FieldObject = FPostalAddress;
						FreeAndNil(ref FieldObject);
						FPostalAddress = FieldObject as ArrayList;
					}
				}
				finally
				{
					base.Dispose(Disposing);
				}
			}
		}
		
		public TElCMSSignerLocation()
		{
			
			FCountryName = new TElASN1DirectoryString();
			FLocalityName = new TElASN1DirectoryString();
			FPostalAddress = new ArrayList();
		}
		
		/// <summary>
		/// The names are reset in place rather than replaced, so references obtained earlier from
		/// CountryName or LocalityName stay valid.
		/// </summary>
		public void Clear()
		{
			FCountryName.FValue = "";
			FLocalityName.FValue = "";
			ClearPostalAddressLines();
		}
		
		/// <summary>
		/// Returns the index of the new empty line, which the caller then fills through the
		/// PostalAddressLines indexer.
		/// </summary>
		public int AddPostalAddressLine()
		{
			
			return FPostalAddress.Add(new TElASN1DirectoryString());
		}
		
		public void RemovePostalAddressLine(int Index)
		{
			
			FPostalAddress.RemoveAt(Index);
		}
		
		public void ClearPostalAddressLines()
		{
			
			FPostalAddress.Clear();
		}
		
		public TElASN1DirectoryString CountryName
		{
			get
			{
				return FCountryName;
			}
		}
		
		public TElASN1DirectoryString LocalityName
		{
			get
			{
				return FLocalityName;
			}
		}
		
		[IndexerName("PostalAddressLines")]
		public TElASN1DirectoryString this[int Index]
		{
			get
			{
				return GetPostalAddressLine(Index);
			}
		}
		
		public int PostalAddressLineCount
		{
			get
			{
				return GetPostalAddressLineCount();
			}
		}
	}
	
	#pragma warning restore 1591
}

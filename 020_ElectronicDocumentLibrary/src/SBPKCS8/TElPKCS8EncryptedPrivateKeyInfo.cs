/*
 * Reads and writes an encrypted private key structure: a SEQUENCE holding an algorithm identifier
 * and an OCTET STRING of encrypted bytes, kept in three byte-array fields. The buffer and stream
 * methods build or parse an ASN.1 tree and hand it to SaveToTag or LoadFromTag, which map the
 * fields. Load methods return 0 on success or an error code, and save methods return false when
 * the output does not fit. Nothing is decrypted here.
 */
using System;
using System.IO;

using SBUtils;
using SBArrayList;
using QUABELIO;
using SBASN1Tree;
using SBPKCS7;

namespace SBPKCS8
{
	public class TElPKCS8EncryptedPrivateKeyInfo
	{
		private const int ERROR_PKCS8_CORRUPTED_KEYDATA = 8961;
		private const int ERROR_PKCS8_CORRUPTED_FILE = 8962;
		private const byte SB_ASN1_OCTETSTRING = 4;
		private const byte SB_ASN1_SEQUENCE = 48;

		protected internal byte[] FEncryptionAlgorithm;
		protected internal byte[] FEncryptionAlgorithmParams;
		protected internal byte[] FEncryptedData;
		
		/// <summary>
		/// Returns ERROR_PKCS8_CORRUPTED_KEYDATA when the bytes do not parse as ASN.1, and
		/// ERROR_PKCS8_CORRUPTED_FILE unless the top level holds exactly one constructed SEQUENCE.
		/// Otherwise it returns whatever LoadFromTag returns.
		/// </summary>
		public int LoadFromBuffer(byte[] Buffer, int StartIndex, int Count)
		{
			SBUtils.__Global.CheckLicenseKey();
			SBASN1Tree.TElASN1ConstrainedTag inTag = new SBASN1Tree.TElASN1ConstrainedTag();
			if (!inTag.LoadFromBuffer(Buffer, StartIndex, Count))
				return ERROR_PKCS8_CORRUPTED_KEYDATA;
			int result = ERROR_PKCS8_CORRUPTED_FILE;
			if (inTag.Count != 1) return result;
			if (inTag.GetField(0).IsConstrained && inTag.GetField(0).TagId == SB_ASN1_SEQUENCE)
			{
				SBASN1Tree.TElASN1ConstrainedTag tag = (SBASN1Tree.TElASN1ConstrainedTag)inTag.GetField(0);
				result = LoadFromTag(tag);
			}


			return result;
		}
		
		/// <summary>
		/// On return Count holds the encoded length whether or not it fit. A caller can therefore
		/// pass Count 0, read the size, allocate and call again, as SaveToStream does. When the
		/// output does not fit, Buffer is left untouched.
		/// </summary>
		public bool SaveToBuffer(byte[] Buffer, int StartIndex, ref int Count)
		{
			SBUtils.__Global.CheckLicenseKey();
			SBASN1Tree.TElASN1ConstrainedTag tag = new SBASN1Tree.TElASN1ConstrainedTag();
			SaveToTag(tag);
			
			bool result;
			int len = 0;
			byte[] TmpBuf = null;

			tag.SaveToBuffer(ref TmpBuf, ref len);
			if (len > Count)
			{
				result = false;
			}
			else
			{
				SBUtils.__Global.SetLength(ref TmpBuf, len);
				tag.SaveToBuffer(ref TmpBuf, ref len);
				SBUtils.__Global.Move(TmpBuf, 0, Buffer, StartIndex, len);
				result = true;
			}
			Count = len;
			return result;
		}
		
		public int LoadFromStream(Stream Stream, int Count = 0)
		{
			// A Count of 0 means read Stream.Length bytes.
			if (Count == 0)
				Count = (int) Stream.Length;
			byte[] buf = null;
			SBUtils.__Global.SetLength(ref buf, Count);
			Stream.Read(buf, 0, Count);
			return LoadFromBuffer(buf, 0, Count);
		}

		public bool SaveToStream(Stream Stream)
		{
			int bufLen = 0;
			byte[] buf = null;
			SaveToBuffer(buf, 0, ref bufLen);
			SBUtils.__Global.SetLength(ref buf, bufLen);
			bool result = SaveToBuffer(buf, 0, ref bufLen);
			if (result == false)
			{
				return result;
			}
			else
			{
				Stream.Write(buf, 0, bufLen);
				return result;
			}
		}

		/// <summary>
		/// Loads an encrypted private key info from an ASN.1 tree.
		/// </summary>
		public int LoadFromTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
		{
			// Tag must be the SEQUENCE itself with exactly two children, a constructed SEQUENCE
			// followed by a primitive OCTET STRING. Any other shape yields
			// ERROR_PKCS8_CORRUPTED_FILE before any field is assigned.
			if (Tag.Count != 2 || !Tag.GetField(0).IsConstrained || Tag.GetField(1).IsConstrained || Tag.GetField(0).TagId != SB_ASN1_SEQUENCE || Tag.GetField(1).TagId != SB_ASN1_OCTETSTRING)
				return ERROR_PKCS8_CORRUPTED_FILE;

			int result = SBPKCS7.__Global.ProcessAlgorithmIdentifier(Tag.GetField(0), ref FEncryptionAlgorithm, ref FEncryptionAlgorithmParams, false);
			if (result != 0) return result;

			FEncryptedData = ((SBASN1Tree.TElASN1SimpleTag)Tag.GetField(1)).Content;
			return 0;
		}
		
		/// <summary>
		/// Saves an encrypted private key info to an ASN.1 tree.
		/// </summary>
		public bool SaveToTag(SBASN1Tree.TElASN1ConstrainedTag Tag)
		{
			// Tag itself becomes the outer SEQUENCE, and its children are added with the algorithm
			// identifier first, the order LoadFromTag checks for.
			Tag.TagId = SB_ASN1_SEQUENCE;
			TElASN1ConstrainedTag seqTag = (SBASN1Tree.TElASN1ConstrainedTag)Tag.GetField(Tag.AddField(true));
			SBPKCS7.__Global.SaveAlgorithmIdentifier(seqTag, FEncryptionAlgorithm, FEncryptionAlgorithmParams, 0);

			TElASN1SimpleTag octStr = (SBASN1Tree.TElASN1SimpleTag)Tag.GetField(Tag.AddField(false));
			octStr.TagId = SB_ASN1_OCTETSTRING;
			octStr.Content = FEncryptedData;
			
			return true;
		}

		public byte[] EncryptionAlgorithm
		{
			get { return FEncryptionAlgorithm; }
			set { FEncryptionAlgorithm = value; }
		}
		
		public byte[] EncryptionAlgorithmParams
		{
			get { return FEncryptionAlgorithmParams; }
			set { FEncryptionAlgorithmParams = value; }
		}
		
		public byte[] EncryptedData
		{
			get { return FEncryptedData; }
			set { FEncryptedData = value; }
		}
	}
}

/*
 * Holds the pieces of a PKCS#7 encrypted-content structure. The content type, the algorithm and
 * its parameters are kept as raw byte arrays, and the encrypted bytes are kept as an ordered list
 * of data-source parts. The EncryptedContent property joins those parts on read and replaces them
 * with one part on write, while the indexer and DataSource give direct access to individual parts.
 */
using System;
using System.Collections;
using System.Runtime.InteropServices;
using SBPKCS7CertTools;

using SBPKCS7Templates;

using QUABELIO;

using SBProviderIntf;

using SBASN1Tree;

using SBUtils;

using SBConstants;

using SBPKCS7Common;
using SBBase;
using SBASN1Parser;
using SBEncryptedData;

namespace SBPKCS7
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElPKCS7EncryptedContent : IDisposable
	{
		internal byte[] FContentType;
		internal byte[] FContentEncryptionAlgorithm;
		internal byte[] FContentEncryptionAlgorithmParams;
		internal bool FUseImplicitContentEncoding;
		/// <summary>
		/// An ordered list of TElASN1DataSource parts, which together, in list order, make up the
		/// encrypted content.
		/// </summary>
		internal ArrayList FEncryptedContentParts;
		internal bool FDisposed;

		internal int AddContentPart(TElASN1DataSource DataSource)
		{
			TElASN1DataSource Part = new TElASN1DataSource();
			// The list stores a new source filled by Clone, not the caller's object. The return
			// value is the new part's index in the list.
			DataSource.Clone(Part);
			return FEncryptedContentParts.Add(Part);
		}

		internal int AddContentPart(byte[] Value)
		{
			TElASN1DataSource Part = new TElASN1DataSource();
			Part.Init(Value);
			return FEncryptedContentParts.Add(Part);
		}

		internal void ClearContentParts()
		{
			FEncryptedContentParts.Clear();
		}

		internal TElASN1DataSource GetEncryptedContentPart(int Index)
		{
			return FEncryptedContentParts[Index] as TElASN1DataSource;
		}

		internal int GetEncryptedContentPartCount()
		{
			return FEncryptedContentParts.Count;
		}

		/// <summary>
		/// Builds the result by appending each part's buffer in order, reallocating on every step.
		/// For example, parts of 3 and 5 bytes give 3 bytes and then 8. A null part buffer counts
		/// as zero length, and with no parts the result is EmptyBuffer.
		/// </summary>
		internal byte[] GetEncryptedContent()
		{
			byte[] content = SBUtils.__Global.EmptyBuffer;
			for (int i = 0; i < FEncryptedContentParts.Count; i++)
			{
				byte[] part = (FEncryptedContentParts[i] as TElASN1DataSource).ToBuffer();
				int contentLength = (content != null) ? content.Length : 0;
				int partLength = (part != null) ? part.Length : 0;
				byte[] joined = new byte[contentLength + partLength];
				if (contentLength > 0)
					Buffer.BlockCopy(content, 0, joined, 0, contentLength);
				if (partLength > 0)
					Buffer.BlockCopy(part, 0, joined, contentLength, partLength);
				content = joined;
			}
			return content;
		}

		internal void SetEncryptedContent(byte[] Value)
		{
			// Setting the content discards every existing part, so afterwards there is exactly one
			// part holding Value.
			ClearContentParts();
			AddContentPart(Value);
		}

		internal TElASN1DataSource GetDataSource()
		{
			// On an empty list an empty part is created first, so the returned source is always
			// part 0 and stays in the list.
			if (GetEncryptedContentPartCount() == 0)
				FEncryptedContentParts.Add(new TElASN1DataSource());
			return GetEncryptedContentPart(0);
		}

		public TElPKCS7EncryptedContent()
		{
			FEncryptedContentParts = new ArrayList();
			FUseImplicitContentEncoding = false;
			FDisposed = false;
		}

		public virtual void Dispose()
		{
			// The flag makes a second Dispose do nothing. After the first call the parts list has
			// been released, so the part accessors must not be used.
			if (!FDisposed)
			{
				ClearContentParts();
                object partsObject = FEncryptedContentParts;
                SBUtils.__Global.FreeAndNil(ref partsObject);
                FEncryptedContentParts = partsObject as ArrayList;
				FDisposed = true;
			}
		}

		public byte[] ContentType
		{
			get { return FContentType; }
			set { FContentType = value; }
		}

		public byte[] ContentEncryptionAlgorithm
		{
			get { return FContentEncryptionAlgorithm; }
			set { FContentEncryptionAlgorithm = value; }
		}

		public byte[] ContentEncryptionAlgorithmParams
		{
			get { return FContentEncryptionAlgorithmParams; }
			set { FContentEncryptionAlgorithmParams = value; }
		}

		public byte[] EncryptedContent
		{
			get { return GetEncryptedContent(); }
			set { SetEncryptedContent(value); }
		}

		[System.Runtime.CompilerServices.IndexerName("EncryptedContentParts")]
		public TElASN1DataSource this[int Index]
		{
			get { return GetEncryptedContentPart(Index); }
		}

		public int EncryptedContentPartCount
		{
			get { return GetEncryptedContentPartCount(); }
		}

		public TElASN1DataSource DataSource
		{
			get { return GetDataSource(); }
		}

		public bool UseImplicitContentEncoding
		{
			get { return FUseImplicitContentEncoding; }
			set { FUseImplicitContentEncoding = value; }
		}
	}
}

/*
 * Holds the signed-data part of a PKCS#7 message: version, content type, a list of signers, a
 * certificate store and content split into parts. The content parts are data sources that are read
 * back by concatenating them in order. Saving does not serialize these fields directly.
 * SaveToBuffer and SaveToStream ask the owning message to build the signed-data tree, so FOwner
 * must be set before either is called.
 */
using System;
using System.Collections;
using System.IO;
using QUABELIO;
using SBASN1Tree;
using SBCustomCertStorage;
using SBUtils;

namespace SBPKCS7
{
	public class TElPKCS7SignedData : IDisposable
	{
		internal Int32 FVersion;
		internal ArrayList FSignerList;
		internal TElMemoryCertStorage FCertStorage;
		internal TElPKCS7Message FOwner;
		internal Boolean FDisposed;
		internal Byte[] FContentType;
		internal ArrayList FContentParts;

		/// <summary>
		/// Clones the given source into a new one, so the caller's source stays separate from the
		/// stored part. Returns the new part's index.
		/// </summary>
		internal Int32 AddContentPart(TElASN1DataSource DataSource)
		{
			var ds = new TElASN1DataSource();
			DataSource.Clone(ds);
			return FContentParts.Add(ds);
		}

		internal Int32 AddContentPart(Byte[] Data)
		{
			TElASN1DataSource ds = new TElASN1DataSource();
			ds.Init(Data);
			return FContentParts.Add(ds);
		}

		/// <summary>
		/// Stores the Size bytes starting at StartIndex of Buffer as a new part and returns its
		/// index.
		/// </summary>
		internal int AddContentPart(byte[] Buffer, int StartIndex, int Size)
		{
			TElASN1DataSource ds = new TElASN1DataSource();
			ds.Init(Buffer, StartIndex, Size);
			return FContentParts.Add(ds);
		}

		internal TElPKCS7Signer GetSigner(Int32 Index)
		{
			TElPKCS7Signer result = FSignerList[Index] as TElPKCS7Signer;
			return result;
		}

		internal Int32 GetSignerCount()
		{
			Int32 result = FSignerList.Count;
			return result;
		}

		internal TElASN1DataSource GetContentPart(Int32 Index)
		{
			TElASN1DataSource result = FContentParts[Index] as TElASN1DataSource;
			return result;
		}

		internal Int32 GetContentPartCount()
		{
			Int32 result = FContentParts.Count;
			return result;
		}

		/// <summary>
		/// Appends each part's buffer in index order, so parts [A] and [B,C] give [A,B,C]. With no
		/// parts the result is the empty buffer.
		/// </summary>
		internal Byte[] GetContent()
		{
			Byte[] result = SBUtils.__Global.EmptyBuffer;
			for (Int32 i = 0, stop_ = ContentPartCount - 1; i <= stop_; i++)
			{
				result = (Byte[])((SBUtils.TBufferTypeConst)result + get_ContentParts(i).ToBuffer());
			}
			return result;
		}

		/// <summary>
		/// Replaces all existing parts with a single part that holds Value.
		/// </summary>
		internal void SetContent(Byte[] Value)
		{
			ClearContentParts();
			AddContentPart(Value);
		}

		/// <summary>
		/// Creates an empty first part when there are none, so callers always get a usable source
		/// at index 0.
		/// </summary>
		internal TElASN1DataSource GetDataSource()
		{
			if (GetContentPartCount() == 0)
			{
				FContentParts.Add(new TElASN1DataSource());
			}
			TElASN1DataSource result = GetContentPart(0);
			return result;
		}

		/* TElPKCS7SignedData.Create */
		public TElPKCS7SignedData() : 
			base()
		{
			FCertStorage = new TElMemoryCertStorage(null);
			FSignerList = new ArrayList();
			FContentParts = new ArrayList();
			FDisposed = false;
		}

		/* TElPKCS7SignedData.Destroy */
		public virtual void Dispose()
		{
			// FDisposed makes a repeated Dispose a no-op. After the first call the lists and the
			// store are released, so the object must not be used again.
			if (!FDisposed)
			{
				ClearContentParts();
				object Obj = FContentParts;
				SBUtils.__Global.FreeAndNil(ref Obj);
				FContentParts = Obj as ArrayList;
				Obj = FCertStorage;
				SBUtils.__Global.FreeAndNil(ref Obj);
				FCertStorage = Obj as TElMemoryCertStorage;
				FSignerList.Clear();
				Obj = FSignerList;
				SBUtils.__Global.FreeAndNil(ref Obj);
				FSignerList = Obj as ArrayList;
				FDisposed = true;
			}
		}

		public Int32 AddContentPart()
		{
			Int32 result = FContentParts.Add(new TElASN1DataSource());
			return result;
		}

		public void ClearContentParts()
		{
			FContentParts.Clear();
		}

		public Int32 AddSigner()
		{
			Int32 result = FSignerList.Add(new TElPKCS7Signer());
			return result;
		}

		/// <summary>
		/// Returns false instead of throwing when Index is outside 0..Count-1.
		/// </summary>
		public bool RemoveSigner(Int32 Index)
		{
			bool result;
			if (Index >= 0 && Index < FSignerList.Count)
			{
				FSignerList.RemoveAt(Index);
				result = true;
			}
			else
			{
				result = false;
			}
			return result;
		}

		/// <summary>
		/// On entry Size is the capacity to use. SaveToBuffer may update it. The bytes are copied
		/// to Buffer at StartIndex only on success. If the owner produced no field, the result
		/// stays false and Buffer is untouched.
		/// </summary>
		public bool SaveToBuffer(ref Byte[] Buffer, int StartIndex, ref int Size)
		{
			bool result = false;

			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			Byte[] TempBuf = null;
			try
			{
				FOwner.SaveSignedData(Tag);
				if (Tag.Count > 0)
				{
					// The temporary buffer is sized from the caller's Size, so that value bounds
					// what the field can write.
					SBUtils.__Global.SetLength(ref TempBuf, Size);
					result = Tag.GetField(0).SaveToBuffer(ref TempBuf, ref Size);
					if (result)
						SBUtils.__Global.Move(TempBuf, 0, Buffer, StartIndex, Size);
				}
			}
			finally
			{
				// The temporary tag is freed in the finally block even when saving throws.
				object TagObj = Tag;
				SBUtils.__Global.FreeAndNil(ref TagObj);
				Tag = TagObj as TElASN1ConstrainedTag;
			}
			return result;
		}
		public void SaveToStream(Stream Stream)
		{
			TElASN1ConstrainedTag Tag = new TElASN1ConstrainedTag();
			try
			{
				FOwner.SaveSignedData(Tag);
				// Nothing is written to the stream when the owner produced no field.
				if (Tag.Count > 0)
				{
					Tag.GetField(0).SaveToStream(Stream);
				}
			}
			finally
			{
				object TagObj = Tag;
				SBUtils.__Global.FreeAndNil(ref TagObj);
				Tag = TagObj as TElASN1ConstrainedTag;
			}
		}

		public Int32 Version
		{
			get
			{
				return FVersion;
			}
			set
			{
				FVersion = value;
			}
		}

		[System.Runtime.CompilerServices.IndexerName("Signers")]
		public TElPKCS7Signer this[Int32 Index]
		{
			get
			{
				return GetSigner(Index);
			}
		}

		public Int32 SignerCount
		{
			get
			{
				return GetSignerCount();
			}
		}

		public TElMemoryCertStorage Certificates
		{
			get
			{
				return FCertStorage;
			}
		}

		public Byte[] Content
		{
			get
			{
				return GetContent();
			}
			set
			{
				SetContent(value);
			}
		}

		public Byte[] ContentType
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

		public TElASN1DataSource get_ContentParts(Int32 Index)
		{
			return GetContentPart(Index);
		}

		public Int32 ContentPartCount
		{
			get
			{
				return GetContentPartCount();
			}
		}

		public TElASN1DataSource DataSource
		{
			get
			{
				return GetDataSource();
			}
		}
	}
}

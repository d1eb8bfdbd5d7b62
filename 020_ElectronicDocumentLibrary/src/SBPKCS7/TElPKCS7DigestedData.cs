/*
 * Plain container for a digested-data structure's version, digest algorithm and its parameters,
 * content and digest. Each property reads or writes its field directly, with no copying, checks or
 * hashing, so callers share the arrays they pass in.
 */
namespace SBPKCS7
{
	using System;

	public class TElPKCS7DigestedData
	{
		internal int FVersion;
		internal byte[] FDigestAlgorithm;
		internal byte[] FDigestAlgorithmParams;
		internal byte[] FContent;
		internal byte[] FDigest;

		public TElPKCS7DigestedData() : base()
		{
		}

		public byte[] DigestAlgorithm
		{
			get
			{
				return FDigestAlgorithm;
			}
			set
			{
				FDigestAlgorithm = value;
			}
		}
		
		public byte[] DigestAlgorithmParams
		{
			get
			{
				return FDigestAlgorithmParams;
			}
			set
			{
				FDigestAlgorithmParams = value;
			}
		}
		
		public byte[] Content
		{
			get
			{
				return FContent;
			}
			set
			{
				FContent = value;
			}
		}
		
		public byte[] Digest
		{
			get
			{
				return FDigest;
			}
			set
			{
				FDigest = value;
			}
		}
		
		public int Version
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
	}
}

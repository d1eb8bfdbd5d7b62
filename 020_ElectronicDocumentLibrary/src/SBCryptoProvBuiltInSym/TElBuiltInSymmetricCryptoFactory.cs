/*
 * Keeps an ordered registry of metaclass objects for built-in symmetric ciphers and uses it to
 * create cipher instances or answer capability queries, either by numeric algorithm ID or by OID
 * byte array. The constructor fills the registry with thirteen default metaclasses, and
 * RegisterClass appends further ones at the end. Every lookup walks the list from index 0 and
 * stops at the first metaclass whose IsAlgorithmSupported accepts the ID or OID. Registration
 * order therefore decides which class serves an algorithm that several classes claim, and a class
 * registered later cannot take over an algorithm a default class already accepts.
 */
using System;
using System.Collections;
using System.Diagnostics.CodeAnalysis;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.Remoting.Messaging;
using System.Security.Cryptography.X509Certificates;

using SBConstants;
using SBUtils;
using SBRDN;
using SBASN1Tree;
using QUABELIO;
using SBX509;
using SBSHA1;
using SBSHA2;
using SBHashFunction;
using SBMD5;
using SBBlowfish;
using SBTwofish;
using SBCAST;
using SBRC2;
using SBRC4;
using SBRijndael;
using SBPEM;
using SBCustomCertStorage;
using SBCertificateValidation;
using SBDSACrypto;
using SBSymmetricCrypto;
using SBRSA;
using SBSEED;
using SBRabbit;
using SBRandom;
using SBZLibCommon;
using SBZLibCompression;
using SBZLibDecompression;
using SBGOST3411;
using SBGZip;
using SBDES;
using SBMD4;
using SBTripleDES;
using SBGOST28147;
using SBV3Extensions;
using SBV2Extensions;
using SBECDSA;
using SBECNamedCurves;
using SBECCommon;
using SBX509V1;
using SBCertKeyMatch;
using SBConnection;
using SBPublicKeyCrypto;
using SBCommonCertStorage;
using SBBase64;
using SBCustomCryptoProvider;
using SBHTTPFilterConnection;
using SBCRL;
using SBECFortress;
using SBPluggableCrypto;
using SBICMessageReceiver;
using SBInetUtils;
using SBDHPublicKeyCrypto;
using SBGOST341194;
using SBRSAPKCS12PKCS15;
using SBCryptoProvBuiltInHash;
using SBCryptoProvBuiltInSym;
using SBCryptoProvMSSTR;
using SBCCCmn;
using SBCrypto;
using TALVADOR;
using SBMAC;
using SBSCEP;
using SBECIES;
using SBKeyStorage;

namespace SBCryptoProvBuiltInSym
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElBuiltInSymmetricCryptoFactory
	{
		#region Protected Members
		/// <summary>
		/// Holds TElBuiltInSymmetricCrypto.MetaClass entries in registration order. RegisterClass
		/// does not check for duplicates, so the same metaclass may appear more than once, but
		/// lookups only ever match its first position.
		/// </summary>
		protected internal ArrayList FRegisteredClasses;
		
     	/// <summary>
     	/// Virtual and called from the constructor, so an override in a derived factory runs before
     	/// that derived class's own constructor body. The order of these calls sets lookup priority
     	/// for any algorithm claimed by more than one class.
     	/// </summary>
     	protected internal virtual void RegisterDefaultClasses()
        {
        	RegisterClass(TElBuiltInAESSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInIdentitySymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInBlowfishSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInTwofishSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInCAST128SymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInRC2SymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInRC4SymmetricCrypto.MetaClass.Instance);
        	RegisterClass(TElBuiltInSEEDSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInRabbitSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltInDESSymmetricCrypto.MetaClass.Instance);
   			RegisterClass(TElBuiltIn3DESSymmetricCrypto.MetaClass.Instance);
			RegisterClass(TElBuiltInCamelliaSymmetricCrypto.MetaClass.Instance);
			RegisterClass(TElBuiltInSerpentSymmetricCrypto.MetaClass.Instance);
        }
		
		protected internal TElBuiltInSymmetricCrypto.MetaClass GetRegisteredClass(int Index)
		{
			TElBuiltInSymmetricCrypto.MetaClass Result;
			// An index outside 0..Count-1 makes ArrayList throw ArgumentOutOfRangeException. The
			// as cast yields null for an entry that is not a MetaClass.
			Result = FRegisteredClasses[Index] as TElBuiltInSymmetricCrypto.MetaClass;
			return Result;
		}

		protected internal int GetRegisteredClassCount()
		{
			int Result;
			Result = FRegisteredClasses.Count;
			return Result;
		}
		#endregion
	
		#region Public methods
		public TElBuiltInSymmetricCryptoFactory() 
		{
			// The list must exist before RegisterDefaultClasses runs, because RegisterClass adds
			// to it.
			FRegisteredClasses = new ArrayList();
			RegisterDefaultClasses();
		}

		public void RegisterClass(TElBuiltInSymmetricCrypto.MetaClass Cls)
		{
			FRegisteredClasses.Add(Cls);
		}

		public TElBuiltInSymmetricCrypto CreateInstance(byte[] OID, 
			[DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
		{
			TElBuiltInSymmetricCrypto Result = null;
			// The count-minus-one check followed by k++ makes this a loop over indices 0..Count-1
			// that is skipped entirely when the list is empty. For example, with 13 classes k
			// becomes 13 and i runs from 0 to 12. When nothing matches, Result stays null, so
			// callers must test for null rather than expect an exception.
			int k = FRegisteredClasses.Count - 1;
			int i = 0;
			if (i <= k) 
			{
				k++;
				do
				{
					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(OID))
					{
						// Only the first supporting class is asked to build the instance, and Mode
						// is passed through unchanged.
						Result = (TElBuiltInSymmetricCrypto) (FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).@new(OID, Mode);
						break;
					}
					i++;
				}
				while(i != k);
			}
			return Result;
		}

		public TElBuiltInSymmetricCrypto CreateInstance(int Alg, 
			[DefaultParameterValue(TSBBuiltInSymmetricCryptoMode.cmDefault)] TSBBuiltInSymmetricCryptoMode Mode)
		{
			TElBuiltInSymmetricCrypto Result;
			Result = null;
			int k = FRegisteredClasses.Count - 1;
			int i = 0;
			if (i <= k)
			{
				k++;
				do
				{
					// This is the same first-match scan as the OID overload, keyed by the numeric
					// algorithm ID instead.
					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(Alg))
					{
						Result = (TElBuiltInSymmetricCrypto) (FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).@new(Alg, Mode);
						break;
					}
					i++;
				}
				while (i != k);
			}
			return Result;
		}

		public bool IsAlgorithmSupported(byte[] OID)
		{
			bool Result = false;
			int k = FRegisteredClasses.Count-1;
			int i = 0;
			if (i <= k)
			{
				k++;
				do
				{
					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(OID))
					{
						Result = true;
						break;
					}
					i++;
				}
				while (i != k);
			}
			return Result;
		}

		public bool IsAlgorithmSupported(int Alg)
		{
			bool Result = false;
			int k = FRegisteredClasses.Count - 1;
			int i = 0;
			if (i <= k)
			{
				k++;
				do
				{
					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(Alg))
					{
						Result = true;
						break;
					}
					i++;
				}
				while (i != k);
			}
			return Result;
		}

		public bool GetDefaultKeyAndBlockLengths(int Alg, ref int KeyLen, ref int BlockLen)
		{
			// A false result means no registered class claims Alg, and KeyLen and BlockLen keep
			// whatever values the caller passed in. A true result means the first supporting class
			// has filled them.
			bool Result = false;
			int k = FRegisteredClasses.Count-1;
			int i = 0;
			if (i <= k)
			  			{
			  				k++;
			  				do {
			  					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(Alg))
			  					{
			  						(FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).GetDefaultKeyAndBlockLengths(Alg, ref KeyLen, ref BlockLen);
			  						Result = true;
			  						break;
			  					}
			  					i++;
			  				}
			  				while (i != k);
			  			}
			return Result;
		}

		public bool GetDefaultKeyAndBlockLengths(byte[] OID, ref int KeyLen, ref int BlockLen)
		{
			// Mirrors the Alg overload: support is tested and the lengths are fetched by OID, with
			// the same first-match rule.
			bool Result = false;
			int k = FRegisteredClasses.Count-1;
			int i = 0;
			if (i <= k)
			  			{
			  				k++;
			  				do {
			  					if ((FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).IsAlgorithmSupported(OID))
			  					{
			  						(FRegisteredClasses[i] as TElBuiltInSymmetricCrypto.MetaClass).GetDefaultKeyAndBlockLengths(OID, ref KeyLen, ref BlockLen);
			  						Result = true;
			  						break;
			  					}
			  					i++;
			  				}
			  				while (i != k);
			  			}
			return Result;
		}
		#endregion
		
		#region Public properties
		 /// <summary>
		 /// The IndexerName attribute makes this indexer appear as RegisteredClasses to languages
		 /// that use named indexed properties. Reads go straight to GetRegisteredClass with its
		 /// range rules.
		 /// </summary>
		 [IndexerName("RegisteredClasses" )]
		 public TElBuiltInSymmetricCrypto.MetaClass this[int Index]
		{
			get {
				return GetRegisteredClass(Index);
			}
		}

		 public int RegisteredClassCount
		{
			get {
				return GetRegisteredClassCount();
			}
		}
		#endregion
	}
}

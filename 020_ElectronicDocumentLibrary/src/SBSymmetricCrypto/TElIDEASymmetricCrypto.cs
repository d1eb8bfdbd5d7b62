/*
 * Defines a TElSymmetricCrypto subclass tied to algorithm identifier 28692, together with a nested
 * singleton MetaClass that creates instances of it. Each constructor hands its arguments to the
 * base class. The mode-and-provider constructor also asks the suitable crypto provider whether it
 * supports 28692 in the converted mode, throws EElSymmetricCryptoError if not, and only then sets
 * FAlgID. The MetaClass @new overloads forward one-to-one to these constructors, and GetMetaClass
 * returns the shared instance, so code holding only a metaclass can build objects of this type.
 */
using System;
using System.Diagnostics.CodeAnalysis;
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
using SBX509Ext;
using SBPKCS7;
using SBEnhKeyUsageExt;

namespace SBSymmetricCrypto
{
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElIDEASymmetricCrypto : TElSymmetricCrypto
	{
			/// <summary>
			/// Passes the fixed identifier 28692 with the default mode and a null provider.
			/// </summary>
			public TElIDEASymmetricCrypto() : 
					base(28692, TSBSymmetricCryptoMode.cmDefault, (SBCryptoProv.TElCustomCryptoProvider)null)		{ }

		public TElIDEASymmetricCrypto(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
		[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
			base(AlgID, Mode, CryptoProvider)
		{
		}

		public TElIDEASymmetricCrypto(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
		[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
			base(AlgOID, Mode, CryptoProvider)
		{
		}

		   public TElIDEASymmetricCrypto([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode , 
		[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) : 
			base(Mode, CryptoProvider)
		{             
			// The support check runs before FAlgID is assigned, so a rejected construction throws
			// without setting it. Mode is converted first because the provider query takes the
			// value produced by ConvertSymmetricCryptoMode, not TSBSymmetricCryptoMode itself.
			if (!GetSuitableCryptoProvider().IsAlgorithmSupported(28692, __Global.ConvertSymmetricCryptoMode(Mode)))
			{
				throw new EElSymmetricCryptoError(String.Format("Unsupported algorithm {0}", AlgID));
			}
			FAlgID = 28692;
		}   

		[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
		 public new class MetaClass : TElSymmetricCrypto.MetaClass
		{
			/// <summary>
			/// Not public, so the static instance below is meant to be the shared object that
			/// Instance hands out.
			/// </summary>
			protected internal MetaClass() : base() {	}
			internal static readonly MetaClass instance;
			public static new MetaClass Instance 
			{
				get {
					return instance;
				}
			}
			/// <summary>
			/// Runs once per type before first use, so every read of Instance returns the same
			/// object.
			/// </summary>
			static MetaClass()
			{
				instance = new MetaClass();
			}

			 public override Type ActualType 
			{
				get {
					return typeof(TElIDEASymmetricCrypto);
				}
			}

   public override object @new([DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
				[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {            
   	return new TElIDEASymmetricCrypto(Mode, CryptoProvider);}         

   public override object @new(byte[] AlgOID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
				[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {            
   	return new TElIDEASymmetricCrypto(AlgOID, Mode, CryptoProvider);}         

   public override object @new(int AlgID, [DefaultParameterValue(TSBSymmetricCryptoMode.cmDefault)] TSBSymmetricCryptoMode Mode, 
				[DefaultParameterValue(null)] SBCryptoProv.TElCustomCryptoProvider CryptoProvider) {            
   	return new TElIDEASymmetricCrypto(AlgID, Mode, CryptoProvider);}   
   	
  public override object @new() {            
   	return new TElIDEASymmetricCrypto();}   
		}     
		 /// <summary>
		 /// Returns the shared singleton rather than a new metaclass, so repeated calls compare
		 /// equal by reference.
		 /// </summary>
		 public override TElSymmetricCrypto.MetaClass GetMetaClass() 
		{
			return MetaClass.Instance;
		}
	}   
}

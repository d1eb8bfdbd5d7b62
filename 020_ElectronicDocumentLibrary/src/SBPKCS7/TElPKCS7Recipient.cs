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
using SBEnhKeyUsageExt;

namespace SBPKCS7
{
	/// <summary>
	/// Represents PKCS#7 envelopeddata recipient info substructure
	/// </summary>
	[StructLayout(LayoutKind.Auto, CharSet = CharSet.Auto)]
	public class TElPKCS7Recipient : IDisposable
	{
		#region Internal Members
		internal int FVersion;
		internal TElPKCS7Issuer FIssuer;
		internal byte[] FKeyEncryptionAlgorithm;
		internal byte[] FKeyEncryptionAlgorithmParams;
		internal byte[] FEncryptedKey;
		internal bool FDisposed;
		#endregion
		/// <summary>
		/// Only the issuer is created here; the algorithm, parameter and key arrays start null
		/// until assigned.
		/// </summary>
		public TElPKCS7Recipient() 
		{
			FIssuer = new TElPKCS7Issuer();
			FDisposed = false;
		}

		/// <summary>
		/// Safe to call more than once; the flag makes later calls do nothing. The byte arrays are
		/// left as they are.
		/// </summary>
		public virtual void Dispose()
		{
			if (!FDisposed)
			{
				// FreeAndNil takes an object by reference, so the field is copied into a local and
				// the nulled result written back.
				object tempRefObj0 = FIssuer;
				SBUtils.__Global.FreeAndNil(ref tempRefObj0);
				FIssuer = tempRefObj0 as TElPKCS7Issuer;
				FDisposed = true;
			}
		}

		#region Public Members
		/// <summary>
		/// PKCS7 recipient info version 
        /// This value represents the PKCS7 syntax version used by this EnvelopedData recipient info
		/// </summary>
        public int Version
        {
            get { return FVersion; }
            set { FVersion = value; }
        }

		/// <summary>
		/// Recipient issuer information
		/// </summary>
        public TElPKCS7Issuer Issuer
        {
            get { return FIssuer; }
        }

		/// <summary>
		/// Recipient's public key encryption algorithm OID in binary ASN.1 DER encoding
		/// </summary>
        public byte[] KeyEncryptionAlgorithm
        {
            get { return FKeyEncryptionAlgorithm; }
            set { FKeyEncryptionAlgorithm = value; }
        }

		/// <summary>
		/// Recipient's public key encryption algorithm parameters in binary ASN.1 DER encoding
		/// </summary>
        public byte[] KeyEncryptionAlgorithmParams
        {
            get { return FKeyEncryptionAlgorithmParams; }
            set { FKeyEncryptionAlgorithmParams = value; }
        }

		/// <summary>
		/// Encrypted content encryption key (binary blob)
		/// </summary>
        public byte[] EncryptedKey
        {
            get { return FEncryptedKey; }
            set { FEncryptedKey = value; }
        }	
		#endregion
	}
}

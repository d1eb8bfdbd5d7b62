using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.InteropServices;
using SBHashFunction;
using SBCryptoProv;
using SBPublicKeyCrypto;
using SBPKCS10;
using SBPKCS7;
using SBPKCS12;
using SBX509Ext;
using SBPKIAsync;

namespace SBX509
{
	public partial class TElX509Certificate : Component
	{
		/// <summary>
		/// Generates an asymmetric key pair and builds a certificate with it.
		/// </summary>
		/// <param name="Algorithm">Signature algorithm to use.</param>
		/// <param name="DWordsInEncryptKey">The length of the key in 32-bit words. For example, if a key with length of 256 bits is needed,
		/// the number of words should be set to eight (8).</param>
		/// <remarks>
		/// Use this procedure to generate an asymmetric key pair and build a certificate using this key pair.
		/// <b>Algorithm</b> specifies the algorithm to use,
		/// <b>DWordsInEncryptKey</b> determines the length of the key to be used.
		/// If a CA certificate is set and <see cref="CAAvailable"/> is true, the certificate is signed with the CA key,
		/// otherwise it is self-signed.
		/// Each time this method is called a new random key pair is generated, so this procedure may be
		/// relatively slow.
		/// </remarks>
		public void Generate(int Algorithm, int DWordsInEncryptKey)
		{
			SBUtils.__Global.CheckLicenseKey();
			byte[] bData = null;
			SBUtils.__Global.SetLength(ref bData, 16384);
			byte[] bKeyData = null;
			SBUtils.__Global.SetLength(ref bKeyData, 16384);
			FGenerate = true;
			// With FPreserveKeyMaterial set, as EndGenerate does, the existing key is kept and no
			// new pair is made. The algorithms are then taken from the current certificate.
			if (!FPreserveKeyMaterial)
			{
				FGenSignatureAlgorithm = Algorithm;
				// Algorithm 0 is treated as 3, and 4 as 5, before mapping to a key type. Both 3
				// and 5 then map to a known public key algorithm.
				if (FGenSignatureAlgorithm == 0)
				{
					FGenSignatureAlgorithm = 3;
				}
				if (FGenSignatureAlgorithm == 4)
				{
					FGenSignatureAlgorithm = 5;
				}
				// The eight signature codes listed here all take an RSA key (0). Signature 5 takes
				// DSA (4). Any other value is used directly as the key algorithm, which is how
				// Generate(Request, ...) and the Parent overloads pass 0, 4, 11 or 12.
				bool isRSASignature = (FGenSignatureAlgorithm == 2 || FGenSignatureAlgorithm == 1 || FGenSignatureAlgorithm == 3 || FGenSignatureAlgorithm == 7 || FGenSignatureAlgorithm == 8 || FGenSignatureAlgorithm == 9 || FGenSignatureAlgorithm == 10 || FGenSignatureAlgorithm == 13);
				int encryptAlgorithm;
				if (isRSASignature)
				{
					encryptAlgorithm = 0;
				}
				else if (FGenSignatureAlgorithm == 5)
				{
					encryptAlgorithm = 4;
				}
				else
				{
					encryptAlgorithm = Algorithm;
				}
				FGenEncryptAlgorithm = encryptAlgorithm;
				// When building from a request, the public key was already loaded into
				// FKeyMaterial by Generate(Request, ...), so no key pair is created here.
				if (!FGeneratingFromRequest)
				{
					if (FGenEncryptAlgorithm == 0 || FGenEncryptAlgorithm == 12 || FGenEncryptAlgorithm == 11)
					{
						GenerateRSA(DWordsInEncryptKey);
					}
					else if (FGenEncryptAlgorithm == 4)
					{
						// Here the size is passed in bits, but GenerateRSA gets the raw word
						// count. For example, 32 words gives 1024 bits for DSA.
						GenerateDSA(DWordsInEncryptKey * 32);
					}
					else if (FGenEncryptAlgorithm == 6)
					{
						// Shifting left by 5 is the same as multiplying by 32. A DH key cannot
						// sign, so the signature algorithm is forced to 2, an RSA code. This
						// relies on the signing key being the CA's key.
						GenerateDH(DWordsInEncryptKey << 5);
						FGenSignatureAlgorithm = 2;
					}
				}
			}
			else
			{
				if (!FGeneratingFromRequest)
				{
					// Re-signing the existing key needs a private key, either this certificate's
					// own key or a CA key. Error 20483 is raised only when neither is present.
					if (!FCAAvailable)
					{
						if (!PrivateKeyExists)
						{
							__Global.RaiseX509Error(20483);
						}
					}
					FGenEncryptAlgorithm = PublicKeyAlgorithm;
					FGenSignatureAlgorithm = SignatureAlgorithm;
					SetupOriginalKeyMaterial();
				}
			}
			// OAEP (12) and PSS (11) parameters are copied onto the key before its public part is
			// encoded, so they go into the certificate and into the key identifier hash.
			if (FGenEncryptAlgorithm == 12)
			{
				(FKeyMaterial as TElRSAKeyMaterial).HashAlgorithm = FOAEPParams.HashAlgorithm;
				(FKeyMaterial as TElRSAKeyMaterial).StrLabel = FOAEPParams.StrLabel;
			}
			else if (FGenEncryptAlgorithm == 11)
			{
				(FKeyMaterial as TElRSAKeyMaterial).HashAlgorithm = FPSSParams.HashAlgorithm;
				(FKeyMaterial as TElRSAKeyMaterial).SaltSize = FPSSParams.SaltSize;
			}
			// A CA's certificate type overrides the signature algorithm chosen above, so the
			// Algorithm argument only decides the key type for CA-signed certificates.
			if (FCAAvailable)
			{
				FGenSignatureAlgorithm = FCACertType;
				FSigningKey = FCACert.KeyMaterial;
			}
			else
			{
				FSigningKey = FKeyMaterial;
			}
			int publicKeySize = 0;
			byte[] publicKeyData = null;
			// This is the size probe: with a null buffer, SavePublic reports the needed size in
			// publicKeySize. The second call then writes the data.
			FKeyMaterial.SavePublic(ref publicKeyData, 0, ref publicKeySize);
			SBUtils.__Global.SetLength(ref publicKeyData, publicKeySize);
			FKeyMaterial.SavePublic(ref publicKeyData, 0, ref publicKeySize);
			TElHashFunction tElHashFunction = new TElHashFunction(28929, (TElCustomCryptoProvider)null);
			try
			{
				// Hashes exactly the publicKeySize bytes written by the second SavePublic call, so
				// the key identifier depends only on the encoded public key.
				tElHashFunction.Update(publicKeyData, 0, publicKeySize);
				FOurKeyIdentifier = tElHashFunction.Finish();
			}
			finally
			{
				object obj = tElHashFunction;
				SBUtils.__Global.FreeAndNil(ref obj);
				tElHashFunction = (obj as TElHashFunction);
			}
			// Bit 2 of Included marks the SubjectKeyIdentifier extension. It is filled only when
			// it is empty or null, so a value the caller set is kept.
			if ((2 & FCertificateExtensions.Included) == 2)
			{
				byte[] keyIdentifier = FCertificateExtensions.SubjectKeyIdentifier.KeyIdentifier;
				int keyIdentifierLength;
				if (keyIdentifier == null)
				{
					keyIdentifierLength = 0;
				}
				else
				{
					keyIdentifierLength = keyIdentifier.Length;
				}
				if (keyIdentifierLength == 0)
				{
					FCertificateExtensions.SubjectKeyIdentifier.KeyIdentifier = FOurKeyIdentifier;
				}
			}
			// Bit 1 marks AuthorityKeyIdentifier. If it is empty, it gets the CA's identifier, or
			// this certificate's own identifier when self-signed.
			if ((1 & FCertificateExtensions.Included) == 1)
			{
				byte[] keyIdentifier2 = FCertificateExtensions.AuthorityKeyIdentifier.KeyIdentifier;
				int keyIdentifierLength2;
				if (keyIdentifier2 == null)
				{
					keyIdentifierLength2 = 0;
				}
				else
				{
					keyIdentifierLength2 = keyIdentifier2.Length;
				}
				if (keyIdentifierLength2 == 0)
				{
					if (FCAAvailable)
					{
						FCertificateExtensions.AuthorityKeyIdentifier.KeyIdentifier = FCAKeyIdentifier;
					}
					else
					{
						FCertificateExtensions.AuthorityKeyIdentifier.KeyIdentifier = FOurKeyIdentifier;
					}
				}
			}
			// Both buffers are fixed at 16384 bytes. The save calls are trusted to shrink certSize
			// and keySize to the real lengths, which are then used for truncation.
			int certSize = 16384;
			int keySize = 16384;
			InternalSaveToBuffer(ref bData, ref certSize);
			SBUtils.__Global.SetLength(ref bData, certSize);
			SaveKeyToBuffer(ref bKeyData, ref keySize);
			SBUtils.__Global.SetLength(ref bKeyData, keySize);
			// Reloads the certificate and key from the buffers just written, so the object's
			// parsed fields match the encoded data. Any state not held in those encodings is
			// dropped here.
			LoadFromBuffer(bData);
			LoadKeyFromBuffer(bKeyData);
			// The reload replaces the key material, so the OAEP or PSS parameters are applied
			// again. Without this, the loaded RSA key would lose the hash, label or salt size set
			// before encoding.
			if (FGenEncryptAlgorithm == 12)
			{
				(FKeyMaterial as TElRSAKeyMaterial).HashAlgorithm = FOAEPParams.HashAlgorithm;
				(FKeyMaterial as TElRSAKeyMaterial).StrLabel = FOAEPParams.StrLabel;
			}
			else if (FGenEncryptAlgorithm == 11)
			{
				(FKeyMaterial as TElRSAKeyMaterial).HashAlgorithm = FPSSParams.HashAlgorithm;
				(FKeyMaterial as TElRSAKeyMaterial).SaltSize = FPSSParams.SaltSize;
			}
			// FGenerate is reset only on success. If an exception is thrown above, it stays true,
			// and SaveToStream keeps re-encoding instead of writing FPData.
			FGenerate = false;
		}

		/// <summary>
		/// Generates a self-signed (root) X.509 certificate with asymmetric key pair.
		/// </summary>
		/// <param name="Algorithm">Signature algorithm to be used.</param>
		/// <param name="DWordsInEncryptKey">The length of the key in 32-bit words.</param>
		/// <remarks>
		/// This procedure is analogous to the <see cref="Generate"/>
		/// method, but it always builds a self-signed certificate, regardless of whether a CA certificate is set.
		/// The value of <see cref="CAAvailable"/> is restored after generation.
		/// </remarks>
		public void CAGenerate(int Algorithm, int DWordsInEncryptKey)
		{
			// Only FCAAvailable is cleared for this call. The CA certificate stays set, and the
			// flag is restored only if Generate returns normally.
			bool savedCAAvailable = FCAAvailable;
			FCAAvailable = false;
			Generate(Algorithm, DWordsInEncryptKey);
			FCAAvailable = savedCAAvailable;
		}

		/// <summary>
		/// Builds a subject certificate based on the request.
		/// </summary>
		/// <param name="Request">Certificate request to use.</param>
		/// <param name="Certificate">Destination certificate.</param>
		/// <remarks>
		/// Use this method to build a certificate signed by this object using a certificate request.
		/// This method will use the subject DN and the public key from the request.
		/// The destination object is cleared before generation.
		/// </remarks>
		public void Generate(TElCertificateRequest Request, TElX509Certificate Certificate)
		{
			SBUtils.__Global.CheckLicenseKey();
			if (!PrivateKeyExists)
			{
				throw new EElCertificateException("Private key not found");
			}
			if (Certificate == null)
			{
				throw new EElCertificateException("Invalid pointer");
			}
			// The request must carry a valid self-signature. Without one, the subject could not be
			// shown to hold the private key for the public key being certified.
			if (!Request.ValidateSignature())
			{
				throw new EElCertificateException("Invalid request signature");
			}
			// Clearing comes before SetCACertificate, so any earlier subject, key and CA on the
			// destination object are dropped first.
			Certificate.ClearData();
			Certificate.SetCACertificate(this);
			Certificate.CAAvailable = true;
			// Each RDN's OID and value are copied with CloneBuffer, so the new certificate does
			// not share arrays with the request.
			Certificate.SubjectRDN.Count = Request.Subject.Count;
			int lastIndex = Request.Subject.Count - 1;
			for (int i = 0; i <= lastIndex; i++)
			{
				Certificate.SubjectRDN.set_OIDs(i, SBUtils.__Global.CloneBuffer(Request.Subject.get_OIDs(i)));
				Certificate.SubjectRDN[i] = SBUtils.__Global.CloneBuffer(Request.Subject[i]);
				Certificate.SubjectRDN.set_Tags(i, Request.Subject.get_Tags(i));
			}
			int size = 0;
			int size2 = 0;
			int size3 = 0;
			int size4 = 0;
			if (Request.PublicKeyAlgorithm == 0 || Request.PublicKeyAlgorithm == 11 || Request.PublicKeyAlgorithm == 12)
			{
				size = 0;
				size2 = 0;
				byte[] modulus = null;
				byte[] exponent = null;
				// Size probe: the first call fills size and size2, the buffers are resized, and
				// the second call copies the RSA modulus and exponent.
				Request.GetRSAParams(ref modulus, ref size, ref exponent, ref size2);
				SBUtils.__Global.SetLength(ref modulus, size);
				SBUtils.__Global.SetLength(ref exponent, size2);
				Request.GetRSAParams(ref modulus, ref size, ref exponent, ref size2);
				Certificate.FKeyMaterial = new TElRSAKeyMaterial(Certificate.CryptoProvider);
				(Certificate.FKeyMaterial as TElRSAKeyMaterial).LoadPublic(modulus, 0, size, exponent, 0, size2);
			}
			else if (Request.PublicKeyAlgorithm == 4)
			{
				size = 0;
				size2 = 0;
				size3 = 0;
				size4 = 0;
				byte[] p = null;
				byte[] q = null;
				byte[] g = null;
				byte[] y = null;
				// The same two-pass pattern as for RSA, here for the four DSA values p, q, g and
				// y.
				Request.GetDSAParams(ref p, ref size, ref q, ref size2, ref g, ref size3, ref y, ref size4);
				SBUtils.__Global.SetLength(ref p, size);
				SBUtils.__Global.SetLength(ref q, size2);
				SBUtils.__Global.SetLength(ref g, size3);
				SBUtils.__Global.SetLength(ref y, size4);
				Request.GetDSAParams(ref p, ref size, ref q, ref size2, ref g, ref size3, ref y, ref size4);
				Certificate.FKeyMaterial = new TElDSAKeyMaterial(Certificate.CryptoProvider);
				(Certificate.FKeyMaterial as TElDSAKeyMaterial).ImportPublicKey(p, 0, size, q, 0, size2, g, 0, size3, y, 0, size4);
			}
			else
			{
				throw new EElCertificateException("Unknown algorithm");
			}
			// This flag makes Generate skip key creation and keep the public key loaded above. The
			// size 16 is passed but not used on this path.
			Certificate.FGeneratingFromRequest = true;
			Certificate.Generate(Request.PublicKeyAlgorithm, 16);
		}

		/// <summary>
		/// Generates a CA-signed certificate with asymmetric key pair.
		/// </summary>
		/// <param name="Parent">Source CA certificate.</param>
		/// <param name="Algorithm">Signature algorithm to be used.</param>
		/// <param name="DWordsInEncryptKey">The length of the key in 32-bit words.</param>
		/// <remarks>
		/// <see cref="Generate"/> generates an asymmetric key pair and builds a destination X.509 certificate
		/// signed with the key of the source CA certificate.
		/// </remarks>
		public void Generate(TElX509Certificate Parent, int Algorithm, int DWordsInEncryptKey)
		{
			SBUtils.__Global.CheckLicenseKey();
			// The parent's private key is required, because the new certificate is signed with it.
			if (!Parent.PrivateKeyExists)
			{
				__Global.RaiseX509Error(20483);
			}
			SetCACertificate(Parent);
			CAAvailable = true;
			// Signature codes are mapped to key algorithm codes (RSA 0, DSA 4) before the call.
			// Generate then treats the value as a key type, and FCACertType picks the signature.
			switch (Algorithm)
			{
				case 1:
				case 2:
				case 3:
				case 7:
				case 8:
				case 9:
				case 10:
				case 13:
					Algorithm = 0;
					break;
				case 5:
					Algorithm = 4;
					break;
			}
			FParent = Parent;
			Generate(Algorithm, DWordsInEncryptKey);
			// FParent is cleared only after a normal return. If Generate throws, it keeps pointing
			// at the parent.
			FParent = null;
		}

		/// <summary>
		/// Starts generation of an asymmetric key pair for the certificate asynchronously in a background thread.
		/// </summary>
		/// <param name="Algorithm">Signature algorithm to use.</param>
		/// <param name="DWordsInEncryptKey">The length of the key in 32-bit words. For example, if a key with length of 256 bits is needed,
		/// the number of words should be set to eight (8).</param>
		/// <remarks>
		/// Use this procedure to start asynchronous generation of an asymmetric key pair.
		/// <para>Key generation will be performed in background, so this method returns immediately.
		/// When key generation is finished, <see cref="AsyncOperationFinished"/> method will return true.
		/// Certificate will be actually generated when <see cref="EndGenerate"/> method is called.</para>
		/// <para>Only RSA and DSA keys can be generated asynchronously.</para>
		/// </remarks>
		public void BeginGenerate(int Algorithm, int DWordsInEncryptKey)
		{
			FGenSignatureAlgorithm = Algorithm;
			bool isRSASignature = (FGenSignatureAlgorithm == 2 || FGenSignatureAlgorithm == 1 || FGenSignatureAlgorithm == 3 || FGenSignatureAlgorithm == 7 || FGenSignatureAlgorithm == 8 || FGenSignatureAlgorithm == 9 || FGenSignatureAlgorithm == 10 || FGenSignatureAlgorithm == 13);
			int encryptAlgorithm;
			if (isRSASignature)
			{
				encryptAlgorithm = 0;
			}
			else if (FGenSignatureAlgorithm == 5)
			{
				encryptAlgorithm = 4;
			}
			else
			{
				encryptAlgorithm = Algorithm;
			}
			FGenEncryptAlgorithm = encryptAlgorithm;
			// Only RSA variants (0, 11, 12) and DSA (4) can be started in the background. Other
			// key types raise EX509Error with no token created.
			if (FGenEncryptAlgorithm == 0 || FGenEncryptAlgorithm == 11 || FGenEncryptAlgorithm == 12)
			{
				// Unlike the synchronous path, both RSA and DSA sizes here are passed in bits,
				// word count × 32. For example, 64 words gives 2048 bits.
				FGenerationToken = SBPKIAsync.__Global.GetGlobalAsyncCalculator().BeginRSAGeneration(DWordsInEncryptKey * 32);
				return;
			}
			if (FGenEncryptAlgorithm != 4)
			{
				throw new EX509Error("Invalid public key algorithm");
			}
			FGenerationToken = SBPKIAsync.__Global.GetGlobalAsyncCalculator().BeginDSAGeneration(DWordsInEncryptKey * 32);
		}

		/// <summary>
		/// Starts an asynchronous generation of an asymmetric key pair for the CA-signed certificate.
		/// </summary>
		/// <param name="Parent">Source CA certificate.</param>
		/// <param name="Algorithm">Signature algorithm to be used.</param>
		/// <param name="DWordsInEncryptKey">The length of the key in 32-bit words.</param>
		/// <remarks>
		/// This procedure is similar to the Generate method with the two exceptions: it executes asynchronously
		/// and it uses the parent CA certificate's key for signing the new certificate.
		/// </remarks>
		public void BeginGenerate(TElX509Certificate Parent, int Algorithm, int DWordsInEncryptKey)
		{
			SBUtils.__Global.CheckLicenseKey();
			bool keyAvailable = true;
			byte[] buffer = null;
			if (Parent.PrivateKeyExists)
			{
				int size = 0;
				// Size probe, then a real save. A size of 0 after the second call means the key
				// could not be exported and is treated the same as having no key.
				Parent.SaveKeyToBuffer(ref buffer, ref size);
				SBUtils.__Global.SetLength(ref buffer, size);
				Parent.SaveKeyToBuffer(ref buffer, ref size);
				SBUtils.__Global.SetLength(ref buffer, size);
				if (size == 0)
				{
					keyAvailable = false;
				}
			}
			else
			{
				keyAvailable = false;
			}
			if (!keyAvailable)
			{
				__Global.RaiseX509Error(20483);
			}
			// Unlike the synchronous parent overload, this copies the CA certificate and key as
			// buffers. The background work then does not depend on the Parent object's later
			// state.
			SetCACertificate(Parent.CertificateBinary);
			SetCAPrivateKey(buffer);
			CAAvailable = true;
			switch (Algorithm)
			{
				case 1:
				case 2:
				case 3:
				case 7:
				case 8:
				case 9:
				case 10:
				case 13:
					Algorithm = 0;
					break;
				case 5:
					Algorithm = 4;
					break;
			}
			FParent = Parent;
			BeginGenerate(Algorithm, DWordsInEncryptKey);
		}

		/// <summary>
		/// Finishes an asynchronous certificate generation.
		/// </summary>
		/// <remarks>
		/// This procedure finalizes asynchronous certificate generation process started with <see cref="BeginGenerate"/> call.
		/// </remarks>
		public void EndGenerate()
		{
			// EndGenerate without a prior BeginGenerate, or after CancelGeneration, throws here,
			// because the token is nulled in both cases.
			if (FGenerationToken == null)
			{
				throw new EX509Error("Certificate is not being generated (use BeginGenerate() method)");
			}
			// The token is freed in finally, so a failed completion still ends the pending
			// operation. A second EndGenerate call then throws.
			try
			{
				if (FGenEncryptAlgorithm == 0 || FGenEncryptAlgorithm == 11 || FGenEncryptAlgorithm == 12)
				{
					CompleteRSAGeneration();
				}
				else if (FGenEncryptAlgorithm == 4)
				{
					CompleteDSAGeneration();
				}
				else
				{
					throw new EX509Error("Invalid public key algorithm");
				}
			}
			finally
			{
				if (FGenerationToken != null)
				{
					object obj = FGenerationToken;
					SBUtils.__Global.FreeAndNil(ref obj);
					FGenerationToken = (obj as TElPublicKeyComputationToken);
				}
			}
			// With key preservation on, Generate(-1, 0) keeps the background-made key and ignores
			// both arguments. The flag is reset even if Generate throws.
			FPreserveKeyMaterial = true;
			try
			{
				Generate(-1, 0);
			}
			finally
			{
				FPreserveKeyMaterial = false;
			}
			// FParent is cleared only when Generate succeeds.
			FParent = null;
		}

		/// <summary>
		/// Cancels certificate generation process started with <see cref="BeginGenerate"/> call.
		/// </summary>
		/// <remarks>
		/// This procedure cancels asynchronous certificate generation process started with <see cref="BeginGenerate"/> call.
		/// </remarks>
		public void CancelGeneration()
		{
			if (FGenerationToken != null)
			{
				try
				{
					// The token is freed even if Cancel throws, so no further End or Cancel call
					// is possible on it.
					FGenerationToken.Cancel();
				}
				finally
				{
					object obj = FGenerationToken;
					SBUtils.__Global.FreeAndNil(ref obj);
					FGenerationToken = (obj as TElPublicKeyComputationToken);
				}
				return;
			}
			throw new EX509Error("Certificate is not being generated (use BeginGenerate() method)");
		}

		/// <summary>
		/// Checks whether the asynchronous generation process is finished or still is under progress.
		/// </summary>
		/// <returns>Returns True if an asynchronous generation process is complete and there is no need to wait for its completion,
		/// or else returns False.
		/// </returns>
		public bool AsyncOperationFinished()
		{
			// Returns false when no operation is pending, not only while one is still running.
			return FGenerationToken != null && FGenerationToken.Finished;
		}

		/// <summary>
		/// Saves the X.509 certificate object into a byte array.
		/// </summary>
		/// <param name="Buffer">Output buffer to receive the result</param>
		/// <returns>Returns True on success.</returns>
		/// <remarks>
		/// Use this function to save the X.509 certificate into an in-memory buffer.
		/// The resulting buffer is large enough to accommodate the certificate data.
		/// </remarks>
        public bool SaveToBuffer(out byte[] Buffer)
        {
            Buffer = null;
            SBUtils.__Global.SetLength(ref Buffer, FAllSize);
            SBUtils.__Global.Move(FPData, 0, Buffer, 0, FAllSize);
            return true;
        }

        /// <summary>
        /// Saves the X.509 certificate object into the byte array passed. Additionally returns the size of the required buffer when
        /// the one provided was not large enough.
        /// </summary>
        /// <param name="Buffer">Output buffer to receive the result.</param>
        /// <param name="Size">Initially, the size of the byte array in Buffer. On exit, the number of bytes written to the buffer,
        /// or the number of bytes required when the function returns false.</param>
        /// <returns>Returns True on success. If the return value is false, Size will indicate the number of bytes required to save
        /// the certificate object</returns>
        /// <remarks>
        /// Use this function to save the X.509 certificate into an in-memory buffer.
        /// </remarks>
        public bool SaveToBuffer(ref byte[] Buffer, ref int Size)
        {
            bool result;
            // When the buffer is too small, nothing is copied and only the size needed is
            // reported. Callers can then allocate and call again.
            if (Size < FAllSize)
            {
                Size = FAllSize;
                result = false;
            }
            else
            {
                Size = FAllSize;
                SBUtils.__Global.Move(FPData, 0, Buffer, 0, FAllSize);
                result = true;
            }
            return result;
		}

		/// <summary>
		///  Saves the private key corresponding to the object into a new byte array.
		/// </summary>
		/// <param name="Buffer">Output buffer that receives the key.</param>
		/// <returns>Returns true if the key material was saved, or false otherwise.</returns>
		public bool SaveKeyToBuffer(out byte[] Buffer)
		{
			Buffer = null;
			int size = 0;
			SaveKeyToBuffer(ref Buffer, ref size);
			SBUtils.__Global.SetLength(ref Buffer, size);
			return SaveKeyToBuffer(ref Buffer, ref size);
		}

		/// <summary>
		/// Saves the private key corresponding to the object into the array provided, or returns the amount of memory
		/// required to perform this operation if the supplied array was not large enough.
		/// </summary>
		/// <param name="Buffer">Output buffer that receives the key.</param>
		/// <param name="Size">Must initially contain the number of bytes in the supplied buffer. On exit, receives the number of 
		/// bytes written to the buffer, or the number of bytes required.</param>
		/// <returns>Returns true if buffer was large enough to save the key material, or false otherwise</returns>
		public bool SaveKeyToBuffer(ref byte[] Buffer, ref int Size)
		{
            bool result;
            try
            {
                if (FKeyMaterial != null)
                {
                    int size = 0;
                    byte[] probe = null;
                    // Probes with a null buffer to learn the secret's size first. The caller's
                    // buffer is written only if it is large enough.
                    FKeyMaterial.SaveSecret(ref probe, 0, ref size);
                    if (size <= Size)
                    {
                        FKeyMaterial.SaveSecret(ref Buffer, 0, ref size);
                        result = true;
                    }
                    else
                    {
                        result = false;
                    }
                    // Size is always set to the key's length, both when too small and on success.
                    // Any exception returns false and leaves Size unchanged.
                    Size = size;
                }
                else result = false;
            }
            catch
            {
                result = false;
            }
            return result;
		}

		/// <summary>
		/// Saves the object data in PEM format.
		/// </summary>
		/// <param name="Buffer">Output buffer.</param>
		/// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase.</param>
		/// <returns>Returns True on success.</returns>
		/// <remarks>
		/// Use this function to save the object into the output buffer in PEM format.</remarks>
		public bool SaveToBufferPEM(out byte[] Buffer, string PassPhrase)
		{
			Buffer = null;
			// Size is passed as -1 here. How Encode treats a negative size is left to SBPEM.
			int size = -1;
			return SaveToBufferPEM(ref Buffer, ref size, PassPhrase);
		}

		/// <summary>
		/// Saves the object data in PEM format.
		/// </summary>
		/// <param name="Buffer">Output buffer.</param>
		/// <param name="Size">Initially, the size of the byte array in Buffer. On exit, the number of bytes written to the buffer.</param>
		/// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase.</param>
		/// <returns>Returns True on success.</returns>
		/// <remarks>
		/// Use this function to save the object into the output buffer in PEM format.</remarks>
		public bool SaveToBufferPEM(ref byte[] Buffer, ref int Size, string PassPhrase)
		{
			byte[] certData = null;
			SBUtils.__Global.SetLength(ref certData, FAllSize);
			int certSize = FAllSize;
			SaveToBuffer(ref certData, ref certSize);
			int passPhraseLength;
			if (PassPhrase != null)
			{
				passPhraseLength = PassPhrase.Length;
			}
			else
			{
				passPhraseLength = 0;
			}
			// An empty or null pass-phrase means the PEM output is not encrypted.
			bool EncryptData = passPhraseLength != 0;
			int outSize = Size;
			bool result = SBPEM.__Global.Encode(certData, ref Buffer, ref outSize, "CERTIFICATE", EncryptData, PassPhrase);
			Size = outSize;
			return result;
		}

		/// <summary>
		/// Saves the private key corresponding to the object into the output buffer in PEM format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase (the private key pass-phrase).</param>
		/// <returns>Returns true if method succeeds and false otherwise.</returns>
		public bool SaveKeyToBufferPEM(out byte[] Buffer, string PassPhrase)
		{
			Buffer = null;
			byte[] keyData;
			SaveKeyToBuffer(out keyData);
			int passPhraseLength;
			if (PassPhrase != null)
			{
				passPhraseLength = PassPhrase.Length;
			}
			else
			{
				passPhraseLength = 0;
			}
			bool EncryptData = passPhraseLength != 0;
			string text;
			// As in the overload with a size, algorithms 11 and 12 get the "RSA PRIVATE KEY"
			// label here.
			if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0 || FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 11 || FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 12)
			{
				text = "RSA PRIVATE KEY";
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 4)
			{
				text = "DSA PRIVATE KEY";
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 6)
			{
				text = "DH PRIVATE KEY";
			}
			else
			{
				text = "PRIVATE KEY";
			}
			int outSize = -1;
			return SBPEM.__Global.Encode(keyData, ref Buffer, ref outSize, text, EncryptData, PassPhrase);
		}

		/// <summary>
		/// Saves the private key corresponding to the object into the output buffer in PEM format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="Size">Initially, the size of the byte array in Buffer. On exit, the number of bytes written to the buffer.</param>
		/// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase (the private key pass-phrase).</param>
		/// <returns>Returns true if method succeeds and false otherwise.</returns>
		public bool SaveKeyToBufferPEM(ref byte[] Buffer, ref int Size, string PassPhrase)
		{
			int keySize = 0;
			byte[] keyData = null;
			SBUtils.__Global.SetLength(ref keyData, 0);
			SaveKeyToBuffer(ref keyData, ref keySize);
			SBUtils.__Global.SetLength(ref keyData, keySize);
			SaveKeyToBuffer(ref keyData, ref keySize);
			bool result;
			// No key material means nothing is written. Size is set to 0 and false is returned.
			if (keySize == 0)
			{
				Size = 0;
				result = false;
				return result;
			}
			int passPhraseLength;
			if (PassPhrase != null)
			{
				passPhraseLength = PassPhrase.Length;
			}
			else
			{
				passPhraseLength = 0;
			}
			bool EncryptData = passPhraseLength != 0;
			int outSize = Size;
			string text;
			if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 0 || FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 11 || FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 12)
			{
				text = "RSA PRIVATE KEY";
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 4)
			{
				text = "DSA PRIVATE KEY";
			}
			else if (FtbsCertificate.FSubjectPublicKeyInfo.PublicKeyAlgorithm == 6)
			{
				text = "DH PRIVATE KEY";
			}
			else
			{
				text = "PRIVATE KEY";
			}
			result = SBPEM.__Global.Encode(keyData, ref Buffer, ref outSize, text, EncryptData, PassPhrase);
			Size = outSize;
			return result;
		}

		/// <summary>
		/// Saves an X.509 certificate to a PFX (PKCS#12) in-memory file.
		/// </summary>
		/// <param name="Buffer">Buffer for the output.</param>
		/// <param name="Password">Password to seal the PFX data with.</param>
		/// <param name="KeyEncryptionAlgorithm">Algorithm for private key encryption.</param>
		/// <param name="CertEncryptionAlgorithm">Algorithm for certificate encryption.</param>
		/// <returns>0 on success.</returns>
		/// <remarks>
		/// <para>This method saves the certificate object to a PFX file. The resulting in-memory byte array is large enough to accommodate the entire PFX file.
		/// To save the file to an existing buffer use <see cref="SaveToBufferPFX(ref byte[], ref int, string, int, int)"/> method.</para>
		/// </remarks>
        public int SaveToBufferPFX(out byte[] Buffer, string Password, int KeyEncryptionAlgorithm, int CertEncryptionAlgorithm)
        {
            Buffer = null;
            int tempSize = 0;
            // The 4096-byte allocation is replaced, because tempSize starts at 0. The first call
            // then returns 7956 together with the size needed.
            SBUtils.__Global.SetLength(ref Buffer, 4096);
            int result = SaveToBufferPFX(ref Buffer, ref tempSize, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
            // 7956 means the buffer was too small. The buffer is resized to the size reported and
            // the call is made once more.
            if (result == 7956)
            {
                SBUtils.__Global.SetLength(ref Buffer, tempSize);
                result = SaveToBufferPFX(ref Buffer, ref tempSize, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
            }
            else if (result == 0)
            {
                SBUtils.__Global.SetLength(ref Buffer, tempSize);
            }
            return result;
		}

		/// <summary>
		/// Saves an X509 certificate to a PFX (PKCS#12) buffer.
		/// </summary>
		/// <param name="Buffer">Buffer for the output.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of bytes
		/// required to save the PFX data.</param>
		/// <param name="Password">Password to seal the PFX data with.</param>
		/// <param name="KeyEncryptionAlgorithm">Algorithm for private key encryption.</param>
		/// <param name="CertEncryptionAlgorithm">Algorithm for certificate encryption.</param>
		/// <returns>0 on success.</returns>
		/// <remarks>
		/// This method saves the certificate object to a PFX buffer. Returns 7956 and the
		/// required buffer size if the input buffer is not large enough.
		/// </remarks>
		public int SaveToBufferPFX(ref byte[] Buffer, ref int Size, string Password, int KeyEncryptionAlgorithm, int CertEncryptionAlgorithm)
		{
			TElPKCS12Message tElPKCS12Message = new TElPKCS12Message();
			// The PKCS#12 key derivation uses a fixed 2048 iterations.
			tElPKCS12Message.Iterations = 2048;
			tElPKCS12Message.KeyEncryptionAlgorithm = KeyEncryptionAlgorithm;
			tElPKCS12Message.CertEncryptionAlgorithm = CertEncryptionAlgorithm;
			tElPKCS12Message.Password = Password;
			int result;
			try
			{
				// The certificate is added with true, the flag the PKCS#12 and PKCS#7 writers also
				// use elsewhere in this file.
				tElPKCS12Message.Certificates.Add(this, true);
				result = tElPKCS12Message.SaveToBuffer(ref Buffer, ref Size);
			}
			finally
			{
				object obj = tElPKCS12Message;
				SBUtils.__Global.FreeAndNil(ref obj);
				tElPKCS12Message = (obj as TElPKCS12Message);
			}
			return result;
		}

		/// <summary>
		/// Saves an X509 certificate to a PFX (PKCS#12) buffer.
		/// </summary>
		/// <param name="Buffer">Buffer for the output.</param>
		/// <param name="StartIndex">Index in the buffer where to write the PFX value.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of bytes
		/// required to save the PFX data.</param>
		/// <param name="Password">Password to seal the PFX data with.</param>
		/// <returns>0 on success; 7956 if the buffer is not large enough.</returns>
		/// <remarks>
		/// This method saves the certificate object to PFX buffer (placing the result at the StartIndex in the buffer).
		/// </remarks>
		public int SaveToBufferPFX(ref byte[] Buffer, int StartIndex, ref int Size, string Password)
		{
			byte[] pfxData;
			// Codes 29187 and 29189 are the default key and certificate encryption algorithms, the
			// same ones SaveToStreamPFX(Stream, string) uses.
			int result = SaveToBufferPFX(out pfxData, Password, 29187, 29189);
			if (result == 0)
			{
				int pfxLength;
				if (pfxData != null)
				{
					pfxLength = pfxData.Length;
				}
				else
				{
					pfxLength = 0;
				}
				// The whole PFX is built first. If it does not fit in Size, the size needed is
				// returned with 7956 and the buffer is left unchanged.
				if (pfxLength > Size)
				{
					Size = pfxLength;
					result = 7956;
				}
				else
				{
					Size = pfxLength;
					// Only the length is checked against Size. The caller must make sure
					// StartIndex + Size fits inside Buffer.
					SBUtils.__Global.Move(pfxData, 0, Buffer, StartIndex, Size);
				}
			}
			return result;
		}

		/// <summary>
		/// Saves an X509 certificate to an in-memory file in Software Publisher's Certificate format.
		/// </summary>
		/// <param name="Buffer">Buffer for the output.</param>
		/// <returns>0 on success.</returns>
		/// <remarks>
		/// <para>This method saves the certificate object to an in-memory buffer as a Software Publisher's Certificate.
		/// The resulting in-memory byte array is large enough to accommodate the entire SPC file.</para>
		/// <para> To save the file to an existing buffer use <see cref="SaveToBufferSPC"/> method instead.</para>
		/// </remarks>
        public int SaveToBufferSPC(out byte[] Buffer)
        {
            Buffer = null;
            int size = 0;
            SaveToBufferSPC(ref Buffer, ref size);
            SBUtils.__Global.SetLength(ref Buffer, size);
            int result = SaveToBufferSPC(ref Buffer, ref size);
            SBUtils.__Global.SetLength(ref Buffer, size);
            return result;
		}

		/// <summary>
		/// Saves an X509 certificate to an in-memory buffer in Software Publisher's Certificate format.
		/// </summary>
		/// <param name="Buffer">Buffer for the output.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of bytes
		/// required to save the SPC data.</param>
		/// <returns>0 on success.</returns>
		/// <remarks>
		/// This method saves the certificate object to an in-memory buffer in SPC format. Returns 20487 if the data
		/// could not be written to the buffer.
		/// </remarks>
		public int SaveToBufferSPC(ref byte[] Buffer, ref int Size)
		{
			TElPKCS7Message tElPKCS7Message = new TElPKCS7Message();
			int result;
			try
			{
				tElPKCS7Message.ContentType = TSBPKCS7ContentType.ctSignedData;
				// The certificate is wrapped in a signed-data message with no signers, which is
				// the SPC layout.
				tElPKCS7Message.SignedData.Version = 1;
				tElPKCS7Message.SignedData.Certificates.Add(this, true);
				if (tElPKCS7Message.SaveToBuffer(ref Buffer, ref Size))
				{
					result = 0;
				}
				else
				{
					result = 20487;
				}
			}
			finally
			{
				object obj = tElPKCS7Message;
				SBUtils.__Global.FreeAndNil(ref obj);
				tElPKCS7Message = (obj as TElPKCS7Message);
			}
			return result;
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in Microsoft's PRIVATEKEYBLOB format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <returns>0 on success, or an error code.</returns>
		public int SaveKeyToBufferMS(out byte[] Buffer)
		{
			Buffer = null;
			int size = -1;
			return SaveKeyToBufferMS(ref Buffer, ref size);
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in Microsoft's PRIVATEKEYBLOB format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of
		/// bytes required to save the PRIVATEKEYBLOB data</param>
		/// <returns>0 on success, or an error code.</returns>
		public int SaveKeyToBufferMS(ref byte[] Buffer, ref int Size)
		{
			byte[] keyData;
			int result;
			if (SaveKeyToBuffer(out keyData))
			{
				// The original Size is kept so a failed write can be classed. If the needed size
				// grew beyond it, the result is 8452. Any other failure gives 8450.
				int tempSize = Size;
				bool written;
				if (PublicKeyAlgorithm == 0)
				{
					written = SBMSKeyBlob.__Global.WriteMSKeyBlob(keyData, ref Buffer, ref Size, 1);
				}
				else
				{
					// Only RSA (blob type 1) and DSA (blob type 2) can be written as a
					// PRIVATEKEYBLOB. Any other key type returns 8454.
					if (PublicKeyAlgorithm != 4)
					{
						result = 8454;
						return result;
					}
					written = SBMSKeyBlob.__Global.WriteMSKeyBlob(keyData, ref Buffer, ref Size, 2);
				}
				if (written)
				{
					result = 0;
				}
				else if (tempSize < Size)
				{
					result = 8452;
				}
				else
				{
					result = 8450;
				}
			}
			else
			{
				result = 8453;
			}
			return result;
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in Microsoft .NET Framework XML key format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <returns>0 on success, or an error code.</returns>
		/// <remarks>Currently this functionality is not implemented and calling this method will result in error.</remarks>
		public int SaveKeyToBufferNET(out byte[] Buffer)
		{
			Buffer = null;
			return -1;
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in Microsoft .NET Framework XML key format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of
		/// bytes required to save the key.</param>
		/// <returns>0 on success, or an error code.</returns>
		/// <remarks>Currently this functionality is not implemented and calling this method will result in error.</remarks>
		public int SaveKeyToBufferNET(ref byte[] Buffer, ref int Size)
		{
			return -1;
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in PVK format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="Password">Password to seal the key with. May be an empty string.</param>
		/// <param name="UseStrongEncryption">If true, a strong encryption is used. Otherwise, a weak encryption is used.</param>
		/// <returns>0 on success, or an error code.</returns>
		public int SaveKeyToBufferPVK(out byte[] Buffer, string Password, bool UseStrongEncryption = true)
		{
			Buffer = null;
			int size = 0;
			SaveKeyToBufferPVK(ref Buffer, ref size, Password, UseStrongEncryption);
			SBUtils.__Global.SetLength(ref Buffer, size);
			int result = SaveKeyToBufferPVK(ref Buffer, ref size, Password, UseStrongEncryption);
			SBUtils.__Global.SetLength(ref Buffer, size);
			return result;
		}

		/// <summary>
		/// Saves the certificate's key into the memory buffer in PVK format.
		/// </summary>
		/// <param name="Buffer">Output buffer the key should be saved to.</param>
		/// <param name="Size">Initially, the number of bytes in the supplied buffer. On exit, receives the number of bytes
		/// required to save the key in PVK format.</param>
		/// <param name="Password">Password to seal the key with. May be an empty string.</param>
		/// <param name="UseStrongEncryption">If true, a strong encryption is used. Otherwise, a weak encryption is used.</param>
		/// <returns>0 on success, or an error code.</returns>
		public int SaveKeyToBufferPVK(ref byte[] Buffer, ref int Size, string Password, bool UseStrongEncryption = true)
		{
			int keySize = 0;
			byte[] keyData = null;
			SaveKeyToBuffer(ref keyData, ref keySize);
			int result;
			// A zero probe size or no private key gives 20483 before any further work.
			if (keySize == 0 || !PrivateKeyExists)
			{
				result = 20483;
			}
			else
			{
				SBUtils.__Global.SetLength(ref keyData, keySize);
				if (!SaveKeyToBuffer(ref keyData, ref keySize))
				{
					result = 20483;
				}
				else
				{
					SBUtils.__Global.SetLength(ref keyData, keySize);
					byte keyType;
					if (PublicKeyAlgorithm == 0)
					{
						keyType = 1;
					}
					else
					{
						if (PublicKeyAlgorithm != 4)
						{
							result = 20484;
							return result;
						}
						keyType = 2;
					}
					int blobSize = 0;
					byte[] blob = null;
					SBMSKeyBlob.__Global.WriteMSKeyBlob(keyData, ref blob, ref blobSize, keyType);
					SBUtils.__Global.SetLength(ref blob, blobSize);
					if (!SBMSKeyBlob.__Global.WriteMSKeyBlob(keyData, ref blob, ref blobSize, keyType))
					{
						result = 20485;
					}
					else
					{
						// The first 8 bytes of the blob are left in plain text, and only the rest
						// is encrypted. A blob shorter than 8 bytes is rejected.
						if (blobSize < 8)
						{
							result = 20486;
						}
						else
						{
							int passwordLength;
							if (Password != null)
							{
								passwordLength = Password.Length;
							}
							else
							{
								passwordLength = 0;
							}
							byte[] saltValue = null;
							TPVKHeader header;
							if (passwordLength > 0)
							{
								// An encrypted PVK needs header + 16 salt bytes + blob. For
								// example, a 596-byte blob with a 24-byte header needs 636 bytes.
								// On failure, only the size is reported.
								if (Size < blobSize + 16 + Marshal.SizeOf(typeof(TPVKHeader)))
								{
									result = 20487;
									Size = blobSize + 16 + Marshal.SizeOf(typeof(TPVKHeader));
									return result;
								}
								// A new salt is made for each call, so encrypting the same key
								// twice gives different output.
								saltValue = GeneratePVKSalt();
								// The derived key depends on the strength flag: a weak key is used
								// when UseStrongEncryption is false.
								byte[] encryptionKey = __Global.PVK_DeriveKey(SBUtils.__Global.BytesOfString(Password), saltValue, !UseStrongEncryption);
								byte[] encryptedPart = null;
								SBUtils.__Global.SetLength(ref encryptedPart, blobSize - 8);
								int encryptedLength;
								if (encryptedPart != null)
								{
									encryptedLength = encryptedPart.Length;
								}
								else
								{
									encryptedLength = 0;
								}
								SBUtils.__Global.Move(blob, 8, encryptedPart, 0, encryptedLength);
								EncryptPVKData(encryptionKey, ref encryptedPart);
								SBUtils.__Global.Move(encryptedPart, 0, blob, 8, blobSize - 8);
								header.encrypted = 1u;
								header.saltlen = 16u;
							}
							else
							{
								if (Size < blobSize + Marshal.SizeOf(typeof(TPVKHeader)))
								{
									result = 20487;
									Size = blobSize + Marshal.SizeOf(typeof(TPVKHeader));
									return result;
								}
								header.encrypted = 0u;
								header.saltlen = 0u;
							}
							header.magic = 2964713758u;
							header.reserved = 0u;
							if (keyType == 1)
							{
								header.keytype = 1u;
							}
							else
							{
								header.keytype = 2u;
							}
							header.keylen = (uint) blobSize;
							SBUtils.__Global.Move(SBUtils.__Global.StructureToByteArray(header), 0, Buffer, 0, Marshal.SizeOf(typeof(TPVKHeader)));
							// When there is no password, saltlen is 0, so this copies nothing even
							// though saltValue is null.
							SBUtils.__Global.Move(saltValue, 0, Buffer, Marshal.SizeOf(typeof(TPVKHeader)), (int) header.saltlen);
							SBUtils.__Global.Move(blob, 0, Buffer, Marshal.SizeOf(typeof(TPVKHeader)) + (int) header.saltlen, blobSize);
							// The total written is header + saltlen + blobSize.
							Size = Marshal.SizeOf(typeof(TPVKHeader)) + (int) header.saltlen + blobSize;
							result = 0;
						}
					}
				}
			}
			return result;
		}

        /// <summary>
        /// Saves the X.509 certificate object into the supplied managed stream.
        /// </summary>
        /// <param name="Stream">A stream to save the certificate to.</param>
        /// <remarks>
        /// Use this procedure to save the X.509 certificate into a generic stream.
        /// </remarks>
        public void SaveToStream(Stream Stream)
        {
            // Once the certificate is generated, FPData holds the encoded certificate. During
            // Generate, the certificate is re-encoded from its parts and signed.
            if (!FGenerate)
            {
                Stream.Write(FPData, 0, FAllSize);
            }
            else
            {
                byte[][] array = null;
                SBUtils.__Global.SetLength(ref array, 3);
                array[0] = WriteTBSCertificate();
                array[1] = WriteSignatureAlgorithm();
                // The signature is computed over the encoded TBS part, so array[0] must be built
                // first.
                array[2] = WriteSignatureValue(array[0]);
                byte[] array2 = QUABELIO.__Global.WriteSequence(array);
                Stream.Write(array2, 0, (array2 != null) ? array2.Length : 0);
            }
        }

        /// <summary>
        /// Saves the certificate's key into the supplied managed stream.
        /// </summary>
        /// <param name="Stream">A stream to save the key to.</param>
        /// <remarks>
        /// Use this method to save the certificate's key into the generic stream.
        /// </remarks>
        public void SaveKeyToStream(Stream Stream)
        {
            int num = 0;
            byte[] array = null;
            SBUtils.__Global.SetLength(ref array, num);
            SaveKeyToBuffer(ref array, ref num);
            SBUtils.__Global.SetLength(ref array, num);
            SaveKeyToBuffer(ref array, ref num);
            Stream.Write(array, 0, num);
		}

        /// <summary>
        /// Saves the certificate object into the supplied managed stream in PEM format.
        /// </summary>
        /// <param name="Stream">A stream to save the data to.</param>
        /// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase.</param>
        /// <remarks>
        /// Use this procedure to save the X.509 certificate into a generic stream in PEM format.
        /// </remarks>
        public void SaveToStreamPEM(Stream Stream, string PassPhrase)
        {
            byte[] array = null;
            // The buffer is assumed to be 4× the DER size, with room for base64 (about 4/3), line
            // breaks and headers. Encode's result is not checked, so num is written as is.
            SBUtils.__Global.SetLength(ref array, FAllSize * 4);
            int num = (array != null) ? array.Length : 0;
            SaveToBufferPEM(ref array, ref num, PassPhrase);
            Stream.Write(array, 0, num);
        }

        /// <summary>
        /// Saves the certificate's key into the supplied managed stream in PEM format.
        /// </summary>
        /// <param name="Stream">The stream to save the object to.</param>
        /// <param name="PassPhrase">Either an empty string if no password is used, or the actual pass-phrase (the private key pass-phrase).</param>
        /// <remarks>
        /// Use this method to save the certificate's key into the given stream in the PEM format.
        /// For example, 'RSA PRIVATE KEY' is used for RSA keys and 'DSA PRIVATE KEY' for DSA keys.
        /// </remarks>
        public void SaveKeyToStreamPEM(Stream Stream, string PassPhrase)
        {
            int num = 0;
            byte[] array = null;
            // Size probe, then the real encode. If there is no key, num stays 0 and nothing is
            // written to the stream.
            SBUtils.__Global.SetLength(ref array, num);
            SaveKeyToBufferPEM(ref array, ref num, PassPhrase);
            SBUtils.__Global.SetLength(ref array, num);
            SaveKeyToBufferPEM(ref array, ref num, PassPhrase);
            Stream.Write(array, 0, num);
        }

		/// <summary>
		/// Saves an X509 certificate to a managed stream in PFX (PKCS#12) format.
		/// </summary>
		/// <param name="Stream">Managed stream for the output.</param>
		/// <param name="Password">Password to seal the PFX data with.</param>
		/// <param name="KeyEncryptionAlgorithm">Algorithm for private key encryption.</param>
		/// <param name="CertEncryptionAlgorithm">Algorithm for certificate encryption.</param>
		/// <returns>0 on success.</returns>
        public int SaveToStreamPFX(Stream Stream, string Password, int KeyEncryptionAlgorithm, int CertEncryptionAlgorithm)
        {
            int num = 0;
            byte[] array = null;
            SBUtils.__Global.SetLength(ref array, 0);
            // The first call with an empty buffer only reports the size needed. The stream is
            // written only if the second call returns 0.
            SaveToBufferPFX(ref array, ref num, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
            SBUtils.__Global.SetLength(ref array, num);
            int num2 = SaveToBufferPFX(ref array, ref num, Password, KeyEncryptionAlgorithm, CertEncryptionAlgorithm);
            if (num2 == 0)
            {
                Stream.Write(array, 0, num);
            }
            return num2;
        }

        /// <summary>
        /// Saves an X509 certificate to a managed stream in PFX (PKCS#12) format.
        /// </summary>
        /// <param name="Stream">Managed stream for the output.</param>
        /// <param name="Password">Password to seal the PFX data with.</param>
        /// <returns>0 on success.</returns>
        /// <remarks>
        /// The default key and certificate encryption algorithms are used.
        /// </remarks>
        public int SaveToStreamPFX(Stream Stream, string Password)
        {
            return SaveToStreamPFX(Stream, Password, 29187, 29189);
        }

        /// <summary>
        /// Saves an X509 certificate to a managed stream in Software Publisher's Certificate format.
        /// </summary>
        /// <param name="Stream">Managed stream for the output.</param>
        /// <returns>0 on success.</returns>
        /// <remarks>
        /// Use this method to save the certificate to a stream in SPC format.
        /// </remarks>
        public int SaveToStreamSPC(Stream Stream)
        {
            int num = 0;
            byte[] array = null;
            // The same two-pass pattern: probe for the SPC size, allocate, then encode and write
            // only on success.
            SaveToBufferSPC(ref array, ref num);
            SBUtils.__Global.SetLength(ref array, num);
            int num2 = SaveToBufferSPC(ref array, ref num);
            if (num2 == 0)
            {
                Stream.Write(array, 0, num);
            }
            return num2;
        }
    }

}

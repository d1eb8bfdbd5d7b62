/*
 * Produces a Base64 RSA signature over a UTF-8 string with a password-protected private key, and
 * checks that such a key matches a certificate's public key. Both seal methods route to Sellar and
 * differ only in the algorithm name. Results and failures leave through the Sello and MensajeError
 * properties instead of exceptions, so a caller checks the bool first and then reads the matching
 * property. The path overload of ValidarPareja checks that both files exist, reads them and hands
 * the bytes to the byte overload.
 */
namespace QuasaRo.Utilerias.SelloDigital
{
    using System;
    using System.IO;
    using System.Security.Cryptography.X509Certificates;
    using System.Text;
    using Org.BouncyCastle.Crypto;
    using Org.BouncyCastle.Crypto.Parameters;
    using Org.BouncyCastle.Security;

    /// <summary>
    /// Seal of the original string with the CSD: the SAT .key (PKCS#8 encrypted, DER) is opened
    /// with its password and the UTF-8 text is signed with RSA (SHA-1 for CFDI 3.2, SHA-256 for
    /// 3.3), in Base64.
    /// </summary>
    public class SelloDigital
    {
        /// <summary>
        /// Last seal produced. Sellar sets it to null on failure, and ValidarPareja never touches
        /// it.
        /// </summary>
        public string Sello { get; private set; }

        /// <summary>
        /// Written only on failure and never cleared on success, so it is meaningful only right
        /// after a false return.
        /// </summary>
        public string MensajeError { get; private set; }

        public bool GenerarSelloDigitalSHA1(byte[] keyFile, string passwordKey, string cadenaOriginal)
        {
            return this.Sellar("SHA1withRSA", keyFile, passwordKey, cadenaOriginal);
        }

        public bool GenerarSelloDigitalSHA2(byte[] keyFile, string passwordKey, string cadenaOriginal)
        {
            return this.Sellar("SHA256withRSA", keyFile, passwordKey, cadenaOriginal);
        }

        /// <summary>
        /// True when the password opens the key and the key belongs to the certificate's public key.
        /// </summary>
        public bool ValidarPareja(byte[] cerFile, byte[] keyFile, string passwordKey)
        {
            try
            {
                // DecryptKey throws on a wrong password or malformed key, and the cast throws for
                // a non-RSA key; the catch below turns both into a false return.
                var llave = (RsaPrivateCrtKeyParameters)PrivateKeyFactory.DecryptKey(passwordKey.ToCharArray(), keyFile);
                var publica = (RsaKeyParameters)DotNetUtilities.FromX509Certificate(new X509Certificate2(cerFile)).GetPublicKey();
                // The pair matches only when both the modulus and the public exponent equal the
                // certificate's. The BigInteger values are compared by value.
                if (!llave.Modulus.Equals(publica.Modulus) || !llave.PublicExponent.Equals(publica.Exponent))
                {
                    this.MensajeError = "El certificado y la llave privada no corresponden.";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                this.MensajeError = "No fue posible abrir la llave privada o el certificado: " + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// A missing path returns false with its own message before any read; otherwise the result
        /// and message come from the byte overload.
        /// </summary>
        public bool ValidarPareja(string rutaCer, string rutaKey, string passwordKey)
        {
            if (!File.Exists(rutaCer) || !File.Exists(rutaKey))
            {
                this.MensajeError = "No existe el archivo del certificado o de la llave privada.";
                return false;
            }
            return this.ValidarPareja(File.ReadAllBytes(rutaCer), File.ReadAllBytes(rutaKey), passwordKey);
        }

        private bool Sellar(string algoritmo, byte[] keyFile, string passwordKey, string cadenaOriginal)
        {
            try
            {
                // The key is decrypted again on every call; nothing is cached between seals.
                AsymmetricKeyParameter llave = PrivateKeyFactory.DecryptKey(passwordKey.ToCharArray(), keyFile);
                // An unknown algorithm name makes GetSigner throw, which lands in the catch below.
                ISigner signer = SignerUtilities.GetSigner(algoritmo);
                signer.Init(true, llave);
                // The signature covers these UTF-8 bytes, so the same text encoded differently
                // would give a different seal.
                byte[] datos = Encoding.UTF8.GetBytes(cadenaOriginal);
                signer.BlockUpdate(datos, 0, datos.Length);
                this.Sello = Convert.ToBase64String(signer.GenerateSignature());
                return true;
            }
            catch (Exception ex)
            {
                // Cleared so that a seal left from an earlier successful call cannot be read as
                // this call's result.
                this.Sello = null;
                this.MensajeError = "No fue posible generar el sello digital: " + ex.Message;
                return false;
            }
        }
    }
}

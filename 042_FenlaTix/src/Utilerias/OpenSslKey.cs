using System;
using System.Text;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Security;

namespace FenlaTix.Utilerias {
    /// <summary>
    /// Seals the original string with the CSD private key: the SAT .key (PKCS#8 encrypted, DER)
    /// is opened with its password and the UTF-8 text is signed with RSA SHA-256, in Base64.
    /// </summary>
    public class OpenSslKey {
        public string SelloDigital { get; set; }
        public string ErrorMessage { get; set; }

        /// <summary>
        /// A wrong password or a damaged key leaves SelloDigital null and the reason in ErrorMessage.
        /// </summary>
        public static OpenSslKey SignString(byte[] keyFile, string keyPassword, string cadena) {
            var resultado = new OpenSslKey();
            try {
                AsymmetricKeyParameter llave = PrivateKeyFactory.DecryptKey(keyPassword.ToCharArray(), keyFile);
                ISigner signer = SignerUtilities.GetSigner("SHA256withRSA");
                signer.Init(true, llave);
                byte[] datos = Encoding.UTF8.GetBytes(cadena);
                signer.BlockUpdate(datos, 0, datos.Length);
                resultado.SelloDigital = Convert.ToBase64String(signer.GenerateSignature());
            } catch (Exception ex) {
                resultado.ErrorMessage = ex.Message;
            }
            return resultado;
        }
    }
}

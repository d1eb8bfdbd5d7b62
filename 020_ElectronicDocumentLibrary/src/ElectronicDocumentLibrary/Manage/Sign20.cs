/*
 * Prepares SHA-1 RSA signing for version 2.0 documents by overriding how Sign10 builds its crypto
 * object. CreateCryptoBase writes the bytes to sign into one inherited stream and the UTF-8 bytes
 * of any existing signature text into another. It rewinds each stream to position 0 so that
 * reading starts at the beginning. It returns a PKCS#1 RSA object that hashes the input itself and
 * gives Base64 output.
 */
using System.Text;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Complementos;
using SBCryptoProv;
using SBPublicKeyCrypto;
using SBUtils;
using Shared;

namespace ElectronicDocumentLibrary.Manage
{
    public class Sign20 : Sign10
    {
	    #region Métodos protegidos
		protected override TElRSAPublicKeyCrypto CreateCryptoBase(byte[] textToSign, string textSigned, TElPublicKeyMaterial keyMaterial)
        {
            StreamToSign.Write(textToSign, 0, textToSign.Length);
            // Without the rewind, a read would start at the end of what was just written and find
            // no data.
            StreamToSign.Position = 0;

            var buffer = Encoding.UTF8.GetBytes(textSigned);
            StreamSigned.Write(buffer, 0, buffer.Length);
            StreamSigned.Position = 0;

            var publicKeyCrypto = new TElRSAPublicKeyCrypto(SBConstants.__Global.SB_OID_SHA1_RSAENCRYPTION, null);
            // The input is raw text rather than a precomputed hash, so the crypto object computes
            // the SHA-1 digest itself.
            publicKeyCrypto.InputIsHash = false;
            publicKeyCrypto.UseAlgorithmPrefix = true;
            publicKeyCrypto.OutputEncoding = TSBPublicKeyCryptoEncoding.pkeBase64;
            publicKeyCrypto.CryptoType = TSBRSAPublicKeyCryptoType.rsapktPKCS1;
            publicKeyCrypto.KeyMaterial = keyMaterial;

            // The input is decoded from Base64 only when a signature text is given, matching the
            // output encoding.
            if (!StringManage.IsEmpty(textSigned))
                publicKeyCrypto.InputEncoding = TSBPublicKeyCryptoEncoding.pkeBase64;

            return publicKeyCrypto;
        }
        #endregion

        #region Constructor

        /// <summary>
        /// The constructor is private; NewEntity is the only way to create an instance.
        /// </summary>
        private Sign20()
        {
        }
        #endregion

        #region Métodos públicos

        public static Sign20 NewEntity()
        {
            return new Sign20();
        }
        #endregion
    }
}

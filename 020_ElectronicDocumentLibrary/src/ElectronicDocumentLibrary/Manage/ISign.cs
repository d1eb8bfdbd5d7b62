/*
 * Contract for producing and checking a text signature with given key material; each call returns
 * a success flag plus error text.
 */
using SBPublicKeyCrypto;

namespace ElectronicDocumentLibrary.Manage
{
    public interface ISign
    {
        bool Execute(string textToSign, ref string textSigned, TElPublicKeyMaterial keyMaterial, ref string errorText);
        bool Validate(string textToValidate, string textSigned, TElPublicKeyMaterial keyMaterial, ref string errorText);
    }
}

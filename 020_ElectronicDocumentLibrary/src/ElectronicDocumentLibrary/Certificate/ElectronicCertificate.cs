/*
 * Loads an X.509 certificate, optionally with a private key, from a file, a stream or Base64 text,
 * and checks whether it may sign for a given RFC. The file and Base64 overloads of NewEntity both
 * end in the stream overload. That overload detects the format, loads the certificate and, for DER
 * only, a PKCS#8 key, then builds Information from what was loaded. Each instance owns its wrapped
 * TElX509Certificate and releases it in Dispose; the static IsValidToSign overloads call Dispose
 * themselves.
 */
using ElectronicDocumentLibrary.Manage;
using SBPKCS8;
using SBX509;
using System;
using System.IO;
using ElectronicDocumentLibrary.Document;

namespace ElectronicDocumentLibrary.Certificate
{
    public class ElectronicCertificate : IDisposable
    {
        /// <summary>
        /// Created in the private constructor, filled by NewEntity and released by Dispose.
        /// </summary>
        private readonly TElX509Certificate elx509;

        /// <summary>
        /// The switch in NewEntity reads these values by casting the integer that
        /// DetectCertFileFormat returns, so they must match that method's results; any other
        /// integer reaches the default case and raises ArgumentOutOfRangeException.
        /// </summary>
        private enum CertificateFormat
        {
            Unknown = 0,
            DER = 1,
            PEM = 2,
            PFX = 3,
        }

        /// <summary>
        /// NewEntity sets this only after the certificate has loaded, so every instance it returns
        /// has it; IsValidToSign reads the subject from it.
        /// </summary>
        public Information Information { get; private set; }

        /// <summary>
        /// Runs four checks in order and stops at the first failure, putting its message in
        /// errorText: the RFC format, validation against the authority list, a non-empty
        /// organization unit, and the RFC appearing inside Subject.Id. Id joins the subject RDN
        /// values with " / ", so the last check is a substring test; for example, Id "NAME / ABC123
        /// / " passes for rfc "ABC123". errorText is empty when the method returns true.
        /// </summary>
        public bool IsValidToSign(string rfc, CertificateAuthorityList certificateAuthorityList, ref string errorText)
        {
            errorText = string.Empty;
            if (!Utils.Internal.IsRFCValid(rfc))
            {
                errorText = "El RFC del emisor no es válido.";
                return false;
            }

            if (!certificateAuthorityList.ValidateWithCertificateAuthority(this))
            {
                errorText = "El certificado definido para firmar no es válido contra la autoridad certificadora";
                return false;
            }

            if (Shared.StringManage.IsEmpty(Information.Subject.OrganizationUnit))
            {
                errorText = "El certificado definido para firmar, no es un certiticado de sello.";
                return false;
            }

            if (Information.Subject.Id.IndexOf(rfc) == -1)
            {
                errorText = "El RFC del emisor no coincide con la información del certiticado de sello.";
                return false;
            }
            return true;
        }

        /// <summary>
        /// Any exception thrown while building the certificate becomes errorText and a false result
        /// instead of propagating. The finally block disposes the certificate whether validation
        /// passes or fails, and does nothing when construction produced no certificate.
        /// </summary>
        public static bool IsValidToSign
        (
            Stream fileStream
            , Stream keyStream
            , string password
            , string rfc
            , CertificateAuthorityList certificateAuthorityList
            , ref string errorText
        )
        {
            errorText = string.Empty;
            ElectronicCertificate electronicCertificate = null;
            try
            {
                try
                {
                    electronicCertificate = NewEntity(fileStream, keyStream, password);
                }
                catch (Exception exception)
                {
                    errorText = exception.Message;
                    return false;
                }

                return electronicCertificate.IsValidToSign(rfc, certificateAuthorityList, ref errorText);
            }
            finally
            {
                electronicCertificate?.Dispose();
            }
        }

        /// <summary>
        /// Works like the stream overload but opens the files through the file-name NewEntity, so
        /// an empty or missing certificate name comes back as errorText.
        /// </summary>
        public static bool IsValidToSign
        (
            string fileName
            , string keyFileName
            , string password
            , string rfc
            , CertificateAuthorityList certificateAuthorityList
            , ref string errorText
        )
        {
            errorText = string.Empty;
            ElectronicCertificate electronicCertificate = null;
            try
            {
                try
                {
                    electronicCertificate = NewEntity(fileName, keyFileName, password);
                }
                catch (Exception exception)
                {
                    errorText = exception.Message;
                    return false;
                }

                return electronicCertificate.IsValidToSign(rfc, certificateAuthorityList, ref errorText);
            }
            finally
            {
                electronicCertificate?.Dispose();
            }
        }

        public static string LibraryVersion()
        {
            return ElectronicDocument.LibraryVersion();
        }

        /// <summary>
        /// Saves the certificate into a memory stream and encodes all of it; ToArray ignores the
        /// stream position, so no rewind is needed.
        /// </summary>
        public string ConvertToBase64()
        {
            var mStream = new MemoryStream();
            elx509.SaveToStream(mStream);
            return Utils.Base64.ConvertToBase64(mStream);
        }

        /// <summary>
        /// Any exception thrown during validation is reported as false, so callers see an error the
        /// same way as a failed check.
        /// </summary>
        public bool ValidateWithCertificateAuthority(ElectronicCertificate authority)
        {
            try
            {
                return elx509.ValidateWithCA(authority.elx509);
            }
            catch (Exception)
            {
                return false;
            }
        }

        internal object ExtractKeyMaterial()
        {
            return elx509.KeyMaterial.Clone();
        }

        /// <summary>
        /// Reads a password-protected PKCS#8 key, where a nonzero result means failure, and loads
        /// its key material into the certificate. It then requires both that the key is valid for
        /// the certificate and that a private key exists; either failure throws the same mismatch
        /// message.
        /// </summary>
        private void LoadPKCS8Key(Stream keyStream, string password)
        {
            var privateKey = new TElPKCS8PrivateKey();
            var result = privateKey.LoadFromStream(keyStream, password, 0);
            if (result != 0)
            {
                throw new Exception("Se ha generado un error al leer la llave privada.");
            }

            var materialKey = privateKey.KeyMaterial;

            elx509.LoadKeyFromBuffer(materialKey);

            if (!elx509.IsKeyValid())
            {
                throw new Exception("La llave privada no corresponde con el certificado.");
            }

            if (!elx509.PrivateKeyExists)
            {
                throw new Exception("La llave privada no corresponde con el certificado.");
            }
        }

        private ElectronicCertificate()
        {
            elx509 = new TElX509Certificate();
        }

        /// <summary>
        /// The stream is rewound because writing leaves the position at the end, where format
        /// detection would find nothing. No key stream is passed, so a DER certificate loaded this
        /// way carries no private key.
        /// </summary>
        public static ElectronicCertificate NewEntity(string base64)
        {
            Stream mStream = new MemoryStream();
            Utils.Base64.ConvertFromBase64(base64, ref mStream);
            mStream.Position = 0;

            return NewEntity(mStream, null, string.Empty);
        }

        /// <summary>
        /// The key file is opened only when a name is given and the file exists, so a missing key
        /// file leaves keyStream null without an error. The certificate file must be named and must
        /// exist, or an exception is thrown with its full path. Because the key stream is opened
        /// first, the finally block closes it even when the certificate checks throw.
        /// </summary>
        public static ElectronicCertificate NewEntity(string fileName, string keyFileName, string password)
        {
            FileStream fileStream = null;
            FileStream keyStream = null;
            try
            {
                if (!string.IsNullOrEmpty(keyFileName) && File.Exists(keyFileName))
                {
                    var file = new FileInfo(keyFileName);
                    keyStream = new FileStream(file.FullName, FileMode.Open)
                    {
                        Position = 0
                    };
                }
                if (string.IsNullOrEmpty(fileName))
                {
                    throw new Exception("El nombre del certificado no puse ser vacio o nulo");
                }

                var file2 = new FileInfo(fileName);
                if (file2.Exists)
                {
                    fileStream = new FileStream(file2.FullName, FileMode.Open)
                    {
                        Position = 0
                    };
                }
                else
                {
                    throw new Exception("El certificado no existe\n\n" + file2.FullName);
                }

                return NewEntity(fileStream, keyStream, password);
            }
            finally
            {
                fileStream?.Dispose();
                keyStream?.Dispose();
            }
        }

        /// <summary>
        /// Initialization runs before any loading. Only the DER case uses the key stream; PEM and
        /// PFX load with the password alone and throw with the loader's nonzero result code.
        /// Information is built last, after every load step that can throw.
        /// </summary>
        public static ElectronicCertificate NewEntity(Stream fileStream, Stream keyStream, string password)
        {
            ElectronicDocument.Initialization();

            if (fileStream == null)
            {
                throw new Exception("El certificado no ha sido definido.");
            }

            var electronicCertificate = new ElectronicCertificate();

            var certFormat = (CertificateFormat)TElX509Certificate.DetectCertFileFormat(fileStream);

            switch (certFormat)
            {
                case CertificateFormat.Unknown:
                    throw new Exception("El formato del certificado es desconocido.");
                case CertificateFormat.DER:
                    electronicCertificate.elx509.LoadFromStream(fileStream, 0);
                    if (keyStream != null)
                    {
                        electronicCertificate.LoadPKCS8Key(keyStream, password);
                    }
                    break;
                case CertificateFormat.PEM:
                    var result = electronicCertificate.elx509.LoadFromStreamPEM(fileStream, password, 0);
                    if (result != 0)
                    {
                        throw new Exception("Se generó un error al leer el certificado (" + result + ")");
                    }
                    break;
                case CertificateFormat.PFX:
                    result = electronicCertificate.elx509.LoadFromStreamPFX(fileStream, password, 0);
                    if (result != 0)
                    {
                        throw new Exception("Se generó un error al leer el certificado (" + result + ")");
                    }
                    break;
                default:
                    throw new ArgumentOutOfRangeException();
            }

            electronicCertificate.Information = Information.NewEntity(electronicCertificate.elx509);

            return electronicCertificate;
        }

        public void Dispose()
        {
            elx509.Dispose();
        }
    }
}

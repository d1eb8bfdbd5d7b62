/*
 * Reads an X.509 certificate from a file path or from raw bytes and fills a Certificado with its
 * data. That data is the validity dates, a number derived from the serial, the base64 DER data and
 * the subject's simple name. It also includes the RFC and CURP found by regex in the Subject, and
 * a CSD/FIEL type. The path overload checks that the file exists and then delegates to the byte
 * overload. The byte overload reports failures through ErrorMessage with Success left false.
 */
using System;
using System.IO;
using System.Security.Cryptography.X509Certificates;
using System.Text.RegularExpressions;

namespace FenlaTix.Utilerias {
    public class Certificado {
        public string ErrorMessage { get; set; }
        public bool Success { get; set; }
        public DateTime ValidoDesde { get; set; }
        public DateTime ValidoHasta { get; set; }
        public string NoCertificado { get; set; }
        public string CertificadoBase64 { get; set; }
        public string Rfc { get; set; }
        public string NombreRazonSocial { get; set; }
        public string Curp { get; set; }
        public TipoCertificado TipoCertificado { get; set; }

        public static Certificado LeerCertificado(string cerPath) {
            var resultado = new Certificado();

            // A missing file returns a result with Success false and this message, without calling
            // the byte overload.
            if (!File.Exists(cerPath)) {
                resultado.ErrorMessage =
                    $"El certificado no existe en la ruta especificada: {cerPath}";

                return resultado;
            }

            return LeerCertificado(File.ReadAllBytes(cerPath));
        }

        public static Certificado LeerCertificado(byte[] cerFile) {
            var resultado = new Certificado();

            try {
                // Null input is reported as an error instead of reaching the X509Certificate2
                // constructor.
                if (cerFile == null) {
                    resultado.ErrorMessage = "El certificado no puede ser null";
                    return resultado;
                }

                var certificado = new X509Certificate2(cerFile);

                var numeroCertificado = string.Empty;

                resultado.ValidoDesde = certificado.NotBefore;
                resultado.ValidoHasta = certificado.NotAfter;

                var noSerie = certificado.GetSerialNumberString();
                if (noSerie == null) {
                    resultado.ErrorMessage = "No fué posible leer el número de serie del Certificado";
                    return resultado;
                }

                // Keeps only the characters at odd indexes of the serial string; for example
                // "A1B2C3" becomes "123".
                for (var i = 0; i < noSerie.Length; i++)
                    if (i%2 != 0)
                        numeroCertificado += noSerie.Substring(i, 1);

                // SimpleName of the subject (false = subject, not issuer).
                resultado.NombreRazonSocial = certificado.GetNameInfo(X509NameType.SimpleName, false);

                resultado.NoCertificado = numeroCertificado;
                resultado.CertificadoBase64 = Convert.ToBase64String(certificado.GetRawCertData());

                // First match anywhere in Subject: 3–4 letters, two digits, month 01–12, day
                // 01–31, two alphanumerics, then a digit or 'A', e.g. "ABC8501012X3"; with no
                // match Rfc stays null.
                var pattern = new Regex("[A-Z&amp;Ñ]{3,4}[0-9]{2}(0[1-9]|1[012])(0[1-9]|[12][0-9]|3[01])[A-Z0-9]{2}[0-9A]");
                var match = pattern.Match(certificado.Subject);
                if (match.Success)
                    resultado.Rfc = match.Value.Trim();

                pattern =
                    new Regex(
                        "[A-Z][AEIOUX][A-Z]{2}[0-9]{2}(0[1-9]|1[012])(0[1-9]|[12][0-9]|3[01])[MH]([ABCMTZ]S|[BCJMOT]C|[CNPST]L|[GNQ]T|[GQS]R|C[MH]|[MY]N|[DH]G|NE|VZ|DF|SP)[BCDFGHJ-NP-TV-Z]{3}[0-9A-Z][0-9]");

                // Same idea for the CURP pattern; Curp stays null when the Subject has no match.
                match = pattern.Match(certificado.Subject);
                if (match.Success)
                    resultado.Curp = match.Value.Trim();
                // Type depends only on whether the Subject text begins with "SERIALNUMBER": yes
                // gives CSD, anything else FIEL.
                resultado.TipoCertificado = certificado.Subject.StartsWith("SERIALNUMBER") ? TipoCertificado.CSD : TipoCertificado.FIEL;
                resultado.Success = true;
                return resultado;
            } catch (Exception ex) {
                resultado.ErrorMessage = ex.EnvuelveException().Message;
                return resultado;
            }
        }
    }
}

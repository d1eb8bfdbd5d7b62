using System;
using System.Diagnostics;
using System.IO;

namespace FenlaTix.Tests
{
    /// <summary>
    /// A test CSD made with openssl the way the SAT issues them: DER certificate whose serial is
    /// the certificate number in ASCII digits, PKCS#8 DER key encrypted with a password.
    /// </summary>
    public class Csd : IDisposable
    {
        public const string Password = "12345678a";
        public const string NoCertificado = "30001000000500003416";
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "csd-" + Guid.NewGuid().ToString("N"));
        public string Cer => Path.Combine(Folder, "csd.cer");
        public string Key => Path.Combine(Folder, "csd.key");
        public string PublicPem => Path.Combine(Folder, "pub.pem");

        public Csd() : this("/CN=EMPRESA DE PRUEBA/x500UniqueIdentifier=EKU9003173C9/serialNumber=EKU9003173C9")
        {
        }

        protected Csd(string subject)
        {
            Directory.CreateDirectory(Folder);
            OpenSsl("req -x509 -newkey rsa:2048 -nodes -keyout key.pem -days 30 -outform DER -out csd.cer " +
                    "-set_serial 0x3330303031303030303030353030303033343136 -subj \"" + subject + "\"");
            OpenSsl("pkcs8 -topk8 -v2 des3 -in key.pem -outform DER -out csd.key -passout pass:" + Password);
            OpenSsl("rsa -in key.pem -pubout -out pub.pem");
        }

        public string OpenSsl(string args)
        {
            var p = Process.Start(new ProcessStartInfo("openssl", args)
            {
                WorkingDirectory = Folder, UseShellExecute = false,
                RedirectStandardOutput = true, RedirectStandardError = true
            });
            string salida = p.StandardOutput.ReadToEnd() + p.StandardError.ReadToEnd();
            p.WaitForExit();
            return salida;
        }

        /// <summary>openssl's verdict on a Base64 RSA seal (SHA-256 unless told: CFDI 3.2 seals with SHA-1) over the text.</summary>
        public string Verify(string texto, string selloBase64, string digest = "sha256")
        {
            File.WriteAllText(Path.Combine(Folder, "cadena.txt"), texto);
            File.WriteAllBytes(Path.Combine(Folder, "sello.bin"), Convert.FromBase64String(selloBase64));
            return OpenSsl("dgst -" + digest + " -verify pub.pem -signature sello.bin cadena.txt").Trim();
        }

        public void Dispose()
        {
            Directory.Delete(Folder, true);
        }
    }
}

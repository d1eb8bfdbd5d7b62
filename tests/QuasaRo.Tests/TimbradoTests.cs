/*
 * Starts the PacTimbrado server as a separate dotnet process and stamps a sealed CFDI 3.3 through
 * FachadaCfdv33.P09TimbrarDocumento. It checks the returned TimbreFiscalDigital against the
 * invoice seal and, with openssl, against the server's certificate. Pac and CsdConCorreo are both
 * class fixtures, so one server and one CSD folder serve both tests.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.Threading;
using System.Xml;
using FenlaTix.Tests;
using Xunit;

namespace QuasaRo.Tests
{
    /// <summary>
    /// The PAC stand-in (stubs/PacTimbrado, built with the solution) on the default port of the WsTimbrado setting (8733).
    /// </summary>
    public sealed class Pac : IDisposable
    {
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "pac-" + Guid.NewGuid().ToString("N"));
        private readonly Process proceso;

        public Pac()
        {
            Directory.CreateDirectory(Folder);
            // The solution root is taken as five directories above the test assembly, so the
            // server's Debug build must already sit under it.
            string raiz = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(Pac).Assembly.Location), "../../../../.."));
            // The server gets the port and the Pac folder as arguments, and the test later reads
            // the certificate pac.cer from that folder.
            proceso = Process.Start(new ProcessStartInfo("dotnet", "\"" + Path.Combine(raiz, "stubs/PacTimbrado/bin/Debug/net10.0/PacTimbrado.dll") + "\" 8733 \"" + Folder + "\"")
            {
                UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true
            });
            // Waits for the line it prints once listening: a connection made while HttpListener starts can crash it.
            if (proceso.StandardOutput.ReadLine() == null)
                throw new InvalidOperationException("El PAC de prueba terminó: " + proceso.StandardError.ReadToEnd());
        }

        public void Dispose()
        {
            // The process is killed and awaited before its folder is deleted, so no file there is
            // still held open by it.
            proceso.Kill();
            proceso.WaitForExit();
            Directory.Delete(Folder, true);
        }
    }

    public class TimbradoTests : IClassFixture<CsdConCorreo>, IClassFixture<Pac>
    {
        private readonly CsdConCorreo csd;
        private readonly Pac pac;

        public TimbradoTests(CsdConCorreo csd, Pac pac)
        {
            this.csd = csd;
            this.pac = pac;
        }

        private FachadaCfdv33 Factura()
        {
            var factura = new FachadaCfdv33();
            factura.P00Setup(2, 2, 2, csd.Cer, csd.Key, Csd.Password);
            // One concept of 10.00 with 1.60 of IVA at 0.16 gives a total of 11.60.
            factura.P01DatosGenerales("C", "9", "2026-12-14T12:00:00", "01", "", "10.00", "", "MXN", "", "11.60", "I", "PUE", "26015", "");
            factura.P03Emisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601");
            factura.P04Receptor("XAXX010101000", "PUBLICO EN GENERAL", "", "", "G03");
            var c = factura.P05ConceptosAgregar("50202306", "A-1", "1", "H87", "PZA", "Refresco", "10.00", "10.00", "");
            factura.P05ConceptoAgregarImpuestoTraslado("10.00", "002", "Tasa", "0.160000", "1.60", c);
            factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", "1.60");
            // The seal must exist before P09, since the stamp's SelloCFD is compared with
            // Cfd.Sello.
            factura.P08GenerarSelloDigital();
            return factura;
        }

        // P09 sends the sealed CFDI to the PAC and gets it back with its stamp; reading the
        // stamped file then stops at the readers' hidden string table (every lookup throws).
        [Fact]
        public void ElPacTimbraElCfdiSellado()
        {
            var factura = Factura();
            var ex = Assert.Throws<Exception>(() => factura.P09TimbrarDocumento(true, false, "clave-de-prueba", "C9"));
            Assert.Contains("tabla de cadenas", ex.Message);

            // RespuestaTfd is read after the throw, so the test expects the response to be stored
            // before the exception.
            Assert.True(factura.RespuestaTfd.OperacionExitosa, factura.RespuestaTfd.MensajeError);
            var xml = new XmlDocument();
            xml.Load(new MemoryStream(factura.RespuestaTfd.XmlFile));
            var tfd = (XmlElement)xml.GetElementsByTagName("TimbreFiscalDigital", "http://www.sat.gob.mx/TimbreFiscalDigital")[0];
            Assert.Equal(factura.Cfd.Sello, tfd.GetAttribute("SelloCFD"));
            // 36 characters is the textual length of a UUID: 32 hex digits and 4 hyphens.
            Assert.Equal(36, tfd.GetAttribute("UUID").Length);

            // The PAC's seal is over the stamp's own original string, with the PAC's certificate.
            var cadena = new QuasaRo.Utilerias.CadenaOriginal.CadenaOriginal();
            Assert.True(cadena.GenerarCadenaTimbreFiscal11(QuasaRo.Cfdv33.TimbreFiscalDigital.Deserialize(tfd.OuterXml)), cadena.MensajeError);
            // OpenSsl runs in the CSD folder, so pac.pem lands there. Copying it over pub.pem
            // makes Verify, which always reads pub.pem, check against the PAC key for the rest of
            // this fixture's life.
            csd.OpenSsl("x509 -inform DER -in \"" + Path.Combine(pac.Folder, "pac.cer") + "\" -pubkey -noout -out pac.pem");
            File.Copy(Path.Combine(csd.Folder, "pac.pem"), Path.Combine(csd.Folder, "pub.pem"), true);
            Assert.Equal("Verified OK", csd.Verify(cadena.Cadena, tfd.GetAttribute("SelloSAT")));
        }

        [Fact]
        public void SinClaveElPacNoTimbra()
        {
            var factura = Factura();
            // With an empty access key, P09 is expected to return a failed response instead of
            // throwing.
            var respuesta = factura.P09TimbrarDocumento(true, false, "", "C9");
            Assert.False(respuesta.OperacionExitosa);
            Assert.Contains("clave de acceso", respuesta.MensajeError);
        }
    }
}

/*
 * Tests FachadaCfdv33 through its string overloads with a two-concept CFDI 3.3, sealed with
 * SHA-256 and checked by openssl and by reading the saved XML back. It also tests the check that a
 * key matches its certificate and password, and the refusal of a certificate without an email
 * address. CsdConCorreo is the fixture here, and the 3.2, payroll and stamping tests use it too.
 */
using System;
using System.IO;
using FenlaTix.Tests;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.SelloDigital;
using Xunit;

namespace QuasaRo.Tests
{
    /// <summary>
    /// A CSD whose subject reads "E=..." first, the way 039's Certificado tells a CSD from a FIEL.
    /// </summary>
    public class CsdConCorreo : Csd
    {
        /// <summary>
        /// The emailAddress attribute is what sets this certificate apart from the plain Csd, which
        /// UnaFielNoSirveParaSellar expects P00Setup to reject.
        /// </summary>
        public CsdConCorreo() : base("/serialNumber=EKU9003173C9/CN=EMPRESA DE PRUEBA/emailAddress=csd@empresa.example")
        {
        }
    }

    public class FachadaCfdv33Tests : IClassFixture<CsdConCorreo>
    {
        private readonly CsdConCorreo csd;

        public FachadaCfdv33Tests(CsdConCorreo csd)
        {
            this.csd = csd;
        }

        // The steps frmTimbrado33 takes (string overloads, as the VB passes them), on two concepts.
        [Fact]
        public void SellaYGuardaUnCfdi33QueOpensslVerifica()
        {
            var factura = new FachadaCfdv33();
            factura.P00Setup(2, 2, 2, csd.Cer, csd.Key, Csd.Password);
            // Amounts go in as two-decimal strings and the expected string keeps them that way.
            // Total 174.00 = 150.00 + 24.00 of IVA.
            factura.P01DatosGenerales("B", "55", "2026-12-14T11:00:00", "03", "", "150.00", "", "MXN", "", "174.00", "I", "PUE", "26015", "");
            factura.P03Emisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601");
            factura.P04Receptor("XAXX010101000", "PUBLICO EN GENERAL", "", "", "G03");
            var c1 = factura.P05ConceptosAgregar("50202306", "A-1", "2", "H87", "PZA", "Refresco", "50.00", "100.00", "");
            factura.P05ConceptoAgregarImpuestoTraslado("100.00", "002", "Tasa", "0.160000", "16.00", c1);
            var c2 = factura.P05ConceptosAgregar("50181900", "B-7", "1", "H87", "PZA", "Pan", "50.00", "50.00", "");
            factura.P05ConceptoAgregarImpuestoTraslado("50.00", "002", "Tasa", "0.160000", "8.00", c2);
            // The summary traslado must equal the sum of the concept taxes, 16.00 + 8.00 = 24.00.
            factura.P06ImpuestosTrasladosAgregar("002", "Tasa", "0.160000", "24.00");
            string sello = factura.P08GenerarSelloDigital();
            string ruta = Path.Combine(csd.Folder, "Temp33.xml");
            factura.Cfd.SaveToFile(ruta, "UTF-8");

            Assert.Equal("||3.3|B|55|2026-12-14T11:00:00|03|" + Csd.NoCertificado + "|150.00|MXN|174.00|I|PUE|26015" +
                "|EKU9003173C9|EMPRESA DE PRUEBA|601|XAXX010101000|PUBLICO EN GENERAL|G03" +
                "|50202306|A-1|2|H87|PZA|Refresco|50.00|100.00|100.00|002|Tasa|0.160000|16.00" +
                "|50181900|B-7|1|H87|PZA|Pan|50.00|50.00|50.00|002|Tasa|0.160000|8.00" +
                "|002|Tasa|0.160000|24.00|24.00||", factura.CadenaOriginalCfd);
            // No digest is passed, so Verify checks with its SHA-256 default.
            Assert.Equal("Verified OK", csd.Verify(factura.CadenaOriginalCfd, sello));

            // Round trip: the saved XML reads back and gives the same original string.
            var leido = QuasaRo.Cfdv33.Comprobante.LoadFromFile(ruta);
            var cadena = new CadenaOriginal();
            Assert.True(cadena.GenerarCadenaV33(leido), cadena.MensajeError);
            Assert.Equal(factura.CadenaOriginalCfd, cadena.Cadena);
            Assert.Equal(sello, leido.Sello);
        }

        // frmGenerales33 "validar": the key opens with its password and belongs to the certificate.
        [Fact]
        public void ValidarParejaAceptaSoloLaLlaveDelCertificado()
        {
            var sello = new SelloDigital();
            Assert.True(sello.ValidarPareja(csd.Cer, csd.Key, Csd.Password), sello.MensajeError);
            // A wrong password is expected to give a plain false rather than an exception.
            Assert.False(sello.ValidarPareja(csd.Cer, csd.Key, "otra"));

            // A new Csd makes its own key pair but has the same fixed serial, so rejecting its key
            // shows that the check compares keys, not serial numbers.
            using (var otro = new Csd())
            {
                Assert.False(sello.ValidarPareja(csd.Cer, otro.Key, Csd.Password));
                Assert.Equal("El certificado y la llave privada no corresponden.", sello.MensajeError);
            }
        }

        [Fact]
        public void UnaFielNoSirveParaSellar()
        {
            using (var fiel = new Csd())
            {
                // Assert.Throws requires exactly Exception, not a subclass of it.
                var ex = Assert.Throws<Exception>(() => new FachadaCfdv33().P00Setup(2, 2, 2, fiel.Cer, fiel.Key, Csd.Password));
                Assert.Contains("FIEl", ex.Message);
            }
        }
    }
}

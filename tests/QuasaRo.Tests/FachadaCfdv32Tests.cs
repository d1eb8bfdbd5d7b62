/*
 * Seals a CFDI 3.2 with FachadaCfdv32 and the email-bearing test CSD, and checks the SHA-1 seal
 * with openssl. It then confirms that the saved XML gives the same original string and carries the
 * same seal.
 */
using System;
using System.IO;
using FenlaTix.Tests;
using QuasaRo.Utilerias.CadenaOriginal;
using Xunit;

namespace QuasaRo.Tests
{
    public class FachadaCfdv32Tests : IClassFixture<CsdConCorreo>
    {
        private readonly CsdConCorreo csd;

        public FachadaCfdv32Tests(CsdConCorreo csd)
        {
            this.csd = csd;
        }

        // The steps P01-P08 on two concepts at 16%: one IVA line for both, a SHA-1 seal openssl
        // accepts, and a saved XML that reads back to the same original string.
        [Fact]
        public void SellaUnCfdi32QueOpensslVerifica()
        {
            var factura = new FachadaCfdv32();
            // subTotal 150 is the two concept amounts, 100 + 50, and total 174 adds the 24 of IVA.
            factura.P01DatosGenerales("A", "32", new DateTime(2026, 12, 14, 11, 0, 0), "", "", 150m, 0m, null, "1", "MXN", 174m,
                "I", "Efectivo", "Hermosillo, Sonora", null, null, null, null, null);
            factura.P02Emisor("eku9003173c9", "EMPRESA DE PRUEBA");
            factura.P02EmisorRegimenFiscalAgregar("Régimen General de Ley Personas Morales");
            factura.P03Receptor("XAXX010101000", "PUBLICO EN GENERAL");
            factura.P04ConceptoAgregar(2m, "PZA", "A-1", "Refresco", 50m, 100m);
            factura.P04ConceptoAgregar(1m, "PZA", "B-7", "Pan", 50m, 50m);
            factura.P05ImpuestosTrasladoIva(16m, 16m);
            // Two IVA entries at the same rate of 16 (16 + 8) are expected to come out as one
            // line, IVA|16|24, followed by the transferred-tax total of 24.
            factura.P05ImpuestosTrasladoIva(16m, 8m);
            // The facade reports failure through a false return, so MensajeError is passed as the
            // assertion message.
            Assert.True(factura.P06DatosGenerales(csd.Cer), factura.MensajeError);
            Assert.True(factura.P08GenerarSelloDigital(csd.Key, Csd.Password), factura.MensajeError);

            // The lowercase RFC given to P02 is expected here in uppercase, and the type "I" as
            // ingreso.
            Assert.Equal("||3.2|2026-12-14T11:00:00|ingreso|NO IDENTIFICADO|150|1|MXN|174|Efectivo|Hermosillo, Sonora" +
                "|EKU9003173C9|EMPRESA DE PRUEBA|Régimen General de Ley Personas Morales|XAXX010101000|PUBLICO EN GENERAL" +
                "|2|PZA|A-1|Refresco|50|100|1|PZA|B-7|Pan|50|50|IVA|16|24|24||", factura.CadenaOriginalCfd);
            Assert.Equal("Verified OK", csd.Verify(factura.CadenaOriginalCfd, factura.SelloDigitalCfd, "sha1"));

            string ruta = Path.Combine(csd.Folder, "A32.xml");
            factura.Cfd.SaveToFile(ruta, "UTF-8");
            var leido = Cfdv32.Comprobante.LoadFromFile(ruta);
            var cadena = new CadenaOriginal();
            Assert.True(cadena.GenerarCadenaV32(leido), cadena.MensajeError);
            Assert.Equal(factura.CadenaOriginalCfd, cadena.Cadena);
            Assert.Equal(factura.SelloDigitalCfd, leido.sello);
        }
    }
}

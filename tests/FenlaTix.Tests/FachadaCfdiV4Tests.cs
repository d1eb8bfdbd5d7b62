/*
 * Builds a CFDI 4.0 invoice through the FachadaCfdiV4 steps with the shared test CSD. It then
 * checks the original string, the seal with openssl and the XML round trip, and how setup and
 * sealing react to a wrong password or a missing key. Factura runs P00 through P07 and then P01
 * last. The caller then runs P08 (original string), P09 (seal) and P10 (save) in that order, each
 * reading what the earlier one left on the facade. xUnit's IClassFixture gives all three tests one
 * Csd and its folder.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using FenlaTix.CfdV40;
using FenlaTix.Utilerias;
using Xunit;

namespace FenlaTix.Tests
{
    public class FachadaCfdiV4Tests : IClassFixture<Csd>
    {
        private readonly Csd csd;

        public FachadaCfdiV4Tests(Csd csd)
        {
            this.csd = csd;
        }

        // The steps frmTimbrado40.ComprobanteBasico takes, on two concepts.
        private FachadaCfdiV4 Factura(string password)
        {
            var factura = new FachadaCfdiV4();
            // Setup has to succeed even with a wrong password, because
            // ConContrasenaEquivocadaNoHaySello expects that failure to show only later, as a null
            // seal.
            Assert.True(factura.P00Setup(csd.Cer, csd.Key, password));
            factura.P04Emisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601", "");
            factura.P05Receptor("XAXX010101000", "PUBLICO EN GENERAL", "26015", "", "", "616", "S01");
            // The expected string reads "Refresco de cola" with one space, so the test expects
            // repeated spaces collapsed. The importe is 2 × 10.50 = 21.00, taxed at 0.16 for 3.36.
            string c1 = factura.P06Concepto("50202306", "A-1", 2m, "H87", "PZA", "Refresco  de cola", 10.50m, 21.00m, 0m, "02");
            factura.P06ConceptoImpuestosTraslados(21.00m, "002", "Tasa", 0.160000m, 3.36m, c1);
            // A discount of 10 on an importe of 100 leaves a base of 90, and 90 × 0.16 = 14.40.
            string c2 = factura.P06Concepto("50181900", "B-7", 1m, "H87", "PZA", "Pan dulce", 100m, 100m, 10m, "02");
            factura.P06ConceptoImpuestosTraslados(90m, "002", "Tasa", 0.160000m, 14.40m, c2);
            // The summary adds up the concept taxes: base 21.00 + 90 = 111.00 and IVA 3.36 + 14.40
            // = 17.76, the figures that close the expected string.
            factura.P07ImpuestosCrearResumenPorConceptos();
            // The totals must agree with the concepts: subTotal 121 = 21 + 100, descuento 10, and
            // total 121 − 10 + 17.76 = 128.76.
            factura.P01DatosGenerales("A", "101", new DateTime(2026, 12, 14, 10, 30, 0), "01", "", 121m, 10m, "MXN", 1, 128.76m, "I", "01", "PUE", "26015", "");
            return factura;
        }

        [Fact]
        public void SellaYGuardaUnaFacturaQueOpensslVerifica()
        {
            var factura = Factura(Csd.Password);
            factura.P08GenerarCadenaOriginal();
            factura.P09GenearSelloDigital();
            string ruta = Path.Combine(csd.Folder, "Temp.xml");
            factura.P10GenerarCfdi(ruta);

            Assert.Equal("||4.0|A|101|2026-12-14T10:30:00|01|" + Csd.NoCertificado + "|121|10|MXN|128.76|I|01|PUE|26015" +
                "|EKU9003173C9|EMPRESA DE PRUEBA|601|XAXX010101000|PUBLICO EN GENERAL|26015|616|S01" +
                "|50202306|A-1|2|H87|PZA|Refresco de cola|10.50|21.00|02|21.00|002|Tasa|0.160000|3.36" +
                "|50181900|B-7|1|H87|PZA|Pan dulce|100|100|10|02|90|002|Tasa|0.160000|14.40" +
                "|111.00|002|Tasa|0.160000|17.76|17.76||", factura.CadenaOriginal);
            Assert.Equal("Verified OK", csd.Verify(factura.CadenaOriginal, factura.SelloDigital));

            // Round trip: the saved XML reads back and gives the same original string and seal.
            Comprobante leido;
            using (var reader = XmlReader.Create(ruta))
                leido = (Comprobante)new XmlSerializer(typeof(Comprobante)).Deserialize(reader);
            Assert.Equal(factura.SelloDigital, leido.Sello);
            Assert.Equal(factura.CadenaOriginal, CadenaOriginalGenerador.GenerarCadenaCfdV4(leido).CadenaOriginal);
        }

        [Fact]
        public void ConContrasenaEquivocadaNoHaySello()
        {
            var factura = Factura("otra");
            factura.P08GenerarCadenaOriginal();
            factura.P09GenearSelloDigital();
            Assert.Null(factura.SelloDigital);
        }

        [Fact]
        public void SinLlaveNoArranca()
        {
            var factura = new FachadaCfdiV4();
            Assert.False(factura.P00Setup(csd.Cer, Path.Combine(csd.Folder, "no.key"), Csd.Password));
            Assert.Contains("no existe", factura.ErrorMessage);
        }
    }
}

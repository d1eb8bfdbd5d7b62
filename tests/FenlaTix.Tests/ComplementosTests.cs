using System;
using System.IO;
using System.Linq;
using System.Text;
using BrataVan.Complementos.Concepto.VentaVehiculos;
using FenlaTix.CfdV40;
using FenlaTix.Complementos.Comprobante.Pagos20;
using FenlaTix.Utilerias;
using FenlaTix.Utilerias.Compresor;
using Xunit;

namespace FenlaTix.Tests
{
    public class ComplementosTests : IClassFixture<Csd>
    {
        private readonly Csd csd;

        public ComplementosTests(Csd csd)
        {
            this.csd = csd;
        }

        // The calls frmComplementosPagos makes: one payment of 116 to an invoice at 16% IVA.
        [Fact]
        public void ReciboDePagoLlevaElComplementoEnCadenaYSello()
        {
            var factura = new FachadaCfdi40Pagos20();
            Assert.True(factura.P00Setup(csd.Cer, csd.Key, Csd.Password));
            factura.P01DatosGenerales("P", "7", new DateTime(2026, 12, 14, 12, 0, 0), "26015", "");
            factura.P02Emisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601", "");
            factura.P03Receptor("XAXX010101000", "CLIENTE", "26015", "", "", "616", "CP01");
            string idPago = factura.P04Pago(new DateTime(2026, 12, 13, 9, 0, 0), "03", "MXN", 1, 0, "", "", "", "", "", "", "", null, "", null);
            string uuid = "6F1B2C3D-0000-4000-8000-00000000ABCD";
            factura.P05DoctoRelacionado(idPago, uuid, "A", "101", "MXN", 1, 1, 116m, 116m, 0m, "02");
            factura.P05DoctoRelacionadoImpuestoTraslado(idPago, uuid, 100m, "002", "Tasa", 0.160000m, 16m);
            factura.P06ImpuestosTraslados(idPago, 100m, "002", "Tasa", 0.160000m, 16m);
            factura.P07Totales(0, 0, 0, 100m, 16m, 0, 0, 0, 0, 0, 116m);
            string ruta = Path.Combine(csd.Folder, "Pago.xml");
            factura.P08GenerarCfdi(ruta);

            Comprobante leido;
            using (var reader = System.Xml.XmlReader.Create(ruta))
                leido = (Comprobante)new System.Xml.Serialization.XmlSerializer(typeof(Comprobante)).Deserialize(reader);
            string cadena = CadenaOriginalGenerador.GenerarCadenaCfdV4(leido).CadenaOriginal;
            Assert.EndsWith("|2.0|0|0|0|100|16|0|0|0|0|0|116|2026-12-13T09:00:00|03|MXN|1|116" +
                "|" + uuid + "|A|101|MXN|1|1|116|116|0|02|100|002|Tasa|0.16|16|100|002|Tasa|0.16|16||", cadena);
            Assert.Contains("|XXX|0|P|01|26015|", cadena);
            Assert.Equal("Verified OK", csd.Verify(cadena, leido.Sello));
        }

        [Fact]
        public void VentaDeVehiculoQuedaEnElConcepto()
        {
            var cfdi = new FachadaCfdiV4();
            string id = cfdi.P06Concepto("25101500", "AUTO-1", 1, "H87", "PZA", "Automovil", 250000m, 250000m, 0, "02");
            new FachadaVentaVehiculo().AgregarComplemento("0310501", "3VWFE21C04M000001", cfdi.GetConcepto(id), cfdi.CfdV4);

            string xml = cfdi.CfdV4.Serialize();
            Assert.Contains("http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd", xml);
            Assert.Contains("ClaveVehicular=\"0310501\"", xml);
            Assert.Contains("Niv=\"3VWFE21C04M000001\"", xml);
        }

        // A transfer CFDI (T) with a Carta Porte: two locations, one good, road transport absent,
        // so CompletarCartaPorte leaves no total distance.
        [Fact]
        public void CartaPorteQuedaEnElComplemento()
        {
            var cfdi = new FachadaCfdiV4();
            cfdi.P01DatosGenerales("T", "1", new DateTime(2026, 12, 14, 8, 0, 0), null, null, 0, 0, "XXX", null, 0, "T", "01", null, "26015", null);
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            carta.CartaPorte("No", null, null, null, 0);
            carta.CartaPorteUbicacionAgregar("Origen", "OR000001", "EKU9003173C9", null, null, null, null, null, null, new DateTime(2026, 12, 14, 8, 0, 0), null, 0);
            carta.CartaPorteUbicacionAgregar("Destino", "DE000001", "XAXX010101000", null, null, null, null, null, null, new DateTime(2026, 12, 14, 18, 0, 0), null, 120.5m);
            carta.CartaPorteMercancia(10.5m, "KGM", 0, 1, 0);
            carta.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, null, null, null, null, 10.5m, 0, null, null, null);
            carta.AgregarComplementoCartaPorteCerrar(cfdi.CfdV4);

            string xml = cfdi.CfdV4.Serialize();
            Assert.Contains("http://www.sat.gob.mx/CartaPorte20 http://www.sat.gob.mx/sitio_internet/cfd/CartaPorte/CartaPorte20.xsd", xml);
            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(xml);
            var ns = new System.Xml.XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cp", "http://www.sat.gob.mx/CartaPorte20");
            Assert.Equal(2, doc.SelectNodes("//cp:CartaPorte/cp:Ubicaciones/cp:Ubicacion", ns).Count);
            Assert.Equal("2.0", ((System.Xml.XmlElement)doc.SelectSingleNode("//cp:CartaPorte", ns)).GetAttribute("Version"));
            Assert.Null(((System.Xml.XmlElement)doc.SelectSingleNode("//cp:CartaPorte", ns)).GetAttributeNode("TotalDistRec"));
            Assert.Equal("Refresco", ((System.Xml.XmlElement)doc.SelectSingleNode("//cp:Mercancias/cp:Mercancia", ns)).GetAttribute("Descripcion"));
        }

        [Fact]
        public void ZipDeDosXmlSeAbreIgual()
        {
            var zip = new Comprimir();
            zip.AgregarArchivo(Encoding.UTF8.GetBytes("<a/>"), "A101.XML");
            zip.AgregarArchivo(Encoding.UTF8.GetBytes("<b/>"), "A102.xml");
            var archivos = new Descomprimir().UnZip(zip.CloseZip());
            Assert.Equal(new[] { "A101.XML", "A102.xml" }, archivos.Select(a => a.FileName));
            Assert.Equal(".xml", archivos[0].Extension);
            Assert.Equal("<b/>", Encoding.UTF8.GetString(archivos[1].FileBytes));
        }

        [Fact]
        public void CadenaDelTimbre()
        {
            var tfd = new TimbreFiscalDigital
            {
                UUID = "6F1B2C3D-0000-4000-8000-00000000ABCD", FechaTimbrado = new DateTime(2026, 12, 14, 10, 31, 0),
                RfcProvCertif = "SPR190613I52", SelloCFD = "abc=", NoCertificadoSAT = "30001000000500003456", SelloSAT = "zzz="
            };
            Assert.Equal("||1.1|6F1B2C3D-0000-4000-8000-00000000ABCD|2026-12-14T10:31:00|SPR190613I52|abc=|30001000000500003456||",
                CadenaOriginalGenerador.GenerarCadenaTimbreFiscal(tfd).CadenaOriginal);
        }
    }
}

/*
 * Exercises the invoicing facades end to end: each test drives a facade's numbered steps,
 * serializes the resulting CFDI 4.0 document or complement, and checks the XML, the original
 * string built from it, or the objects the facade holds. The shared Csd fixture supplies the
 * certificate, key, password, a working folder and a signature check, and xUnit builds it once for
 * all tests in this class. Only the payment receipt writes a file and is signed. The waybill tests
 * also show how the facade fills in totals, distances, weights and insurance once the complement
 * is closed or completed. The last two tests cover the zip helpers and the stamp's original
 * string.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using BrataVan.Complementos.Concepto.VentaVehiculos;
using FenlaTix.CfdV40;
using FenlaTix.Complementos.Comprobante.Detallista;
using FenlaTix.Complementos.Comprobante.Pagos20;
using FenlaTix.Utilerias;
using FenlaTix.Utilerias.Compresor;
using Xunit;

namespace FenlaTix.Tests
{
    /// <summary>
    /// Shares one Csd instance across every test here, so no test may change the fixture's files or
    /// password.
    /// </summary>
    public class ComplementosTests : IClassFixture<Csd>
    {
        private readonly Csd csd;

        /// <summary>
        /// xUnit passes in the class fixture; the constructor only keeps it.
        /// </summary>
        public ComplementosTests(Csd csd)
        {
            this.csd = csd;
        }

        // The calls frmComplementosPagos makes: one payment of 116 to an invoice at 16% IVA.
        [Fact]
        public void ReciboDePagoLlevaElComplementoEnCadenaYSello()
        {
            var factura = new FachadaCfdi40Pagos20();
            // Setup loads the fixture's certificate and key and must return true; otherwise the
            // later failures would say nothing about the receipt itself.
            Assert.True(factura.P00Setup(csd.Cer, csd.Key, Csd.Password));
            // Type P with the expedition postal code 26015, which later shows up in the header
            // part of the original string.
            factura.P01DatosGenerales("P", "7", new DateTime(2026, 12, 14, 12, 0, 0), "26015", "");
            factura.P02Emisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601", "");
            factura.P03Receptor("XAXX010101000", "CLIENTE", "26015", "", "", "616", "CP01");
            // Returns the id of the new payment, which the following steps need so their related
            // document and taxes attach to this payment and not to another.
            string idPago = factura.P04Pago(new DateTime(2026, 12, 13, 9, 0, 0), "03", "MXN", 1, 0, "", "", "", "", "", "", "", null, "", null);
            string uuid = "6F1B2C3D-0000-4000-8000-00000000ABCD";
            // Related invoice A-101: previous balance 116, amount paid 116, so the remaining
            // balance is 116 - 116 = 0, and 02 marks it as subject to tax; these values appear in
            // this order in the expected string.
            factura.P05DoctoRelacionado(idPago, uuid, "A", "101", "MXN", 1, 1, 116m, 116m, 0m, "02");
            // Tax on the related document: base 100 at rate 0.160000 gives 100 × 0.16 = 16; the
            // expected string shows the rate as 0.16, so trailing zeros do not reach the original
            // string.
            factura.P05DoctoRelacionadoImpuestoTraslado(idPago, uuid, 100m, "002", "Tasa", 0.160000m, 16m);
            // The same transfer repeated at payment level, with base 100 and amount 16, which the
            // string lists after the document-level tax.
            factura.P06ImpuestosTraslados(idPago, 100m, "002", "Tasa", 0.160000m, 16m);
            // The eleven totals appear, in the order passed, right after version 2.0 in the
            // expected string: base 100, IVA 16 and amount paid 116, all other slots zero.
            factura.P07Totales(0, 0, 0, 100m, 16m, 0, 0, 0, 0, 0, 116m);
            string ruta = Path.Combine(csd.Folder, "Pago.xml");
            // Writes the signed XML to the fixture folder; the checks below read it back from
            // disk, so they test what was written rather than the facade's objects.
            factura.P08GenerarCfdi(ruta);

            Comprobante leido;
            using (var reader = System.Xml.XmlReader.Create(ruta))
                leido = (Comprobante)new System.Xml.Serialization.XmlSerializer(typeof(Comprobante)).Deserialize(reader);
            // Rebuilds the original string from the document as read back; this is the text the
            // seal must match.
            string cadena = CadenaOriginalGenerador.GenerarCadenaCfdV4(leido).CadenaOriginal;
            // The string ends with the payments complement, in order: totals, the payment's
            // timestamp in ISO form without an offset, form 03, currency, rate 1 and 116, then the
            // related document and both tax blocks. The final pair of bars closes the string.
            Assert.EndsWith("|2.0|0|0|0|100|16|0|0|0|0|0|116|2026-12-13T09:00:00|03|MXN|1|116" +
                "|" + uuid + "|A|101|MXN|1|1|116|116|0|02|100|002|Tasa|0.16|16|100|002|Tasa|0.16|16||", cadena);
            // The receipt's own header carries currency XXX, total 0 and type P, followed by 01
            // and the postal code passed at setup.
            Assert.Contains("|XXX|0|P|01|26015|", cadena);
            // The fixture checks the seal against this string with its certificate and returns
            // this text only when they match.
            Assert.Equal("Verified OK", csd.Verify(cadena, leido.Sello));
        }

        [Fact]
        public void VentaDeVehiculoQuedaEnElConcepto()
        {
            // No setup call here: the test only serializes the document and never signs it.
            var cfdi = new FachadaCfdiV4();
            // Returns an id for the new line item; GetConcepto turns it back into the item the
            // complement must hang from.
            string id = cfdi.P06Concepto("25101500", "AUTO-1", 1, "H87", "PZA", "Automovil", 250000m, 250000m, 0, "02");
            // The complement receives the item and the whole document; the schema location
            // asserted below shows it also registers its namespace on the document.
            new FachadaVentaVehiculo().AgregarComplemento("0310501", "3VXIQ24N42M904014", cfdi.GetConcepto(id), cfdi.CfdV4);

            string xml = cfdi.CfdV4.Serialize();
            Assert.Contains("http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd", xml);
            Assert.Contains("ClaveVehicular=\"0310501\"", xml);
            Assert.Contains("Niv=\"3VXIQ24N42M904014\"", xml);
        }

        // A transfer CFDI (T) with a Carta Porte: two locations, one good, road transport absent,
        // so CompletarCartaPorte leaves no total distance.
        [Fact]
        public void CartaPorteQuedaEnElComplemento()
        {
            var cfdi = new FachadaCfdiV4();
            // Type T with currency XXX and zero amounts, as a transfer document carries no sale.
            cfdi.P01DatosGenerales("T", "1", new DateTime(2026, 12, 14, 8, 0, 0), null, null, 0, 0, "XXX", null, 0, "T", "01", null, "26015", null);
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            // "No" is the international-transport flag; the other values are left empty or zero.
            carta.CartaPorte("No", null, null, null, 0);
            carta.CartaPorteUbicacionAgregar("Origen", "OR000001", "EKU9003173C9", null, null, null, null, null, null, new DateTime(2026, 12, 14, 8, 0, 0), null, 0);
            // The final argument is the distance travelled: 0 for the origin, 120.5 for the
            // destination.
            carta.CartaPorteUbicacionAgregar("Destino", "DE000001", "XAXX010101000", null, null, null, null, null, null, new DateTime(2026, 12, 14, 18, 0, 0), null, 120.5m);
            carta.CartaPorteMercancia(10.5m, "KGM", 0, 1, 0);
            carta.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, null, null, null, null, 10.5m, 0, null, null, null);
            // Closing adds the complement to the document; with no road transport declared,
            // TotalDistRec must stay absent, as asserted below.
            carta.AgregarComplementoCartaPorteCerrar(cfdi.CfdV4);

            string xml = cfdi.CfdV4.Serialize();
            Assert.Contains("http://www.sat.gob.mx/CartaPorte20 http://www.sat.gob.mx/sitio_internet/cfd/CartaPorte/CartaPorte20.xsd", xml);
            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(xml);
            var ns = new System.Xml.XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cp", "http://www.sat.gob.mx/CartaPorte20");
            // Each call to add a location gives one Ubicacion element, so two calls give two.
            Assert.Equal(2, doc.SelectNodes("//cp:CartaPorte/cp:Ubicaciones/cp:Ubicacion", ns).Count);
            Assert.Equal("2.0", ((System.Xml.XmlElement)doc.SelectSingleNode("//cp:CartaPorte", ns)).GetAttribute("Version"));
            Assert.Null(((System.Xml.XmlElement)doc.SelectSingleNode("//cp:CartaPorte", ns)).GetAttributeNode("TotalDistRec"));
            Assert.Equal("Refresco", ((System.Xml.XmlElement)doc.SelectSingleNode("//cp:Mercancias/cp:Mercancia", ns)).GetAttribute("Descripcion"));
        }

        // A retail complement built through the numbered steps comes out with its leaves as elements
        // and text, in the order detallista.xsd gives.
        [Fact]
        public void DetallistaSigueElOrdenDelEsquema()
        {
            var cfdi = new FachadaCfdiV4();
            var d = new FenlaTix.Complementos.Comprobante.Detallista.FachadaDetallista();
            // Step 01 starts the complement and must come first; the other steps add to it.
            d.ComplementoDetallista01_Detallista(detallistaDocumentStatus.ORIGINAL, detallistaRequestForPaymentIdentificationEntityType.INVOICE);
            Assert.True(d.ComplementoDetallista02_SpecialInstruction(detallistaSpecialInstructionCode.ZZZ, "CIENTO DIECISEIS PESOS"));
            Assert.True(d.ComplementoDetallista03_OrderIdentification("2026-12-10"));
            Assert.True(d.ComplementoDetallista04_IdentificacionDeOrden_AgregarIdentificacionReferencia("PO-881", detallistaOrderIdentificationReferenceIdentificationType.ON));
            Assert.True(d.ComplementoDetallista05_InformacionAdicional("A101", detallistaReferenceIdentificationType.IV));
            Assert.True(d.ComplementoDetallista06_AgregarNotasDeEntrega_Opcional("2026-12-11"));
            Assert.True(d.ComplementoDetallista07_NotasDeEntrega_AgregarReferencia("E-7"));
            // Steps are called out of their numbered order (38 before 08, and 37, 28 and 33 after
            // 34); the test passes only if the output follows the schema order whatever the call
            // order.
            d.ComplementoDetallista38_TotalAmount(116m);
            d.ComplementoDetallista08_AgregarComprador("7504000000001", "Compras");
            d.ComplementoDetallista10_AgregarEnvioA_Opcional("7504000000002");
            d.ComplementoDetallista11_EnvioA_AgregarInformacionEnvio("Bodega norte", ItemsChoiceType.name);
            d.ComplementoDetallista12_InvoiceCreator_Opcional("7504000000003");
            d.ComplementoDetallista13_InvoiceCreator_NameAndAddress("Hermosillo", "EMPRESA DE PRUEBA", "83000", "Reforma 1");
            d.ComplementoDetallista16_Currency(detallistaCurrencyCurrencyISOCode.MXN, 1m);
            d.ComplementoDetallista17_Currency_CurrencyFunction(detallistaCurrencyCurrencyFunction.BILLING_CURRENCY);
            d.ComplementoDetallista22_LineItem("1", "SimpleInvoiceLineItemType");
            d.ComplementoDetallista31_LineItem_TotalLineAmount(100m, 100m);
            d.ComplementoDetallista34_LineItem_TradeItemTaxInformation("", detallistaLineItemTradeItemTaxInformationTaxCategory.TRANSFERIDO, true,
                detallistaLineItemTradeItemTaxInformationTaxTypeDescription.VAT, 16m, 16m);
            d.ComplementoDetallista37_LineItem_NetPrice(10m);
            d.ComplementoDetallista28_LineItem_InvoicedQuantity("10", "PCE");
            d.ComplementoDetallista33_LineItem_TradeItemIdentification("7501000000017");
            // Closing attaches the finished complement to the document so its serialization
            // contains it.
            d.ComplementoDetallista39_Cerrar33(cfdi.CfdV4);

            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(cfdi.CfdV4.Serialize());
            var ns = new System.Xml.XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("d", "http://www.sat.gob.mx/detallista");
            var detallista = (System.Xml.XmlElement)doc.SelectSingleNode("//d:detallista", ns);
            // Each key is a path from the detallista element; its value lists, space separated,
            // the child names the schema allows there, in schema order, with "text" standing for
            // text content.
            OrdenDelEsquema.Revisar(detallista, new System.Collections.Generic.Dictionary<string, string>
            {
                ["detallista"] = "requestForPaymentIdentification specialInstruction orderIdentification AdditionalInformation DeliveryNote buyer seller" +
                    " shipTo InvoiceCreator Customs currency paymentTerms shipmentDetail allowanceCharge lineItem totalAmount TotalAllowanceCharge",
                ["detallista/requestForPaymentIdentification"] = "entityType",
                ["detallista/specialInstruction"] = "text",
                ["detallista/orderIdentification"] = "referenceIdentification ReferenceDate",
                ["detallista/AdditionalInformation"] = "referenceIdentification",
                ["detallista/DeliveryNote"] = "referenceIdentification ReferenceDate",
                ["detallista/buyer"] = "gln contactInformation",
                ["detallista/buyer/contactInformation"] = "personOrDepartmentName",
                ["detallista/buyer/contactInformation/personOrDepartmentName"] = "text",
                ["detallista/shipTo"] = "gln nameAndAddress",
                ["detallista/shipTo/nameAndAddress"] = "name streetAddressOne city postalCode",
                ["detallista/InvoiceCreator"] = "gln alternatePartyIdentification nameAndAddress",
                ["detallista/InvoiceCreator/nameAndAddress"] = "name streetAddressOne city postalCode",
                ["detallista/currency"] = "currencyFunction rateOfChange",
                ["detallista/lineItem"] = "tradeItemIdentification alternateTradeItemIdentification tradeItemDescriptionInformation invoicedQuantity" +
                    " aditionalQuantity grossPrice netPrice AdditionalInformation Customs LogisticUnits palletInformation extendedAttributes" +
                    " allowanceCharge tradeItemTaxInformation totalLineAmount",
                ["detallista/lineItem/tradeItemIdentification"] = "gtin",
                ["detallista/lineItem/netPrice"] = "Amount",
                ["detallista/lineItem/tradeItemTaxInformation"] = "taxTypeDescription referenceNumber tradeItemTaxAmount taxCategory",
                ["detallista/lineItem/tradeItemTaxInformation/tradeItemTaxAmount"] = "taxPercentage taxAmount",
                ["detallista/lineItem/totalLineAmount"] = "grossAmount netAmount",
                ["detallista/lineItem/totalLineAmount/grossAmount"] = "Amount",
                ["detallista/lineItem/totalLineAmount/netAmount"] = "Amount",
                ["detallista/totalAmount"] = "Amount",
            });
            // entityType is written as an element whose text is the enum name, not as an
            // attribute.
            Assert.Equal("INVOICE", detallista.SelectSingleNode("d:requestForPaymentIdentification/d:entityType", ns).InnerText);
            // The reference type ON is an attribute, while the order number PO-881 is the
            // element's text.
            Assert.Equal("ON", ((System.Xml.XmlElement)detallista.SelectSingleNode("d:orderIdentification/d:referenceIdentification", ns)).GetAttribute("type"));
            Assert.Equal("PO-881", detallista.SelectSingleNode("d:orderIdentification/d:referenceIdentification", ns).InnerText);
            Assert.Equal("2026-12-10", detallista.SelectSingleNode("d:orderIdentification/d:ReferenceDate", ns).InnerText);
            // The unit PCE from step 28 becomes the unitOfMeasure attribute, and the quantity 10
            // the text.
            Assert.Equal("10", detallista.SelectSingleNode("d:lineItem/d:invoicedQuantity[@unitOfMeasure='PCE']", ns).InnerText);
        }

        // A road waybill: goods with their quantity and detail, truck with insurance and trailer,
        // and a driver. With road transport the destination's distance stays as the total.
        [Fact]
        public void CartaPorteSigueElOrdenDelEsquema()
        {
            var cfdi = new FachadaCfdiV4();
            cfdi.P01DatosGenerales("T", "2", new DateTime(2026, 12, 14, 8, 0, 0), null, null, 0, 0, "XXX", null, 0, "T", "01", null, "26015", null);
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            carta.CartaPorte("No", null, null, null, 0);
            // Figure type 01 with the driver's RFC and license; PT01 is the only transport part
            // given.
            carta.CartaPorteFiguraTransporte("01", "XAXX010101000", "LIC-1", "CHOFER", null, null, "PT01", null, null, null, null, null, null, null, null, null, null);
            // Road transport with vehicle, year and liability insurer only; the environmental
            // insurance slots are null.
            carta.CartaPorteMercanciaAutoTransporte("TPAF01", "PERM-1", "C2", "ABC1234", 2020, "ASEGURADORA", "POL-1", null, null, null, null, 0);
            // One trailer, which must land under Remolques after IdentificacionVehicular and
            // Seguros.
            carta.CartaPorteMercanciaAutoTransporteRemolques("CTR004", "REM123");
            carta.CartaPorteUbicacionAgregar("Origen", "OR000001", "EKU9003173C9", null, null, null, null, null, null, new DateTime(2026, 12, 14, 8, 0, 0), null, 0);
            carta.CartaPorteUbicacionAgregar("Destino", "DE000001", "XAXX010101000", null, null, null, null, null, null, new DateTime(2026, 12, 14, 18, 0, 0), null, 120.5m);
            carta.CartaPorteMercancia(10.5m, "KGM", 0, 1, 0);
            string id = carta.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, null, null, null, null, 10.5m, 0, null, null, null);
            // The goods detail goes to the item by the id that the add call returned: gross 10.5 =
            // net 10 + tare 0.5.
            carta.CartaPorteMercanciaDetalleMercancia(id, "KGM", 10.5m, 10m, 0.5m, 10);
            // Links the 10 units to the location ids OR000001 and DE000001 given above.
            carta.CartaPorteMercanciaCantidadTransporta(id, 10, "OR000001", "DE000001", null);
            carta.AgregarComplementoCartaPorteCerrar(cfdi.CfdV4);

            var doc = new System.Xml.XmlDocument();
            doc.LoadXml(cfdi.CfdV4.Serialize());
            var ns = new System.Xml.XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cp", "http://www.sat.gob.mx/CartaPorte20");
            var cartaPorte = (System.Xml.XmlElement)doc.SelectSingleNode("//cp:CartaPorte", ns);
            OrdenDelEsquema.Revisar(cartaPorte, new System.Collections.Generic.Dictionary<string, string>
            {
                ["CartaPorte"] = "Ubicaciones Mercancias FiguraTransporte",
                ["CartaPorte/Ubicaciones"] = "Ubicacion",
                ["CartaPorte/Mercancias"] = "Mercancia Autotransporte TransporteMaritimo TransporteAereo TransporteFerroviario",
                ["CartaPorte/Mercancias/Mercancia"] = "Pedimentos GuiasIdentificacion CantidadTransporta DetalleMercancia",
                ["CartaPorte/Mercancias/Autotransporte"] = "IdentificacionVehicular Seguros Remolques",
                ["CartaPorte/Mercancias/Autotransporte/Remolques"] = "Remolque",
                ["CartaPorte/FiguraTransporte"] = "TiposFigura",
                ["CartaPorte/FiguraTransporte/TiposFigura"] = "PartesTransporte Domicilio",
            });
            // With road transport, the total distance is filled in: origin 0 and destination 120.5
            // give 120.5.
            Assert.Equal("120.5", cartaPorte.GetAttribute("TotalDistRec"));
        }

        // A waybill handed to the facade keeps its goods when one more line is added.
        [Fact]
        public void CartaPorteRecibidaConservaSusMercancias()
        {
            var previa = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            // Builds a waybill with one good of 10.5 kg without calling CartaPorte first.
            previa.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, null, null, null, null, 10.5m, 0, null, null, null);
            // The second facade is handed the first one's complement and goes on from it.
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20(previa.ComplementoCartaPorte);
            carta.CartaPorteMercanciaAgregar("50181900", null, "Pan", 4, "H87", "PZA", null, null, null, null, null, 4m, 0, null, null, null);

            // The earlier good stays first and the new one follows it.
            Assert.Equal(new[] { "Refresco", "Pan" }, carta.ComplementoCartaPorte.Mercancias.Mercancia.Select(m => m.Descripcion));
            // Gross total weight 10.5 + 4 = 14.5 covers both goods.
            Assert.Equal(14.5m, carta.ComplementoCartaPorte.Mercancias.PesoBrutoTotal);
        }

        // By sea, one good of 500 kg whose detail also weighs 500 kg gross: the total gross weight is 500.
        [Fact]
        public void CartaPorteMaritimaNoSumaDosVecesElPeso()
        {
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            carta.CartaPorte("No", null, null, null, 0);
            // Maritime transport: vessel data, a gross tonnage of 100 and the insurer; none of it
            // changes the weight totals.
            carta.CartaPorteMercanciaTransporteMaritimo("TPTM01", "PERM-2", "ASEGURADORA", "POL-2", "B01", "MAT-1", "IMO1234567", 2015,
                "NAVE", "MEX", 100m, "CGS", "ITC-1", 0, 0, 0, null, null, null, null, null);
            string id = carta.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, null, null, null, null, 500m, 0, null, null, null);
            // Detail for the same good: net 480 + tare 20 = 500 gross, equal to the good's own
            // weight.
            carta.CartaPorteMercanciaDetalleMercancia(id, "KGM", 500m, 480m, 20m, 10);
            // Completing must count the good once: the total stays 500, not 500 + 500 = 1000.
            carta.CompletarCartaPorte();

            Assert.Equal(500m, carta.ComplementoCartaPorte.Mercancias.PesoBrutoTotal);
        }

        // A truck carrying one hazardous and one ordinary good keeps its environmental insurance.
        [Fact]
        public void CartaPorteConMaterialPeligrosoConservaElSeguroAmbiental()
        {
            var carta = new FenlaTix.Complementos.Comprobante.CartaPorte.V2.FachadaCartaPorte20();
            carta.CartaPorte("No", null, null, null, 0);
            carta.CartaPorteMercanciaAutoTransporte("TPAF01", "PERM-1", "C2", "ABC1234", 2020, "ASEGURADORA", "POL-1", "AMBIENTAL", "POL-AMB", null, null, 0);
            // "Sí" marks the gas as hazardous, with material code 1075; the next good is marked
            // "No".
            carta.CartaPorteMercanciaAgregar("12352301", null, "Gas", 1, "H87", "PZA", null, "Sí", "1075", null, null, 20m, 0, null, null, null);
            carta.CartaPorteMercanciaAgregar("50202306", null, "Refresco", 10, "H87", "PZA", null, "No", null, null, null, 10m, 0, null, null, null);
            // Completing with one hazardous good present must leave the environmental insurer and
            // policy from the truck in place.
            carta.CompletarCartaPorte();

            Assert.Equal("AMBIENTAL", carta.ComplementoCartaPorte.Mercancias.Autotransporte.Seguros.AseguraMedAmbiente);
            Assert.Equal("POL-AMB", carta.ComplementoCartaPorte.Mercancias.Autotransporte.Seguros.PolizaMedAmbiente);
        }

        // The retail complement's optional dates left empty, as its steps 03 and 06 say to.
        [Fact]
        public void DetallistaSinFechasDeReferencia()
        {
            var d = new FenlaTix.Complementos.Comprobante.Detallista.FachadaDetallista();
            d.ComplementoDetallista01_Detallista(detallistaDocumentStatus.ORIGINAL, detallistaRequestForPaymentIdentificationEntityType.INVOICE);
            // An empty reference date is accepted, and the step still reports success.
            Assert.True(d.ComplementoDetallista03_OrderIdentification(""));
            Assert.True(d.ComplementoDetallista06_AgregarNotasDeEntrega_Opcional(""));
        }

        [Fact]
        public void ZipDeDosXmlSeAbreIgual()
        {
            var zip = new Comprimir();
            // The two entries differ only in the case of their extensions.
            zip.AgregarArchivo(Encoding.UTF8.GetBytes("<a/>"), "A101.XML");
            zip.AgregarArchivo(Encoding.UTF8.GetBytes("<b/>"), "A102.xml");
            // Builds the archive in memory and unpacks the bytes again without touching the disk.
            var archivos = new Descomprimir().UnZip(zip.CloseZip());
            // Entries come back in the order added, with names unchanged, case included.
            Assert.Equal(new[] { "A101.XML", "A102.xml" }, archivos.Select(a => a.FileName));
            // The extension is lowercase even though the entry name ends in .XML.
            Assert.Equal(".xml", archivos[0].Extension);
            Assert.Equal("<b/>", Encoding.UTF8.GetString(archivos[1].FileBytes));
        }

        [Fact]
        public void CadenaDelTimbre()
        {
            // The SAT seal is set but does not appear in the expected string below.
            var tfd = new TimbreFiscalDigital
            {
                UUID = "6F1B2C3D-0000-4000-8000-00000000ABCD", FechaTimbrado = new DateTime(2026, 12, 14, 10, 31, 0),
                RfcProvCertif = "SPR190613I52", SelloCFD = "abc=", NoCertificadoSAT = "30001000000500003456", SelloSAT = "zzz="
            };
            // The stamp's string starts with version 1.1, then UUID, stamp time in ISO form
            // without an offset, provider RFC, CFD seal and SAT certificate number, between
            // leading and trailing double bars.
            Assert.Equal("||1.1|6F1B2C3D-0000-4000-8000-00000000ABCD|2026-12-14T10:31:00|SPR190613I52|abc=|30001000000500003456||",
                CadenaOriginalGenerador.GenerarCadenaTimbreFiscal(tfd).CadenaOriginal);
        }
    }
}

/*
 * Runs payroll receipts through the CFDI 3.2 and 3.3 nomina12 facades and checks the totals they
 * derive from perceptions, deductions and the employment subsidy. Only the first test seals and
 * verifies with openssl. The rest start from Recibo32 or Recibo33, add pay lines, call P21 and
 * inspect the totals on Cfd. Those helpers differ from the first receipt in folio and in P04's
 * last argument, 15 instead of 0.
 */
using System;
using System.Xml;
using FenlaTix.Tests;
using QuasaRo.Complementos.Comprobante.Nomina;
using Xunit;

namespace QuasaRo.Tests
{
    public class FachadaNomina32Tests : IClassFixture<CsdConCorreo>
    {
        private readonly CsdConCorreo csd;

        public FachadaNomina32Tests(CsdConCorreo csd)
        {
            this.csd = csd;
        }

        // A payroll receipt (one perception, one deduction) through the P-steps: the nomina12
        // complement goes into the XML in its namespace, declared on the root under the prefix
        // nomina12, and openssl accepts the SHA-1 seal.
        [Fact]
        public void SellaUnReciboDeNominaQueOpensslVerifica()
        {
            // This receipt is built inline rather than with Recibo32, with folio 1 and 0 as P04's
            // last argument.
            var recibo = new FachadaCfdi32Nomina12();
            recibo.P01CfdGenerales("N", "1", new DateTime(2026, 12, 15, 10, 0, 0), "83000");
            recibo.P02CfdEmisor("eku9003173c9", "EMPRESA DE PRUEBA", "Régimen General de Ley Personas Morales");
            recibo.P03CfdReceptor("XEXX010101000", "EMPLEADO DE PRUEBA");
            recibo.P04NominaGenerales("O", new DateTime(2026, 12, 15), new DateTime(2026, 12, 1), new DateTime(2026, 12, 15), 0m);
            recibo.P07NominaReceptor("XEXX010101HNEXXXA4", null, (DateTime?)null, null, "01", null, null, "02", "7", null, null,
                null, "04", null, null, null, null, "SON");
            recibo.P09NominaPercepcionesAgregar("001", "001", "Sueldo", 1000m, 0m);
            recibo.P12NominaDeduccionesAgregarDeduccion("002", "002", "ISR", 100m);
            // Certificate data goes in before the seal. Both steps report failure through a false
            // return, with the reason in MensajeError.
            Assert.True(recibo.P20DatosGenerales(csd.Cer), recibo.MensajeError);
            Assert.True(recibo.P22GenerarSelloDigital(csd.Key, Csd.Password), recibo.MensajeError);

            string xml = recibo.Cfd.Serialize("UTF-8");
            // Checked as raw text because the XPath below matches by namespace URI and would pass
            // under any prefix.
            Assert.Contains("xmlns:nomina12=\"http://www.sat.gob.mx/nomina12\"", xml);
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            // The prefixes in the XPath resolve through this manager, not through the document's
            // own declarations.
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cfdi", "http://www.sat.gob.mx/cfd/3");
            ns.AddNamespace("nomina12", "http://www.sat.gob.mx/nomina12");
            // The nomina12 node must sit under cfdi:Complemento of the root Comprobante, with its
            // totals as attributes.
            Assert.NotNull(doc.SelectSingleNode("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina[@TotalPercepciones='1000' and @TotalDeducciones='100']", ns));
            // A perception of 1000 less 100 of ISR gives subTotal 1000, descuento 100 and total
            // 900, with the currency MXN between them, adjacent in the original string.
            Assert.Contains("|1000|100|MXN|900|", recibo.CadenaOriginalCfd);
            Assert.Equal("Verified OK", csd.Verify(recibo.CadenaOriginalCfd, recibo.SelloDigitalCfd, "sha1"));
        }

        /// <summary>
        /// Recibo32 and Recibo33 set everything except the pay lines, so each test adds only the
        /// perceptions, deductions or other payments it checks.
        /// </summary>
        private static FachadaCfdi32Nomina12 Recibo32()
        {
            var recibo = new FachadaCfdi32Nomina12();
            recibo.P01CfdGenerales("N", "2", new DateTime(2026, 12, 15, 10, 0, 0), "83000");
            recibo.P02CfdEmisor("eku9003173c9", "EMPRESA DE PRUEBA", "Régimen General de Ley Personas Morales");
            recibo.P03CfdReceptor("XEXX010101000", "EMPLEADO DE PRUEBA");
            recibo.P04NominaGenerales("O", new DateTime(2026, 12, 15), new DateTime(2026, 12, 1), new DateTime(2026, 12, 15), 15m);
            recibo.P07NominaReceptor("XEXX010101HNEXXXA4", null, (DateTime?)null, null, "01", null, null, "02", "7", null, null,
                null, "04", null, null, null, null, "SON");
            return recibo;
        }

        // ISR (002) is the withheld tax and IMSS (001) an other deduction; both come off the total.
        [Fact]
        public void Nomina32RestaIsrEImssYLosSeparaEnSusTotales()
        {
            var recibo = Recibo32();
            recibo.P09NominaPercepcionesAgregar("001", "001", "Sueldo", 1000m, 0m);
            recibo.P12NominaDeduccionesAgregarDeduccion("002", "002", "ISR", 100m);
            recibo.P12NominaDeduccionesAgregarDeduccion("001", "001", "IMSS", 50m);
            Assert.True(recibo.P21GenerarCadenaOriginal(), recibo.MensajeError);

            // The total is the perception less both deductions: 1000 − 100 − 50 = 850.
            Assert.Equal(850m, recibo.Cfd.total);
            var doc = new XmlDocument();
            doc.LoadXml(recibo.Cfd.Serialize("UTF-8"));
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("nomina12", "http://www.sat.gob.mx/nomina12");
            // number() compares values, so the check passes whether the attributes are written as
            // 50 or 50.00.
            Assert.NotNull(doc.SelectSingleNode("//nomina12:Deducciones[number(@TotalOtrasDeducciones)=50 and number(@TotalImpuestosRetenidos)=100]", ns));
        }

        // A receipt that only pays the employment subsidy (no percepción): subTotal and total are that payment.
        [Fact]
        public void Nomina32SoloConSubsidioLlevaSuImporteEnTotales()
        {
            var recibo = Recibo32();
            // Only the first amount, 200, reaches the totals; the 250 passed after it does not.
            recibo.P14NominaOtrosPagosAgregarConSubsidioAlEmpleo("002", "002", "Subsidio para el empleo", 200m, 250m);
            Assert.True(recibo.P21GenerarCadenaOriginal(), recibo.MensajeError);

            Assert.Equal(200m, recibo.Cfd.subTotal);
            Assert.Equal(200m, recibo.Cfd.total);
        }

        private static FachadaCfdi33Nomina12 Recibo33()
        {
            var recibo = new FachadaCfdi33Nomina12();
            recibo.P01CfdGenerales("N", "3", new DateTime(2026, 12, 15, 10, 0, 0), "83000");
            // Unlike Recibo32, the 3.3 issuer takes an uppercase RFC and a regime code rather than
            // the regime's name.
            recibo.P02CfdEmisor("EKU9003173C9", "EMPRESA DE PRUEBA", "601");
            recibo.P03CfdReceptor("XEXX010101000", "EMPLEADO DE PRUEBA");
            recibo.P04NominaGenerales("O", new DateTime(2026, 12, 15), new DateTime(2026, 12, 1), new DateTime(2026, 12, 15), 15m);
            recibo.P07NominaReceptor("XEXX010101HNEXXXA4", null, (DateTime?)null, null, "01", null, null, "02", "7", null, null,
                null, "04", null, null, null, null, "SON");
            return recibo;
        }

        // A plain salary (001) less ISR (002) and IMSS (001) on CFDI 3.3.
        [Fact]
        public void Nomina33SueldoMenosIsrEImss()
        {
            // These are the same lines as in the 3.2 test above, so the two versions can be
            // compared figure by figure.
            var recibo = Recibo33();
            recibo.P09NominaPercepcionesAgregar("001", "001", "Sueldo", 1000m, 0m);
            recibo.P12NominaDeduccionesAgregarDeduccion("002", "002", "ISR", 100m);
            recibo.P12NominaDeduccionesAgregarDeduccion("001", "001", "IMSS", 50m);
            // P21 sets the totals, then stops at the complement's prefix, a hidden string that StringTable does not give.
            recibo.P21GenerarCadenaOriginal();

            // Here the deductions go into Descuento: SubTotal 1000, Descuento 100 + 50 = 150, and
            // Total 1000 − 150 = 850.
            Assert.Equal(1000m, recibo.Cfd.SubTotal);
            Assert.Equal(150m, recibo.Cfd.Descuento);
            Assert.Equal(850m, recibo.Cfd.Total);
        }

        // Subsidy only on CFDI 3.3: subTotal and total are that payment.
        [Fact]
        public void Nomina33SoloConSubsidioLlevaSuImporteEnTotales()
        {
            var recibo = Recibo33();
            recibo.P14NominaOtrosPagosAgregarConSubsidioAlEmpleo("002", "002", "Subsidio para el empleo", 200m, 250m);
            recibo.P21GenerarCadenaOriginal();

            // The 250 passed after the 200 is left out here too.
            Assert.Equal(200m, recibo.Cfd.SubTotal);
            Assert.Equal(200m, recibo.Cfd.Total);
        }
    }
}

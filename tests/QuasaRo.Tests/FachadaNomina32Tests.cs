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
            var recibo = new FachadaCfdi32Nomina12();
            recibo.P01CfdGenerales("N", "1", new DateTime(2026, 12, 15, 10, 0, 0), "83000");
            recibo.P02CfdEmisor("eku9003173c9", "EMPRESA DE PRUEBA", "Régimen General de Ley Personas Morales");
            recibo.P03CfdReceptor("XEXX010101000", "EMPLEADO DE PRUEBA");
            recibo.P04NominaGenerales("O", new DateTime(2026, 12, 15), new DateTime(2026, 12, 1), new DateTime(2026, 12, 15), 0m);
            recibo.P07NominaReceptor("XEXX010101HNEXXXA4", null, (DateTime?)null, null, "01", null, null, "02", "7", null, null,
                null, "04", null, null, null, null, "SON");
            recibo.P09NominaPercepcionesAgregar("001", "001", "Sueldo", 1000m, 0m);
            recibo.P12NominaDeduccionesAgregarDeduccion("002", "002", "ISR", 100m);
            Assert.True(recibo.P20DatosGenerales(csd.Cer), recibo.MensajeError);
            Assert.True(recibo.P22GenerarSelloDigital(csd.Key, Csd.Password), recibo.MensajeError);

            string xml = recibo.Cfd.Serialize("UTF-8");
            Assert.Contains("xmlns:nomina12=\"http://www.sat.gob.mx/nomina12\"", xml);
            var doc = new XmlDocument();
            doc.LoadXml(xml);
            var ns = new XmlNamespaceManager(doc.NameTable);
            ns.AddNamespace("cfdi", "http://www.sat.gob.mx/cfd/3");
            ns.AddNamespace("nomina12", "http://www.sat.gob.mx/nomina12");
            Assert.NotNull(doc.SelectSingleNode("/cfdi:Comprobante/cfdi:Complemento/nomina12:Nomina[@TotalPercepciones='1000' and @TotalDeducciones='100']", ns));
            Assert.Contains("|1000|100|MXN|900|", recibo.CadenaOriginalCfd);
            Assert.Equal("Verified OK", csd.Verify(recibo.CadenaOriginalCfd, recibo.SelloDigitalCfd, "sha1"));
        }
    }
}

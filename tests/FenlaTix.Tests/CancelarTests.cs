using Xunit;

namespace FenlaTix.Tests
{
    public class CancelarTests : IClassFixture<Csd>
    {
        private readonly Csd csd;

        public CancelarTests(Csd csd)
        {
            this.csd = csd;
        }

        // The cancel request goes through the WCF client to the stamping service's address; with
        // no service reachable the failure comes back in MensajeError instead of an exception.
        [Fact]
        public void SinServicioLaCancelacionDevuelveElError()
        {
            var cancelar = new FachadaCancelar();
            Assert.True(cancelar.P00Setup(csd.Cer, csd.Key, Csd.Password));
            var respuesta = cancelar.Cancelar("XAXX010101000", "116.00", "6F1B2C3D-0000-4000-8000-00000000ABCD", "02", null, true);
            Assert.False(string.IsNullOrEmpty(respuesta.MensajeError));
        }
    }
}

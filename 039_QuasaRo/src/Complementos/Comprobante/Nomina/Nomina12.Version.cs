/*
 * Gives every newly built Nomina the version "1.2" by default.
 */
namespace QuasaRo.Complementos.Comprobante.Nomina
{
    public partial class Nomina
    {
        public Nomina()
        {
            Version = "1.2";
        }
    }
}

/*
 * Builds a pfic complement from a vehicle key, plate and RFC, each run through
 * CGlobal.GetSafeString, then serializes it and inserts it into the given comprobante under the
 * pfic prefix, namespace and schema location.
 */
using FenlaTix.Extensions;

namespace FenlaTix.Complementos.Comprobante.Pfic
{
	public class FachadaPfic
	{
		public void AgregarComplemento(string claveVehicular, string placa, string rFcpf, FenlaTix.CfdV40.Comprobante cfd)
		{
			var pfintegranteCoordinado = new PFintegranteCoordinado
			{
				ClaveVehicular = CGlobal.GetSafeString(claveVehicular),
				Placa = CGlobal.GetSafeString(placa),
				RFCPF = CGlobal.GetSafeString(rFcpf)
			};

			// serializa el objeto para agrgarlo al documento xml
			cfd.IntegrarComplemento(pfintegranteCoordinado.Serialize(), "http://www.sat.gob.mx/pfic http://www.sat.gob.mx/sitio_internet/cfd/pfic/pfic.xsd", "pfic", "http://www.sat.gob.mx/pfic");
		}
	}
}

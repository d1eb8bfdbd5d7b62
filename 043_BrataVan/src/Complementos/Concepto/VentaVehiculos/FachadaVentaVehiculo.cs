/*
 * Attaches a vehicle-sale complement to one concept of a CFDI 4.0 voucher. The vehicle data is
 * serialized to XML, and its root element is placed in the concept's ComplementoConcepto. The
 * voucher's schema location is extended with the ventavehiculos namespace and XSD.
 */
using System.Collections.Generic;
using System.Xml;

namespace BrataVan.Complementos.Concepto.VentaVehiculos
{
    public class FachadaVentaVehiculo
    {
        private readonly VentaVehiculos _venta;
        public FachadaVentaVehiculo()
        {
            // The version is fixed at construction, and the same instance is reused on every call,
            // so each call overwrites ClaveVehicular and Niv.
            _venta = new VentaVehiculos() { version = "1.1" };
        }
        public void AgregarComplemento(string claveVehicular, string niv, CfdV40.ComprobanteConcepto concepto,
  CfdV40.Comprobante cfd)
        {
            _venta.ClaveVehicular = CGlobal.GetSafeString(claveVehicular);
            _venta.Niv = CGlobal.GetSafeString(niv);
            
            var ventaCfdi = new System.Xml.XmlDocument();
            ventaCfdi.LoadXml(_venta.Serialize());
            var xElement = ventaCfdi.DocumentElement;
            cfd.AddXsiSchemaLocationNameSpaces(
                "http://www.sat.gob.mx/ventavehiculos http://www.sat.gob.mx/sitio_internet/cfd/ventavehiculos/ventavehiculos11.xsd",
                "ventavehiculos", "http://www.sat.gob.mx/ventavehiculos");

            // This creates the container only when it is missing, and Any is then replaced
            // outright, so any complement elements already on the concept are dropped.
            if (concepto.ComplementoConcepto==null)
            {
                concepto.ComplementoConcepto = new CfdV40.ComprobanteConceptoComplementoConcepto();
            }
            concepto.ComplementoConcepto.Any = new List<XmlElement>() { xElement };
        }
    }
}

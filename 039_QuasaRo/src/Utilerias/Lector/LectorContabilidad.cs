/*
 * Maps a CFD 3.2 XML file into an Operacion for accounting: header fields, one OperacionDetalle
 * per concepto, one OperacionImpuesto per retención and traslado, retention and transfer totals,
 * and an OperacionFile holding the raw bytes with an MD5-based key. The path overload reads the
 * file and passes its bare name and bytes to the byte overload. As in the CFD readers, the stream
 * is deserialized into a Comprobante, rewound and searched for the first timbre element, and the
 * parsed objects stay in Cfd and Tfd. Failures are rethrown as a plain Exception with only the
 * wrapped message.
 */
using System;
using System.IO;
using System.Linq;
using System.Xml;
using QuasaRo.Cfdv32;
using QuasaRo.Utilerias.Lector.Contabilidad;

namespace QuasaRo.Utilerias.Lector
{
	public class LectorContabilidad
	{
		private Comprobante cfd;

		private TimbreFiscalDigital tfd;

		public Comprobante Cfd
		{
			get
			{
				return cfd;
			}
			set
			{
				cfd = value;
			}
		}

		public TimbreFiscalDigital Tfd
		{
			get
			{
				return tfd;
			}
			set
			{
				tfd = value;
			}
		}

		public Operacion LeerXml(string xmlPath)
		{
			if (string.IsNullOrEmpty(xmlPath))
			{
				throw new Exception(StringTable.bpr(235373199));
			}
			if (!File.Exists(xmlPath))
			{
				throw new Exception(StringTable.bpr(235373416) + xmlPath);
			}
			// Only the file name, without its directory, is kept in OperacionFile.FileName.
			return LeerXml(Path.GetFileName(xmlPath), File.ReadAllBytes(xmlPath));
		}

		public Operacion LeerXml(string xmlName, byte[] xmlFile)
		{
			try
			{
				MemoryStream memoryStream = new MemoryStream(xmlFile);
				memoryStream.Seek(0L, SeekOrigin.Begin);
				Cfd = Comprobante.Deserialize(memoryStream);
				Tfd = LeerTimbreFiscal(memoryStream);
				Operacion operacion = new Operacion
				{
					Serie = (Cfd.serie ?? string.Empty),
					Folio = (Cfd.folio ?? string.Empty),
					FechaEmision = Cfd.fecha,
					FormaPago = Cfd.formaDePago,
					Subtotal = Cfd.subTotal,
					Descuento = Cfd.descuento,
					Total = Cfd.total,
					Moneda = (Cfd.Moneda ?? StringTable.bpr(235229177))
				};
				// Unlike LectorCfdv32, a missing TipoCambio gives 0, and TryParse also leaves 0 on
				// text it cannot read: "17.25" gives 17.25, "n/a" gives 0.
				decimal result = default(decimal);
				if (CGlobal.ComprobarCampo(Cfd.TipoCambio))
				{
					decimal.TryParse(Cfd.TipoCambio, out result);
				}
				operacion.TipoCambio = result;
				operacion.TipoComprobante = Cfd.tipoDeComprobante.ToString();
				operacion.MetodoPago = Cfd.metodoDePago;
				// The null-conditional access gives a null RFC when Emisor or Receptor is absent.
				operacion.RfcEmisor = Cfd.Emisor?.rfc;
				operacion.RfcReceptor = Cfd.Receptor?.rfc;
				operacion.UsoCfdi = string.Empty;
				// A UUID that is not Guid text makes Guid.Parse throw, which ends in the catch
				// below.
				operacion.Uuid = Guid.Parse(Tfd.UUID);
				operacion.FechaTimbrado = Tfd.FechaTimbrado;
				// FileBinary keeps the same array passed in, not a copy, and HasFile is the MD5
				// hash text of those bytes parsed as a Guid.
				operacion.OperacionFile = new OperacionFile
				{
					FileName = xmlName,
					FileBinary = xmlFile,
					HasFile = Guid.Parse(CGlobal.GetHash_MD5(xmlFile))
				};
				operacion.OperacionesDetalles = new System.Collections.Generic.List<OperacionDetalle>();
				ComprobanteConcepto[] conceptos = Cfd.Conceptos;
				foreach (ComprobanteConcepto comprobanteConcepto in conceptos)
				{
					// ClaveProdServ is always empty and Descuento zero; ClaveUnidad takes the
					// concepto's unidad text.
					operacion.OperacionesDetalles.Add(new OperacionDetalle
					{
						ClaveProdServ = string.Empty,
						Cantidad = comprobanteConcepto.cantidad,
						ClaveUnidad = comprobanteConcepto.unidad,
						Descripcion = comprobanteConcepto.descripcion,
						ValorUnitario = comprobanteConcepto.valorUnitario,
						Importe = comprobanteConcepto.importe,
						Descuento = decimal.Zero
					});
				}
				string text;
				operacion.OperacionesImpuestos = new System.Collections.Generic.List<OperacionImpuesto>();
				if (Cfd.Impuestos?.Retenciones != null)
				{
					ComprobanteImpuestosRetencion[] retenciones = Cfd.Impuestos.Retenciones;
					foreach (ComprobanteImpuestosRetencion comprobanteImpuestosRetencion in retenciones)
					{
						// ISR gets one label, and every other retención gets the label also used
						// for IVA traslados.
						text = ((comprobanteImpuestosRetencion.impuesto != ComprobanteImpuestosRetencionImpuesto.ISR) ? StringTable.bpr(235229052) : StringTable.bpr(235213001));
						operacion.OperacionesImpuestos.Add(new OperacionImpuesto
						{
							Tipo = StringTable.bpr(235373365),
							BaseImpuesto = decimal.Zero,
							Impuesto = text,
							TipoFactor = StringTable.bpr(235373357),
							TasaOCuota = decimal.Zero,
							Importe = comprobanteImpuestosRetencion.importe
						});
					}
				}
				string text2;
				string text3;
				if (Cfd.Impuestos?.Traslados != null)
				{
					ComprobanteImpuestosTraslado[] traslados = Cfd.Impuestos.Traslados;
					foreach (ComprobanteImpuestosTraslado comprobanteImpuestosTraslado in traslados)
					{
						// IVA and non-IVA traslados differ in both the tax label and the factor
						// label; the non-IVA factor label is the one retenciones use.
						if (comprobanteImpuestosTraslado.impuesto == ComprobanteImpuestosTrasladoImpuesto.IVA)
						{
							text2 = StringTable.bpr(235229052);
							text3 = StringTable.bpr(235373345);
						}
						else
						{
							text2 = StringTable.bpr(235373332);
							text3 = StringTable.bpr(235373357);
						}
						operacion.OperacionesImpuestos.Add(new OperacionImpuesto
						{
							Tipo = StringTable.bpr(235214033),
							BaseImpuesto = decimal.Zero,
							Impuesto = text2,
							TipoFactor = text3,
							TasaOCuota = comprobanteImpuestosTraslado.tasa,
							Importe = comprobanteImpuestosTraslado.importe
						});
					}
				}
				// Totals filter by the Tipo labels set above: retenciones of 10.00 and 5.50 give
				// 15.50, and no entries give 0.
				operacion.TotalImpuestosRetencion = operacion.OperacionesImpuestos.Where((OperacionImpuesto i) => i.Tipo == StringTable.bpr(235373365)).Sum((OperacionImpuesto i) => i.Importe);
				operacion.TotalImpuestosTraslado = operacion.OperacionesImpuestos.Where((OperacionImpuesto i) => i.Tipo == StringTable.bpr(235214033)).Sum((OperacionImpuesto i) => i.Importe);
				return operacion;
			}
			catch (Exception e)
			{
				throw new Exception(CGlobal.EnvuelveException(e).Message);
			}
		}

		private static TimbreFiscalDigital LeerTimbreFiscal(MemoryStream stream)
		{
			try
			{
				XmlDocument xmlDocument = new XmlDocument();
				xmlDocument.XmlResolver = null;
				stream.Seek(0L, SeekOrigin.Begin);
				xmlDocument.Load(stream);
				XmlNodeList elementsByTagName = xmlDocument.GetElementsByTagName(StringTable.bpr(235374754));
				if (elementsByTagName.Count <= 0)
				{
					throw new Exception(StringTable.bpr(235374724));
				}
				return TimbreFiscalDigital.Deserialize(elementsByTagName[0].OuterXml);
			}
			catch (Exception e)
			{
				throw new Exception(CGlobal.EnvuelveException(e).Message);
			}
		}
	}
}

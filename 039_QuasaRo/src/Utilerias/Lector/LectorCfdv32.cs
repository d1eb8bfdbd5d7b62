/*
 * Turns a CFD 3.2 XML file, given as bytes or as a path, into a ResumenCfdv32. The bytes are
 * deserialized into a Comprobante, then the same stream is rewound and loaded as an XmlDocument to
 * pull out the timbre fiscal element. Both results stay in Cfd and Tfd until the next read. From
 * them the summary gets its QR text and image, the total in words, both cadenas originales and the
 * complement names. Any failure is rethrown as a plain Exception holding only the message from
 * CGlobal.EnvuelveException.
 */
using System;
using System.IO;
using System.Xml;
using QuasaRo.Cfdv32;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.CBB;

namespace QuasaRo.Utilerias.Lector
{
	public class LectorCfdv32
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

		/// <summary>
		/// Takes the first element matching the timbre tag anywhere in the document and
		/// deserializes its outer XML; zero matches throw.
		/// </summary>
		private static TimbreFiscalDigital LeerTimbreFiscal(MemoryStream stream)
		{
			try
			{
				XmlDocument xmlDocument = new XmlDocument();
				xmlDocument.XmlResolver = null;
				// The caller passes the stream after Comprobante.Deserialize has read from it, so
				// it is rewound and Load starts at the beginning wherever deserialization left the
				// position.
				stream.Seek(0L, SeekOrigin.Begin);
				xmlDocument.Load(stream);
				XmlNodeList nodes = xmlDocument.GetElementsByTagName(StringTable.bpr(235374754));
				if (nodes.Count <= 0)
				{
					throw new Exception(StringTable.bpr(235374724));
				}
				return TimbreFiscalDigital.Deserialize(nodes[0].OuterXml);
			}
			catch (Exception e)
			{
				throw new Exception(CGlobal.EnvuelveException(e).Message);
			}
		}

		public ResumenCfdv32 LeerXml(byte[] xmlFile)
		{
			try
			{
				MemoryStream memoryStream = new MemoryStream(xmlFile);
				memoryStream.Seek(0L, SeekOrigin.Begin);
				Cfd = Comprobante.Deserialize(memoryStream);
				Tfd = LeerTimbreFiscal(memoryStream);
				ResumenCfdv32 resumenCfdv = new ResumenCfdv32
				{
					CfdSello = Cfd.sello,
					TfdFechaTimbrado = Tfd.FechaTimbrado.ToString(StringTable.bpr(235213448)),
					TfdNoCertificadoSat = Tfd.noCertificadoSAT,
					TfdSelloSat = Tfd.selloSAT,
					TfdUuid = Tfd.UUID,
					Tfd = Tfd,
					QrCadena = GeneradorCbb.GenerarCadenaCbb(Cfd.total, Cfd.Emisor.rfc, Cfd.Receptor.rfc, Tfd.UUID),
					Serie = Cfd.serie ?? string.Empty,
					Folio = Cfd.folio ?? string.Empty,
					Total = Cfd.total,
					RfcReceptor = Cfd.Receptor.rfc,
					Subtotal = Cfd.subTotal
				};
				// A missing or rejected TipoCambio defaults to 1.
				if (CGlobal.ComprobarCampo(Cfd.TipoCambio))
				{
					resumenCfdv.TipoCambio = CGlobal.GetSafeDecimal(Cfd.TipoCambio);
				}
				else
				{
					resumenCfdv.TipoCambio = decimal.One;
				}
				if (CGlobal.ComprobarCampo(Cfd.Moneda))
				{
					resumenCfdv.Moneda = Cfd.Moneda;
				}
				else
				{
					resumenCfdv.Moneda = StringTable.bpr(235229177);
				}
				resumenCfdv.TotalConLetras = NumeroLetras.NumeroALetras(Cfd.total, resumenCfdv.Moneda, resumenCfdv.Moneda);
				resumenCfdv.QrImagen = GeneradorCbb.ObtenerCbbBytes(resumenCfdv.QrCadena);
				CadenaOriginal.CadenaOriginal cadenaOriginal = new CadenaOriginal.CadenaOriginal();
				// One CadenaOriginal object serves both calls, so Cadena is copied right after
				// each; when a call returns false the matching field stays null.
				if (cadenaOriginal.GenerarCadenaV32(Cfd))
				{
					resumenCfdv.CfdCadenaOriginal = cadenaOriginal.Cadena;
				}
				if (cadenaOriginal.GenerarCadenaTimbreFiscal10(Tfd))
				{
					resumenCfdv.TfdCadenaOriginal = cadenaOriginal.Cadena;
				}
				if (Cfd.Emisor != null)
				{
					resumenCfdv.RfcEmisor = Cfd.Emisor.rfc;
				}
				// When Complemento or its Any array is null, ComplementosSat stays null; otherwise
				// it lists each element name in document order.
				if (Cfd.Complemento != null && Cfd.Complemento.Any != null)
				{
					System.Collections.Generic.List<string> list = new System.Collections.Generic.List<string>();
					XmlElement[] any = Cfd.Complemento.Any;
					foreach (XmlElement xmlElement in any)
					{
						list.Add(xmlElement.Name);
					}
					resumenCfdv.ComplementosSat = list.ToArray();
				}
				resumenCfdv.TipoComprobante = Cfd.tipoDeComprobante.ToString();
				return resumenCfdv;
			}
			catch (Exception e)
			{
				throw new Exception(CGlobal.EnvuelveException(e).Message);
			}
		}

		public ResumenCfdv32 LeerXml(string xmlPath)
		{
			if (string.IsNullOrEmpty(xmlPath))
			{
				throw new Exception(StringTable.bpr(235373199));
			}
			if (!File.Exists(xmlPath))
			{
				throw new Exception(StringTable.bpr(235373416) + xmlPath);
			}
			return LeerXml(File.ReadAllBytes(xmlPath));
		}
	}
}

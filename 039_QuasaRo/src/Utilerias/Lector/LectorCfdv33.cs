/*
 * Does the same work as LectorCfdv32 for CFD 3.3: deserializes the Comprobante, rewinds the stream
 * to pull the first timbre fiscal element, and builds a ResumenCfdv33 with QR data, the total in
 * words and both cadenas originales. Compared with the 3.2 reader it also copies the timbre's
 * Leyenda, sets no TipoCambio and collects no complement names. Cfd and Tfd keep the last parsed
 * objects, and errors are rethrown as a plain Exception carrying only the wrapped message.
 */
using System;
using System.IO;
using System.Xml;
using QuasaRo.Cfdv33;
using QuasaRo.Utilerias.CadenaOriginal;
using QuasaRo.Utilerias.CBB;

namespace QuasaRo.Utilerias.Lector
{
	public class LectorCfdv33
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

		private static TimbreFiscalDigital LeerTimbreFiscal(MemoryStream stream)
		{
			try
			{
				XmlDocument xmlDocument = new XmlDocument();
				// With no resolver set, Load fetches no external DTDs or entities.
				xmlDocument.XmlResolver = null;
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

		public ResumenCfdv33 LeerXml(byte[] xmlFile)
		{
			try
			{
				MemoryStream memoryStream = new MemoryStream(xmlFile);
				memoryStream.Seek(0L, SeekOrigin.Begin);
				Cfd = Comprobante.Deserialize(memoryStream);
				Tfd = LeerTimbreFiscal(memoryStream);
				ResumenCfdv33 resumenCfdv = new ResumenCfdv33
				{
					CfdSello = Cfd.Sello,
					TfdFechaTimbrado = Tfd.FechaTimbrado.ToString(StringTable.bpr(235213448)),
					TfdNoCertificadoSat = Tfd.NoCertificadoSAT,
					TfdSelloSat = Tfd.SelloSAT,
					TfdUuid = Tfd.UUID,
					Tfd = Tfd,
					TfdLeyenda = Tfd.Leyenda,
					QrCadena = GeneradorCbb.GenerarCadenaCbb(Cfd.Total, Cfd.Emisor.Rfc, Cfd.Receptor.Rfc, Tfd.UUID),
					Serie = Cfd.Serie ?? string.Empty,
					Folio = Cfd.Folio ?? string.Empty,
					Total = Cfd.Total,
					RfcReceptor = Cfd.Receptor.Rfc,
					Subtotal = Cfd.SubTotal
				};
				// Moneda is cast to object for the check; a present value is stored as its
				// ToString text, otherwise a fixed string-table value is used.
				if (CGlobal.ComprobarCampo((object)Cfd.Moneda))
				{
					resumenCfdv.Moneda = Cfd.Moneda.ToString();
				}
				else
				{
					resumenCfdv.Moneda = StringTable.bpr(235229177);
				}
				resumenCfdv.TotalConLetras = NumeroLetras.NumeroALetras(Cfd.Total, resumenCfdv.Moneda, resumenCfdv.Moneda);
				resumenCfdv.QrImagen = GeneradorCbb.ObtenerCbbBytes(resumenCfdv.QrCadena);
				CadenaOriginal.CadenaOriginal cadenaOriginal = new CadenaOriginal.CadenaOriginal();
				// GenerarCadenaV33 and GenerarCadenaTimbreFiscal11 share one object, so each
				// Cadena is taken before the next call.
				if (cadenaOriginal.GenerarCadenaV33(Cfd))
				{
					resumenCfdv.CfdCadenaOriginal = cadenaOriginal.Cadena;
				}
				if (cadenaOriginal.GenerarCadenaTimbreFiscal11(Tfd))
				{
					resumenCfdv.TfdCadenaOriginal = cadenaOriginal.Cadena;
				}
				if (Cfd.Emisor != null)
				{
					resumenCfdv.RfcEmisor = Cfd.Emisor.Rfc;
				}
				resumenCfdv.TipoComprobante = Cfd.TipoDeComprobante.ToString();
				return resumenCfdv;
			}
			catch (Exception e)
			{
				throw new Exception(CGlobal.EnvuelveException(e).Message);
			}
		}

		public ResumenCfdv33 LeerXml(string xmlPath)
		{
			// A null or empty path and a missing file both throw before any bytes are read; the
			// second message ends with the path.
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

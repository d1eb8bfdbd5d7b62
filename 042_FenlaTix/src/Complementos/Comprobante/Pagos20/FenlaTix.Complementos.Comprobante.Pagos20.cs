using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Schema;
using System.Xml.Serialization;
using FenlaTix.CfdV40;
using FenlaTix.Extensions;

namespace FenlaTix.Complementos.Comprobante.Pagos20
{
    public class FachadaPagos20
    {
        private readonly Pagos _pago;
        private readonly Dictionary<string, PagosPago> _pagosDictionary;

        public FachadaPagos20()
        {
            _pago = new Pagos();
            _pagosDictionary = new Dictionary<string, PagosPago>();
        }

        public string P01Pago(DateTime fechaPago, string formaDePagoP, string monedaP, decimal tipoCambioP, decimal monto,
            string numOperacion, string rfcEmisorCtaOrd, string nomBancoOrdExt, string ctaOrdenante, string rfcEmisorCtaBen,
            string ctaBeneficiario, string tipoCadPago, byte[] certPago, string cadPago, byte[] selloPago)
        {
            var pago = new PagosPago();

            pago.FechaPago = fechaPago;
            pago.FormaDePagoP = CGlobal.GetSafeString(formaDePagoP, 2);
            pago.MonedaP = CGlobal.GetSafeString(monedaP, 3);
            pago.TipoCambioP = tipoCambioP.GetSafeDecimal(6, true);
            pago.Monto = monto.GetSafeDecimal(6, true);
            pago.NumOperacion = CGlobal.GetSafeString(numOperacion, 100);
            pago.RfcEmisorCtaOrd = CGlobal.GetSafeString(rfcEmisorCtaOrd, 13);
            pago.NomBancoOrdExt = CGlobal.GetSafeString(nomBancoOrdExt, 300);
            pago.CtaOrdenante = CGlobal.GetSafeString(ctaOrdenante, 50);
            pago.RfcEmisorCtaBen = CGlobal.GetSafeString(rfcEmisorCtaBen, 13);
            pago.CtaBeneficiario = CGlobal.GetSafeString(ctaBeneficiario, 50);
            pago.TipoCadPago = CGlobal.GetSafeString(tipoCadPago, 2);
            pago.CertPago = certPago;
            pago.CadPago = CGlobal.GetSafeString(cadPago);
            pago.SelloPago = selloPago;

            string key = Guid.NewGuid().ToString();

            _pagosDictionary.Add(key, pago);

            return key;//Regresa un identificador para agregar documento relacionado o impuestos
        }

        public void P02DoctoRelacionado(string idPago, string idDocumento, string serie, string folio, string monedaDR, decimal equivalenciaDR,
            int numParcialidad, decimal impSaldoAnt, decimal impPagado, decimal impSaldoInsoluto, string objetoImpDR)
        {
            var pago = _pagosDictionary.FirstOrDefault(a => a.Key == idPago).Value;
            if (pago == null) return;

            if (pago.DoctoRelacionado == null)
                pago.DoctoRelacionado = new List<PagosPagoDoctoRelacionado>();

            var doctoRel = new PagosPagoDoctoRelacionado();

            doctoRel.IdDocumento = CGlobal.GetSafeString(idDocumento, 36);
            doctoRel.Serie = CGlobal.GetSafeString(serie, 25);
            doctoRel.Folio = CGlobal.GetSafeString(folio, 40);
            doctoRel.MonedaDR = CGlobal.GetSafeString(monedaDR, 3);
            doctoRel.EquivalenciaDR = equivalenciaDR.GetSafeDecimal(6, true);
            doctoRel.NumParcialidad = numParcialidad;
            doctoRel.ImpSaldoAnt = impSaldoAnt.GetSafeDecimal(6, true);
            doctoRel.ImpPagado = impPagado.GetSafeDecimal(6, true);
            doctoRel.ImpSaldoInsoluto = impSaldoInsoluto.GetSafeDecimal(6, true);
            doctoRel.ObjetoImpDR = CGlobal.GetSafeString(objetoImpDR, 2);

            pago.DoctoRelacionado.Add(doctoRel);
        }

        public void P02DoctoRelacionadoImpuestoRetenido(string idPago, string idDocumento,
            decimal baseDR, string impuestoDR, string tipoFactorDR, decimal tasaOCuotaDR, decimal importeDR)
        {
            var pago = _pagosDictionary.FirstOrDefault(a => a.Key == idPago).Value;
            if (pago == null) return;
            if (pago.DoctoRelacionado == null) return;

            var doctoRel = pago.DoctoRelacionado.FirstOrDefault(a => a.IdDocumento == idDocumento);
            if (doctoRel == null) return;

            if (doctoRel.ImpuestosDR == null)
                doctoRel.ImpuestosDR = new PagosPagoDoctoRelacionadoImpuestosDR();

            if (doctoRel.ImpuestosDR.RetencionesDR == null)
                doctoRel.ImpuestosDR.RetencionesDR = new List<PagosPagoDoctoRelacionadoImpuestosDRRetencionDR>();

            var retencion = new PagosPagoDoctoRelacionadoImpuestosDRRetencionDR();

            retencion.BaseDR = baseDR.GetSafeDecimal(6, true);
            retencion.ImpuestoDR = CGlobal.GetSafeString(impuestoDR, 3);
            retencion.TipoFactorDR = CGlobal.GetSafeString(tipoFactorDR);
            retencion.TasaOCuotaDR = tasaOCuotaDR.GetSafeDecimal(6, true);
            retencion.ImporteDR = importeDR.GetSafeDecimal(6, true);

            doctoRel.ImpuestosDR.RetencionesDR.Add(retencion);
        }

        public void P02DoctoRelacionadoImpuestoTraslado(string idPago, string idDocumento,
            decimal baseDR, string impuestoDR, string tipoFactorDR, decimal tasaOCuotaDR, decimal importeDR)
        {
            var pago = _pagosDictionary.FirstOrDefault(a => a.Key == idPago).Value;
            if (pago == null) return;
            if (pago.DoctoRelacionado == null) return;

            var doctoRel = pago.DoctoRelacionado.FirstOrDefault(a => a.IdDocumento == idDocumento);
            if (doctoRel == null) return;

            if (doctoRel.ImpuestosDR == null)
                doctoRel.ImpuestosDR = new PagosPagoDoctoRelacionadoImpuestosDR();

            if (doctoRel.ImpuestosDR.TrasladosDR == null)
                doctoRel.ImpuestosDR.TrasladosDR = new List<PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR>();

            var traslado = new PagosPagoDoctoRelacionadoImpuestosDRTrasladoDR();

            traslado.BaseDR = baseDR.GetSafeDecimal(6, true);
            traslado.ImpuestoDR = CGlobal.GetSafeString(impuestoDR, 3);
            traslado.TipoFactorDR = CGlobal.GetSafeString(tipoFactorDR);
            traslado.TasaOCuotaDR = tasaOCuotaDR.GetSafeDecimal(6, true);
            traslado.ImporteDR = importeDR.GetSafeDecimal(6, true);

            doctoRel.ImpuestosDR.TrasladosDR.Add(traslado);
        }

        public void P03ImpuestosRetenciones(string idPago, string impuestoP, decimal importeP)
        {
            var pago = _pagosDictionary.FirstOrDefault(a => a.Key == idPago).Value;
            if (pago == null) return;

            if (pago.ImpuestosP == null)
                pago.ImpuestosP = new PagosPagoImpuestosP();

            if (pago.ImpuestosP.RetencionesP == null)
                pago.ImpuestosP.RetencionesP = new List<PagosPagoImpuestosPRetencionP>();

            var retencion = new PagosPagoImpuestosPRetencionP();

            retencion.ImpuestoP = CGlobal.GetSafeString(impuestoP, 3);
            retencion.ImporteP = importeP.GetSafeDecimal(6, true);

            pago.ImpuestosP.RetencionesP.Add(retencion);
        }

        public void P03ImpuestosTraslados(string idPago, decimal baseP, string impuestoP, string tipoFactorP,
            decimal tasaOCuotaP, decimal importeP)
        {
            var pago = _pagosDictionary.FirstOrDefault(a => a.Key == idPago).Value;
            if (pago == null) return;

            if (pago.ImpuestosP == null)
                pago.ImpuestosP = new PagosPagoImpuestosP();

            if (pago.ImpuestosP.TrasladosP == null)
                pago.ImpuestosP.TrasladosP = new List<PagosPagoImpuestosPTrasladoP>();

            var traslado = new PagosPagoImpuestosPTrasladoP();

            traslado.BaseP = baseP.GetSafeDecimal(6, true);
            traslado.ImpuestoP = CGlobal.GetSafeString(impuestoP, 3);
            traslado.TipoFactorP = CGlobal.GetSafeString(tipoFactorP);
            traslado.TasaOCuotaP = tasaOCuotaP.GetSafeDecimal(6, true);
            traslado.ImporteP = importeP.GetSafeDecimal(6, true);

            pago.ImpuestosP.TrasladosP.Add(traslado);
        }

        public void P04Totales(decimal totalRetencionesIVA, decimal totalRetencionesISR, decimal totalRetencionesIEPS,
            decimal totalTrasladosBaseIVA16, decimal totalTrasladosImpuestoIVA16, decimal totalTrasladosBaseIVA8,
            decimal totalTrasladosImpuestoIVA8, decimal totalTrasladosBaseIVA0, decimal totalTrasladosImpuestoIVA0,
            decimal totalTrasladosBaseIVAExento, decimal montoTotalPagos)
        {
            _pago.Totales = new PagosTotales
            {
                TotalRetencionesIVA = totalRetencionesIVA.GetSafeDecimal(6, true),
                TotalRetencionesISR = totalRetencionesISR.GetSafeDecimal(6, true),
                TotalRetencionesIEPS = totalRetencionesIEPS.GetSafeDecimal(6, true),
                TotalTrasladosBaseIVA16 = totalTrasladosBaseIVA16.GetSafeDecimal(6, true),
                TotalTrasladosImpuestoIVA16 = totalTrasladosImpuestoIVA16.GetSafeDecimal(6, true),
                TotalTrasladosBaseIVA8 = totalTrasladosBaseIVA8.GetSafeDecimal(6, true),
                TotalTrasladosImpuestoIVA8 = totalTrasladosImpuestoIVA8.GetSafeDecimal(6, true),
                TotalTrasladosBaseIVA0 = totalTrasladosBaseIVA0.GetSafeDecimal(6, true),
                TotalTrasladosImpuestoIVA0 = totalTrasladosImpuestoIVA0.GetSafeDecimal(6, true),
                TotalTrasladosBaseIVAExento = totalTrasladosBaseIVAExento.GetSafeDecimal(6, true),
                MontoTotalPagos = montoTotalPagos.GetSafeDecimal(6, true)
            };
        }

        private void Cerrar()
        {
            if (_pago.Pago == null)
            {
                _pago.Pago = new List<PagosPago>();
            }

            foreach (var pagoDic in _pagosDictionary)
            {
                var pago = pagoDic.Value;
                _pago.Pago.Add(pago);
            }

            foreach (var pago in _pago.Pago)
            {
                //Si la moneda es MXN, establecer el tipoCambio en 1
                if (string.Equals(pago.MonedaP, "MXN"))
                {
                    pago.TipoCambioP = 1;
                }
                //El campo Monto, es la sumatoria de los documentos pagados.
                pago.Monto = pago.DoctoRelacionado.Sum(a => a.ImpPagado);

                //Validaciones de nillable=False
                string[] validUnidades =
                {
                    "02",
                    "03",
                    "04",
                    "05",
                    "06",
                    "28",
                    "29"
                };

                if (validUnidades.Contains(pago.FormaDePagoP) ==
                    false)
                {
                    pago.RfcEmisorCtaOrd = null;
                    pago.CtaOrdenante = null;
                    pago.CtaBeneficiario = null;
                }

                if (string.Equals(pago.FormaDePagoP, "03") == false)
                {
                    pago.TipoCadPago = null;
                }

                if (string.IsNullOrEmpty(pago.TipoCadPago))
                {
                    pago.CertPago = null;
                    pago.CadPago = null;
                    pago.SelloPago = null;
                }

                foreach (var docRel in pago.DoctoRelacionado)
                {
                    if (string.Equals(docRel.MonedaDR, pago.MonedaP))
                    {
                        docRel.EquivalenciaDR = 1;
                    }
                }
            }
        }

        public void CerrarCfdv40(FenlaTix.CfdV40.Comprobante cfd)
        {
            if (_pago == null) return;

            Cerrar();

            cfd.IntegrarComplemento(_pago.Serialize(), "http://www.sat.gob.mx/Pagos20 http://www.sat.gob.mx/sitio_internet/cfd/Pagos/Pagos20.xsd", "pago20", "http://www.sat.gob.mx/Pagos20");
        }
    }

    [Serializable]
    [GeneratedCode("System.Xml", "4.8.4084.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    [XmlRoot(Namespace = "http://www.sat.gob.mx/Pagos20", IsNullable = false)]
    public class Pagos
    {
        private static XmlSerializer serializer;

        [XmlElement(Order = 0)]
        public PagosTotales Totales { get; set; }

        [XmlElement("Pago", Order = 1)]
        public List<PagosPago> Pago { get; set; }

        [XmlAttribute]
        public string Version { get; set; }


        public Pagos()
        {
            Version = "2.0";
        }

        private static XmlSerializer Serializer
        {
            get
            {
                if (serializer == null)
                {
                    serializer = new XmlSerializerFactory().CreateSerializer(typeof(Pagos));
                }

                return serializer;
            }
        }

        ///<summary>
        ///Serializes current Pagos object into an XML document
        ///</summary>
        ///<returns>string XML value</returns>
        public virtual string Serialize()
        {
            StreamReader streamReader = null;
            MemoryStream memoryStream = null;
            try
            {
                var ns = new XmlSerializerNamespaces();
                ns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
                ns.Add("pago20", "http://www.sat.gob.mx/Pagos20");

                memoryStream = new MemoryStream();
                var xmlWriterSettings = new XmlWriterSettings();
                xmlWriterSettings.Encoding = System.Text.Encoding.UTF8;
                XmlWriter xmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings);

                Serializer.Serialize(xmlWriter, this, ns);
                memoryStream.Seek(0, SeekOrigin.Begin);

                streamReader = new StreamReader(memoryStream);
                return streamReader.ReadToEnd();

            }
            finally
            {
                if (streamReader != null)
                    streamReader.Dispose();

                if (memoryStream != null)
                    memoryStream.Dispose();

            }
        }

        /// <summary>
        /// Deserializes workflow markup into an Pagos object
        /// </summary>
        /// <param name="input">string workflow markup to deserialize</param>
        /// <param name="obj">Output Pagos object</param>
        /// <param name="exception">output Exception value if deserialize failed</param>
        /// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
        public static bool Deserialize(string input, out Pagos obj, out System.Exception exception)
        {
            exception = null;
            obj = null;
            try
            {
                obj = Deserialize(input);
                return true;
            }
            catch (System.Exception ex)
            {
                exception = ex;
                return false;
            }
        }

        public static bool Deserialize(string input, out Pagos obj)
        {
            System.Exception exception = null;
            return Deserialize(input, out obj, out exception);
        }

        public static Pagos Deserialize(string input)
        {
            StringReader stringReader = null;
            try
            {
                stringReader = new StringReader(input);
                return ((Pagos)(Serializer.Deserialize(XmlReader.Create(stringReader))));
            }
            finally
            {
                if (stringReader != null)
                    stringReader.Dispose();
            }
        }

        public static Pagos Deserialize(Stream s)
        {
            return (Pagos)Serializer.Deserialize(s);
        }

        /// <summary>
        /// Serializes current Pagos object into file
        /// </summary>
        /// <param name="fileName">full path of outupt xml file</param>
        /// <param name="exception">output Exception value if failed</param>
        /// <returns>true if can serialize and save into file; otherwise, false</returns>
        public virtual bool SaveToFile(string fileName, out System.Exception exception)
        {
            exception = null;
            try
            {
                SaveToFile(fileName);
                return true;
            }
            catch (System.Exception e)
            {
                exception = e;
                return false;
            }
        }

        public virtual void SaveToFile(string fileName)
        {
            StreamWriter streamWriter = null;
            try
            {
                string xmlString = Serialize();
                FileInfo xmlFile = new FileInfo(fileName);

                streamWriter = xmlFile.CreateText();
                streamWriter.WriteLine(xmlString);
                streamWriter.Close();

            }
            finally
            {
                if (streamWriter != null)
                    streamWriter.Dispose();
            }
        }

        /// <summary>
        /// Deserializes xml markup from file into an Pagos object
        /// </summary>
        /// <param name="fileName">string xml file to load and deserialize</param>
        /// <param name="obj">Output Pagos object</param>
        /// <param name="exception">output Exception value if deserialize failed</param>
        /// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
        public static bool LoadFromFile(string fileName, out Pagos obj, out System.Exception exception)
        {
            exception = null;
            obj = null;
            try
            {
                obj = LoadFromFile(fileName);
                return true;
            }
            catch (System.Exception ex)
            {
                exception = ex;
                return false;
            }
        }

        public static bool LoadFromFile(string fileName, out Pagos obj)
        {
            System.Exception exception = null;
            return LoadFromFile(fileName, out obj, out exception);
        }

        public static Pagos LoadFromFile(string fileName)
        {
            FileStream file = null;
            StreamReader sr = null;
            try
            {
                file = new FileStream(fileName, FileMode.Open, FileAccess.Read);
                sr = new StreamReader(file);
                string xmlString = sr.ReadToEnd();
                sr.Close();
                file.Close();

                return Deserialize(xmlString);
            }
            finally
            {
                if (file != null)
                    file.Dispose();

                if (sr != null)
                    sr.Dispose();
            }
        }

        #region Clone method

        /// <summary>
        /// Create a clone of this Pagos object
        /// </summary>
        public virtual Pagos Clone()
        {
            return ((Pagos)(this.MemberwiseClone()));
        }

        #endregion

    }

    [Serializable]
    [GeneratedCode("System.Xml", "4.8.4084.0")]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(AnonymousType = true, Namespace = "http://www.sat.gob.mx/Pagos20")]
    public class PagosTotales
    {

        private static XmlSerializer serializer;

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalRetencionesIVA { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalRetencionesISR { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalRetencionesIEPS { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosBaseIVA16 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosImpuestoIVA16 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosBaseIVA8 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosImpuestoIVA8 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosBaseIVA0 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosImpuestoIVA0 { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal TotalTrasladosBaseIVAExento { get; set; }

        /// <remarks/>
        [XmlAttribute]
        public decimal MontoTotalPagos { get; set; }

        private static XmlSerializer Serializer
        {
            get
            {
                if ((serializer == null))
                {
                    serializer = new XmlSerializerFactory().CreateSerializer(typeof(PagosTotales));
                }
                return serializer;
            }
        }

        /// <summary>
        /// Serializes current PagosTotales object into an XML document
        /// </summary>
        /// <returns>string XML value</returns>
        public virtual string Serialize()
        {
            StreamReader streamReader = null;
            MemoryStream memoryStream = null;
            try
            {
                memoryStream = new MemoryStream();
                var xmlWriterSettings = new XmlWriterSettings();
                XmlWriter xmlWriter = XmlWriter.Create(memoryStream, xmlWriterSettings);

                Serializer.Serialize(xmlWriter, this);
                memoryStream.Seek(0, SeekOrigin.Begin);

                streamReader = new StreamReader(memoryStream);
                return streamReader.ReadToEnd();

            }
            finally
            {
                if ((streamReader != null))
                    streamReader.Dispose();

                if ((memoryStream != null))
                    memoryStream.Dispose();

            }
        }

        /// <summary>
        /// Deserializes workflow markup into an PagosTotales object
        /// </summary>
        /// <param name="input">string workflow markup to deserialize</param>
        /// <param name="obj">Output PagosTotales object</param>
        /// <param name="exception">output Exception value if deserialize failed</param>
        /// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
        public static bool Deserialize(string input, out PagosTotales obj, out System.Exception exception)
        {
            exception = null;
            obj = null;
            try
            {
                obj = Deserialize(input);
                return true;
            }
            catch (System.Exception ex)
            {
                exception = ex;
                return false;
            }
        }

        public static bool Deserialize(string input, out PagosTotales obj)
        {
            System.Exception exception = null;
            return Deserialize(input, out obj, out exception);
        }

        public static PagosTotales Deserialize(string input)
        {
            StringReader stringReader = null;
            try
            {
                stringReader = new StringReader(input);
                return ((PagosTotales)(Serializer.Deserialize(XmlReader.Create(stringReader))));
            }
            finally
            {
                if ((stringReader != null))
                    stringReader.Dispose();
            }
        }

        public static PagosTotales Deserialize(Stream s)
        {
            return ((PagosTotales)(Serializer.Deserialize(s)));
        }

        /// <summary>
        /// Serializes current PagosTotales object into file
        /// </summary>
        /// <param name="fileName">full path of outupt xml file</param>
        /// <param name="exception">output Exception value if failed</param>
        /// <returns>true if can serialize and save into file; otherwise, false</returns>
        public virtual bool SaveToFile(string fileName, out System.Exception exception)
        {
            exception = null;
            try
            {
                SaveToFile(fileName);
                return true;
            }
            catch (System.Exception e)
            {
                exception = e;
                return false;
            }
        }

        public virtual void SaveToFile(string fileName)
        {
            StreamWriter streamWriter = null;
            try
            {
                string xmlString = Serialize();
                FileInfo xmlFile = new FileInfo(fileName);

                streamWriter = xmlFile.CreateText();
                streamWriter.WriteLine(xmlString);
                streamWriter.Close();

            }
            finally
            {
                if ((streamWriter != null))
                    streamWriter.Dispose();
            }
        }

        /// <summary>
        /// Deserializes xml markup from file into an PagosTotales object
        /// </summary>
        /// <param name="fileName">string xml file to load and deserialize</param>
        /// <param name="obj">Output PagosTotales object</param>
        /// <param name="exception">output Exception value if deserialize failed</param>
        /// <returns>true if this XmlSerializer can deserialize the object; otherwise, false</returns>
        public static bool LoadFromFile(string fileName, out PagosTotales obj, out System.Exception exception)
        {
            exception = null;
            obj = null;
            try
            {
                obj = LoadFromFile(fileName);
                return true;
            }
            catch (System.Exception ex)
            {
                exception = ex;
                return false;
            }
        }

        public static bool LoadFromFile(string fileName, out PagosTotales obj)
        {
            System.Exception exception = null;
            return LoadFromFile(fileName, out obj, out exception);
        }

        public static PagosTotales LoadFromFile(string fileName)
        {
            FileStream file = null;
            StreamReader sr = null;
            try
            {
                file = new FileStream(fileName, FileMode.Open, FileAccess.Read);
                sr = new StreamReader(file);
                string xmlString = sr.ReadToEnd();
                sr.Close();
                file.Close();

                return Deserialize(xmlString);
            }
            finally
            {
                if ((file != null))
                    file.Dispose();

                if ((sr != null))
                    sr.Dispose();
            }
        }

        #region Clone method

        /// <summary>
        /// Create a clone of this PagosTotales object
        /// </summary>
        public virtual PagosTotales Clone()
        {
            return ((PagosTotales)(this.MemberwiseClone()));
        }

        #endregion

    }
}

using System;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using System.Xml;
using ElectronicDocumentLibrary.Base;
using ElectronicDocumentLibrary.Certificate;
using ElectronicDocumentLibrary.Document;
using ElectronicDocumentLibrary.ReporteMensual;
using Ecb = ElectronicDocumentLibrary.Complementos.EstadoDeCuentaBancario;
using Ecc = ElectronicDocumentLibrary.Complementos.EstadoDeCuentaDeCombustible;
using Psgecfd = ElectronicDocumentLibrary.Complementos.PrestadoresDeServiciosDeCFD;
using Detallista = ElectronicDocumentLibrary.Complementos.SectorDeVentasAlDetalle;
using Terceros = ElectronicDocumentLibrary.Complementos.Conceptos.EmisionPorCuentaDeTerceros;
using Xunit;

public class ElectronicDocumentLibraryTests
{
    // A document is made only after the library sets its licence key; the placeholder key the
    // library gives is refused by the library's own key check, so no document is made.
    [Fact]
    public void NuevoDocumento_SinLicenciaDelToolkit_SeRechaza()
    {
        var error = Assert.Throws<SBUtils.EZalreNoError>(() => ElectronicDocument.NewEntity());
        Assert.Equal("Invalid ZalreNo registration key", error.Message);
    }

    // The monthly report of two folios: file 1<RFC><MM><YYYY>.txt, one line a folio with the
    // amounts at two decimals, status 1 (active) and nature I (income).
    [Fact]
    public void ReporteMensual_DeDosFolios_EscribeUnaLineaPorFolio()
    {
        var report = ElectronicReport.NewEntity();
        report.Year = 2024;
        report.Month = 3;
        report.RFCEmisor = "AAA010101AAA";
        for (int folio = 1; folio <= 2; folio++)
        {
            var info = report.Data.Add();
            info.RFC.Value = "XAXX010101000";
            info.Serie.Value = "A";
            info.Folio.Value = folio;
            info.AnioAprobacion.Value = 2024;
            info.NumeroAprobacion.Value = 12345;
            info.Fecha.Value = new DateTime(2024, 3, folio, 10, 0, 0);
            info.Importe.Value = 1160.5 * folio;
            info.ImporteIVA.Value = 160.07 * folio;
        }
        var dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) + Path.DirectorySeparatorChar;
        Directory.CreateDirectory(dir);
        try
        {
            string fileName = null;
            Assert.True(report.SaveToFile(dir, ref fileName), report.ErrorText);
            Assert.Equal(dir + "1AAA010101AAA032024.txt", fileName);
            Assert.Equal(
                "|XAXX010101000|A|1|202412345|01/03/2024 10:00:00|1160.50|160.07|1|I||||" + Environment.NewLine +
                "|XAXX010101000|A|2|202412345|02/03/2024 10:00:00|2321.00|320.14|1|I||||" + Environment.NewLine,
                File.ReadAllText(fileName));
        }
        finally
        {
            Directory.Delete(dir, true);
        }
    }

    // An amount read from a document ("1160.50") keeps its value and is written back with a
    // point, also where the machine's culture writes decimals with a comma.
    [Fact]
    public void Importe_ConCulturaDeComaDecimal_SeLeeYEscribeConPunto()
    {
        var culture = Thread.CurrentThread.CurrentCulture;
        Thread.CurrentThread.CurrentCulture = new CultureInfo("es-ES");
        try
        {
            var importe = FieldDouble.NewEntity("importe");
            importe.SetData("1160.50");
            Assert.Equal(1160.5, importe.Value);
            Assert.Equal("1160.50", importe.AsString());
        }
        finally
        {
            Thread.CurrentThread.CurrentCulture = culture;
        }
    }

    // A bank statement with a normal and a fiscal movement writes both movements, and its
    // original string (what the seal covers) carries the fiscal one.
    private static Ecb.Data EstadoDeCuentaConMovimientoNormalYFiscal()
    {
        var data = Ecb.Data.NewEntity("EstadoDeCuentaBancario", "ecb:");
        data.Version.Value = "1.0";
        data.NumeroCuenta.Value = "123";
        data.NombreCliente.Value = "CLIENTE";
        data.Periodo.Value = "2011";
        var normal = data.Movimientos.Normales.Add();
        normal.Fecha.Value = new DateTime(2011, 1, 2);
        normal.Descripcion.Value = "DEPOSITO";
        normal.Importe.Value = 10;
        var fiscal = data.Movimientos.Fiscales.Add();
        fiscal.Fecha.Value = new DateTime(2011, 1, 3);
        fiscal.Descripcion.Value = "COMPRA";
        fiscal.RFCEnajenante.Value = "AAA010101AAA";
        fiscal.Importe.Value = 20;
        return data;
    }

    [Fact]
    public void EstadoDeCuentaBancario_ConMovimientoNormalYFiscal_EscribeAmbos()
    {
        var xml = new XmlDocument();
        var complemento = xml.AppendChild(xml.CreateElement("Complemento"));
        Ecb.Save10.NewEntity().Save(complemento, EstadoDeCuentaConMovimientoNormalYFiscal(), false);
        var ns = new XmlNamespaceManager(xml.NameTable);
        ns.AddNamespace("ecb", "http://www.sat.gob.mx/ecb");
        Assert.Equal(1, xml.SelectNodes("//ecb:MovimientoECB", ns).Count);
        Assert.Equal(1, xml.SelectNodes("//ecb:MovimientoECBFiscal", ns).Count);
    }

    [Fact]
    public void EstadoDeCuentaBancario_ConMovimientoNormalYFiscal_LaCadenaOriginalLlevaElFiscal()
    {
        Assert.Equal("1.0|123|CLIENTE|2011-01-03T00:00:00|AAA010101AAA|20.00|",
            Ecb.FingerPrint10.NewEntity().Get(EstadoDeCuentaConMovimientoNormalYFiscal()));
    }

    // A part (Parte) of a concept, with its customs entry, goes into the original string as SAT
    // orders it: cantidad, unidad, noIdentificacion, descripcion, valorUnitario, importe, then the
    // customs entry's numero, fecha and aduana.
    private static void LlenarParte(Partida parte)
    {
        parte.Cantidad.Value = 2;
        parte.Unidad.Value = "PIEZA";
        parte.NumeroIdentificacion.Value = "P1";
        parte.Descripcion.Value = "TORNILLO";
        parte.ValorUnitario.Value = 5;
        parte.Importe.Value = 10;
        var aduana = parte.InformacionAduanera.Add();
        aduana.Numero.Value = "123";
        aduana.Fecha.Value = new DateTime(2011, 1, 1);
        aduana.Aduana.Value = "TIJUANA";
    }

    private const string CadenaDeLaParte = "2.00|PIEZA|P1|TORNILLO|5.00|10.00|123|2011-01-01|TIJUANA|";

    [Fact]
    public void Comprobante20_ConceptoConParte_LaCadenaOriginalLlevaLaParte()
    {
        var data = ElectronicDocumentLibrary.Document.Data.NewEntity("Comprobante", "");
        data.Version.Value = "2.0";
        data.Serie.Value = "A";
        data.Folio.Value = 1;
        data.Fecha.Value = new DateTime(2011, 1, 2, 10, 0, 0);
        data.NumeroAprobacion.Value = 1;
        data.AnioAprobacion.Value = 2011;
        data.TipoComprobante.Value = "ingreso";
        data.FormaPago.Value = "UNA EXHIBICION";
        data.SubTotal.Value = 100;
        data.Total.Value = 100;
        data.Emisor.RFC.Value = "AAA010101AAA";
        data.Receptor.RFC.Value = "XAXX010101000";
        var concepto = data.Conceptos.Add();
        concepto.Cantidad.Value = 1;
        concepto.Unidad.Value = "PIEZA";
        concepto.Descripcion.Value = "EQUIPO";
        concepto.ValorUnitario.Value = 100;
        concepto.Importe.Value = 100;
        LlenarParte(concepto.Partes.Add());

        Assert.Equal("||2.0|A|1|2011-01-02T10:00:00|1|2011|ingreso|UNA EXHIBICION|100.00|100.00|" +
                     "AAA010101AAA|XAXX010101000|1.00|PIEZA|EQUIPO|100.00|100.00|" + CadenaDeLaParte + "|",
            FingerPrint20.NewEntity().Get(data, ElectronicDocumentLibrary.Complementos.ComplementoBussines.NewEntity()));
    }

    [Fact]
    public void PorCuentaDeTerceros_ConParte_LaCadenaOriginalLlevaLaParte()
    {
        var data = Terceros.Data.NewEntity("PorCuentadeTerceros", "terceros:");
        data.Version.Value = "1.1";
        data.RFC.Value = "AAA010101AAA";
        data.InformacionFiscalTercero.Calle.Value = "REFORMA";
        data.InformacionFiscalTercero.Municipio.Value = "CUAUHTEMOC";
        data.InformacionFiscalTercero.Estado.Value = "DF";
        data.InformacionFiscalTercero.Pais.Value = "MEXICO";
        data.InformacionFiscalTercero.CodigoPostal.Value = "06600";
        LlenarParte(data.InformacionFiscalTercero.Partes.Add());
        data.InformacionFiscalTercero.CuentaPredial.Numero.Value = "999";

        Assert.Equal("1.1|AAA010101AAA|REFORMA|CUAUHTEMOC|DF|MEXICO|06600|" + CadenaDeLaParte + "999|",
            Terceros.FingerPrintComplemento.NewEntity().Get(ref data));
    }

    // A fuel statement written to a document carries its version and reads back with it.
    [Fact]
    public void EstadoDeCuentaCombustible_GuardadoYLeido_ConservaLaVersion()
    {
        var data = Ecc.Data.NewEntity("EstadoDeCuentaCombustible", "ecc:");
        data.Version.Value = "1.0";
        data.TipoOperacion.Value = "monedero electronico";
        data.NumeroCuenta.Value = "123";
        data.SubTotal.Value = 100;
        data.Total.Value = 116;
        var xml = new XmlDocument();
        var complemento = xml.AppendChild(xml.CreateElement("Complemento"));
        Ecc.Save10.NewEntity().Save(complemento, data, false);

        var leido = Ecc.Data.NewEntity("EstadoDeCuentaCombustible", "ecc:");
        Assert.True(Ecc.Load10.NewEntity().Load(complemento.CreateNavigator(), leido));
        Assert.Equal("1.0", leido.Version.Value);
        Assert.Equal(116, leido.Total.Value);
    }

    // The CFD service provider add-on written to a document is read back.
    [Fact]
    public void PrestadoresDeServiciosDeCFD_GuardadoYLeido_ConservaLosDatos()
    {
        var data = Psgecfd.Data.NewEntity("PrestadoresDeServiciosDeCFD", "psgecfd:");
        data.Nombre.Value = "PROVEEDOR";
        data.RFC.Value = "AAA010101AAA";
        data.NumeroAutorizacion.Value = "12345";
        var xml = new XmlDocument();
        var complemento = xml.AppendChild(xml.CreateElement("Complemento"));
        Psgecfd.Save10.NewEntity().Save(complemento, data, false);

        var leido = Psgecfd.Data.NewEntity("PrestadoresDeServiciosDeCFD", "psgecfd:");
        Assert.True(Psgecfd.Load10.NewEntity().Load(complemento.CreateNavigator(), leido));
        Assert.Equal("PROVEEDOR", leido.Nombre.Value);
        Assert.Equal("AAA010101AAA", leido.RFC.Value);
    }

    // The retail (detallista) add-on written to a document is read back.
    [Fact]
    public void Detallista_GuardadoYLeido_ConservaLosDatos()
    {
        var data = Detallista.Data.NewEntity("detallista", "detallista:");
        data.Type.Value = "SimpleInvoiceType";
        data.ContentVersion.Value = "1.3.1";
        data.DocumentStatus.Value = "ORIGINAL";
        var xml = new XmlDocument();
        var complemento = xml.AppendChild(xml.CreateElement("Complemento"));
        Detallista.Save10.NewEntity().Save(complemento, data, false);

        var leido = Detallista.Data.NewEntity("detallista", "detallista:");
        Assert.True(Detallista.Load10.NewEntity().Load(complemento.CreateNavigator(), leido));
        Assert.Equal("ORIGINAL", leido.DocumentStatus.Value);
        Assert.Equal("1.3.1", leido.ContentVersion.Value);
    }

    // A document with a retail (detallista) add-on of content version 1.3.1 is written with it.
    [Fact]
    public void Comprobante20_ConDetallista_LoEscribe()
    {
        var data = ElectronicDocumentLibrary.Document.Data.NewEntity("Comprobante", "");
        data.Version.Value = "2.0";
        data.Emisor.RFC.Value = "AAA010101AAA";
        data.Receptor.RFC.Value = "XAXX010101000";
        var detallista = (Detallista.Data)data.Complementos.Data(data.Complementos.Add(ComplementoType.SectorDeVentasAlDetalle));
        detallista.Type.Value = "SimpleInvoiceType";
        detallista.ContentVersion.Value = "1.3.1";
        detallista.DocumentStatus.Value = "ORIGINAL";

        var xml = Save20.NewEntity().SaveToString(data, ElectronicDocumentLibrary.Complementos.ComplementoBussines.NewEntity());
        Assert.Contains("contentVersion=\"1.3.1\"", xml);
    }

    // The document reuses one signer for every document it seals. The signer as the library
    // builds it; only the text it hands to the crypto object is read back.
    private class FirmanteQueMuestraLoFirmado : ElectronicDocumentLibrary.Manage.Sign10
    {
        public string TextoAFirmar;

        protected override SBPublicKeyCrypto.TElRSAPublicKeyCrypto CreateCryptoBase(byte[] textToSign, string textSigned, SBPublicKeyCrypto.TElPublicKeyMaterial keyMaterial)
        {
            try
            {
                return base.CreateCryptoBase(textToSign, textSigned, keyMaterial);
            }
            finally
            {
                TextoAFirmar = System.Text.Encoding.UTF8.GetString(StreamToSign.ToArray());
            }
        }
    }

    // A seal that throws (the unlicensed toolkit refuses the crypto object) leaves nothing
    // behind: the next document's seal covers only that document's original string.
    [Fact]
    public void Firmado_TrasUnFirmadoFallido_FirmaSoloElSiguienteTexto()
    {
        var firmante = new FirmanteQueMuestraLoFirmado();
        string sello = null, error = null;
        Assert.Throws<SBUtils.EZalreNoError>(() => firmante.Execute("||1.0|A|1|XAXX010101000|PUBLICO EN GENERAL||", ref sello, new SBPublicKeyCrypto.TElRSAKeyMaterial(), ref error));

        Assert.Throws<SBUtils.EZalreNoError>(() => firmante.Execute("||1.0|A|2||", ref sello, new SBPublicKeyCrypto.TElRSAKeyMaterial(), ref error));
        Assert.Equal("||1.0|A|2||", firmante.TextoAFirmar);
    }

    // The list of issuers' certificates saved to a file keeps every issuer.
    [Fact]
    public void ListaDeCertificados_GuardadaYLeida_ConservaLosEmisores()
    {
        var dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        try
        {
            var origen = Path.Combine(dir, "origen.xml");
            File.WriteAllText(origen, "<ECL><Entity Id=\"AAA010101AAA\" /></ECL>");
            var lista = ElectronicCertificateList.NewEntity();
            Assert.True(lista.Load(origen));
            var guardada = Path.Combine(dir, "guardada.xml");
            lista.Save(guardada);

            var leida = ElectronicCertificateList.NewEntity();
            Assert.True(leida.Load(guardada));
            Assert.Equal(0, leida.FindEntity("AAA010101AAA"));
        }
        finally
        {
            Directory.Delete(dir, true);
        }
    }

    // A CRL record as the system hands it over holds, after the entry count, a pointer to the
    // entries, the extension count and a pointer to the extensions. Read into CRL_INFO, it
    // keeps both counts.
    [Fact]
    public void RegistroNativoDeCRL_LeidoEnCRL_INFO_ConservaLaCuentaDeExtensiones()
    {
        int p = IntPtr.Size;
        int cuentaEntradas = Marshal.OffsetOf(typeof(SBWinCrypt.CRL_INFO), "cCRLEntry").ToInt32();
        int entradas = (cuentaEntradas + 4 + p - 1) / p * p;
        int cuentaExtensiones = entradas + p;
        int extensiones = (cuentaExtensiones + 4 + p - 1) / p * p;
        var registro = Marshal.AllocHGlobal(extensiones + p);
        try
        {
            for (int i = 0; i < extensiones + p; i++)
                Marshal.WriteByte(registro, i, 0);
            Marshal.WriteInt32(registro, cuentaEntradas, 2);
            Marshal.WriteIntPtr(registro, entradas, new IntPtr(0x1000));
            Marshal.WriteInt32(registro, cuentaExtensiones, 3);
            Marshal.WriteIntPtr(registro, extensiones, new IntPtr(0x2000));

            var info = Marshal.PtrToStructure<SBWinCrypt.CRL_INFO>(registro);
            Assert.Equal(2u, info.cCRLEntry);
            Assert.Equal(3u, info.cExtension);
        }
        finally
        {
            Marshal.FreeHGlobal(registro);
        }
    }

    // A certificate disposed of twice (a Dispose inside a using block) frees its parts once;
    // the second call does nothing.
    [Fact]
    public void Certificado_DesechadoDosVeces_NoFalla()
    {
        var certificado = new SBX509.TElX509Certificate();
        certificado.Dispose();
        Assert.Null(Record.Exception(() => certificado.Dispose()));
    }
}

using System;
using System.IO;
using ElectronicDocumentLibrary.Document;
using ElectronicDocumentLibrary.ReporteMensual;
using Xunit;

public class ElectronicDocumentLibraryTests
{
    // 020.1: a document is made only after the library sets its licence key; the placeholder key the
    // library gives is refused by the library's own key check, so no document is made.
    [Fact]
    public void NuevoDocumento_SinLicenciaDelToolkit_SeRechaza()
    {
        var error = Assert.Throws<SBUtils.EZalreNoError>(() => ElectronicDocument.NewEntity());
        Assert.Equal("Invalid ZalreNo registration key", error.Message);
    }

    // 020.2: the monthly report of two folios: file 1<RFC><MM><YYYY>.txt, one line a folio with the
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
}

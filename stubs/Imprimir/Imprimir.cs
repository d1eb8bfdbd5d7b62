// Stand-in for Imprimir.exe, the outside program that sends the Zebra label to the label printer: 041
// frmEtiquetasZebra writes one label (ZPL, its template with the product's fields) to Label.txt beside the program
// and starts Imprimir.exe. This sends Label.txt as it is (lp -o raw) to the CUPS queue named by Conf.ini [DATOS]
// IMPRESORAPOS beside it (the printer stand-in of stubs/impresora keeps each raw job as job_ID.raw).
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;

static class Imprimir
{
    static int Main()
    {
        string carpeta = Path.GetDirectoryName(typeof(Imprimir).Assembly.Location);
        string etiqueta = Path.Combine(carpeta, "Label.txt");
        if (!File.Exists(etiqueta)) { Console.Error.WriteLine("Imprimir: no existe " + etiqueta); return 1; }
        string cola = File.ReadAllLines(Path.Combine(carpeta, "Conf.ini"))
            .SkipWhile(l => l.Trim() != "[DATOS]").Skip(1).TakeWhile(l => !l.StartsWith("["))
            .Where(l => l.StartsWith("IMPRESORAPOS=")).Select(l => l.Substring(13).Trim()).FirstOrDefault() ?? "";
        var lp = new ProcessStartInfo("lp", (cola.Length > 0 ? "-d \"" + cola + "\" " : "") + "-o raw \"" + etiqueta + "\"") { UseShellExecute = false };
        using (var p = Process.Start(lp)) { p.WaitForExit(); return p.ExitCode; }
    }
}

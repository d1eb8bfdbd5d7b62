''' <summary>
''' Sends a label template as raw bytes to a printer queue, unchanged (no driver rendering): the
''' text goes to the CUPS client "lp -d queue -o raw". OpenPrint names the queue, ClosePrint ends.
''' </summary>
Public Class RawPrinterHelper
    Private Cola As String

    Public Sub OpenPrint(ByVal Impresora As String)
        Cola = Impresora
    End Sub

    Public Function SendStringToPrinter(ByVal Impresora As String, ByVal Texto As String) As Boolean
        Dim p As New Process
        p.StartInfo.FileName = "lp"
        p.StartInfo.Arguments = "-d """ & Impresora & """ -o raw"
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardInput = True
        p.Start()
        Dim Bytes() As Byte = System.Text.Encoding.GetEncoding(1252).GetBytes(Texto)
        p.StandardInput.BaseStream.Write(Bytes, 0, Bytes.Length)
        p.StandardInput.Close()
        p.WaitForExit()
        Return p.ExitCode = 0
    End Function

    Public Sub ClosePrint()
        Cola = Nothing
    End Sub
End Class

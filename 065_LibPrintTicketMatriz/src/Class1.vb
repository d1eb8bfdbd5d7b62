Imports System.Text

''' <summary>
''' Plain-text tickets for the ticket printer (dot-matrix, or thermal in text mode): code page 437 text and
''' ESC/POS commands, sent raw (no driver) to the print queue named by impresora, or to the system's default
''' queue when it is empty, through the CUPS client "lp -s -o raw".
''' </summary>
Public Class Class1

    Public Class CreaTicket
        Public impresora As String = ""
        Private Lineas As New StringBuilder

        ''' <summary>
        ''' Adds one line to the ticket; the lines print when the ticket is cut.
        ''' </summary>
        Public Sub TextoIzquierda(ByVal Texto As String)
            Lineas.Append(Texto).Append(vbLf)
        End Sub

        ''' <summary>
        ''' Prints the lines added so far, feeds the paper and cuts it (GS V 66 0).
        ''' </summary>
        Public Sub CortaTicket()
            Dim Texto() As Byte = Encoding.GetEncoding(437).GetBytes(Lineas.ToString() & vbLf & vbLf & vbLf)
            Dim Corte() As Byte = {29, 86, 66, 0}
            Imprime(Texto.Concat(Corte).ToArray())
            Lineas.Clear()
        End Sub

        ''' <summary>
        ''' Sends the pulse that opens the cash drawer wired to the printer (ESC p 0 25 250), as a job of its own.
        ''' </summary>
        Public Sub AbreCajon()
            Imprime(New Byte() {27, 112, 0, 25, 250})
        End Sub

        Private Sub Imprime(ByVal Datos() As Byte)
            Dim p As New Process
            p.StartInfo.FileName = "lp"
            p.StartInfo.Arguments = If(impresora = "", "", "-d """ & impresora & """ ") & "-s -o raw"
            p.StartInfo.UseShellExecute = False
            p.StartInfo.RedirectStandardInput = True
            p.Start()
            p.StandardInput.BaseStream.Write(Datos, 0, Datos.Length)
            p.StandardInput.Close()
            p.WaitForExit()
        End Sub
    End Class

End Class

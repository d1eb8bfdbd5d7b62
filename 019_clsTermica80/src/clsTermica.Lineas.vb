''' <summary>
''' Plain lines on the sales-ticket layout, for callers that build their own text (008 clsImpimir:
''' receipts and balance slips): each line goes to the txt40 buffer in the small fixed-width font,
''' so columns laid out with spaces stay aligned, and ImprimeTicket prints the buffer on the named
''' printer.
''' </summary>
Partial Public Class clsTermica

    ''' <summary>Font size of the plain lines (012 clsImpimir reads it from Conf.ini TAMAÑODELAFUENTE).</summary>
    Public TamanoDeLaFuente As Integer = 7

    Public Sub TextoIzquierda(ByVal Texto As String)
        Añade(Texto, eTipo.Pequeña)
    End Sub

    Public Sub ImprimeTicket(ByVal Impresora As String)
        DocumentoAImprimir.PrinterSettings.PrinterName = Impresora
        DocumentoAImprimir.Print()
    End Sub

End Class

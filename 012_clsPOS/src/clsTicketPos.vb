''' <summary>
''' Ticket of a POS sale: prints sale IDVenta on the till's ticket printer (Conf.ini IMPRESORAPOS) through 019's
''' clsTermica, which lays the ticket out by DatosTicket.ini TIPO. Pago, Cambio and Ruta (the layout file the
''' callers check) are kept as the callers hand them over.
''' </summary>
Public Class clsTicketPos

    Public IDVenta As Long
    Public Pago As Double
    Public Cambio As Double
    Public Reimpresion As Boolean
    Public Ruta As String

    Public Sub Imprime(ByVal TipoCaja As String)
        Dim Ticket As New clsTermica80.clsTermica
        Ticket.Imprime(IDVenta, Reimpresion)
    End Sub

End Class

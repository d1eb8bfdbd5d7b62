' Buffers ticket text lines in memory, padding centered ones with leading spaces, then sends every
' buffered line to the configured POS printer through clsTermica when Imprimir is called.
Imports clsCFDI.clsCFDIComprobante
Imports clsCFDI.clsComprobante

Public Class clsImpimir
    Dim Lineas As New ArrayList

    Sub TextoCentro(ByVal Texto As String)
        Dim Ancho As Integer = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40)
        If Len(Texto) < Ancho Then
            Dim nEspacios As Integer
            ' The Double quotient is rounded half to even on assignment: width 40 with 25
            ' characters gives 7.5, padded by 8, while 27 characters gives 6.5, padded by 6.
            nEspacios = (Ancho - Len(Texto)) / 2
            Texto = Space(nEspacios) & Texto
        End If
        Texto = Texto
        Lineas.Add(Texto)
        Lineas.Add("")
    End Sub

    Sub Separador()
        Lineas.Add("")
    End Sub

    Sub TextoIzquierda(ByVal Texto As String)
        Texto = Texto
        Lineas.Add(Texto)
        Lineas.Add("")
    End Sub

    Sub Imprimir()
        Dim Tipo As String
        Tipo = ObtenerDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")

        Dim Impresora As String
        Impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' An empty printer setting stops before printing, and the buffered lines stay in the list.
        If Len(Impresora) = 0 Then
            Mensaje.Mensaje("No se ha configurado la impresora para imprimir tickets.", "", True, False, True)
            Exit Sub
        End If

        Dim Texto As New clsTermica
        Dim Linea As String
        For Each Linea In Lineas
            Texto.TextoIzquierda(Linea)
        Next

        Texto.ImprimeTicket(Impresora)

    End Sub

End Class

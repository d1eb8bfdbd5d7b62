''' <summary>
''' Buffers ticket lines in memory and prints them in one pass. TextoCentro, TextoIzquierda and
''' Separador only append to Lineas. Imprimir reads the printer type and name from Conf.ini. It
''' sends the lines either to clsTermica with a configured font size, or to the text-mode ticket,
''' which opens the cash drawer and cuts. Lineas is never cleared, so printing twice with one
''' instance repeats earlier lines.
''' </summary>
Public Class clsImpimir
    Private Lineas As New ArrayList
    Public Sub TextoCentro(ByVal Texto As String)
        Dim Lon As Integer
        Dim N As Integer
        Lon = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", 40)

        If Len(Texto) < Lon Then
            ' Pads half the free width, rounded: width 40 with 10 characters gives 15 spaces, and
            ' with 11 characters 14.5 rounds to 14.
            N = (Lon - Len(Texto)) / 2
            Texto = Space(N) & Texto
        End If
        Lineas.Add(Texto)
    End Sub

    Public Sub Separador()
        Lineas.Add("")
    End Sub
    Public Sub TextoIzquierda(ByVal Texto As String)
        Lineas.Add(Texto)
    End Sub
    Public Sub Imprimir()
        Dim Impresora As String
        Dim Tipo As String
        Dim T As clsTermica
        Dim TamanoDeLaFuente As Integer
        Dim Linea As String
        Dim Y As LibPrintTicketMatriz.Class1.CreaTicket
        'Buscamos el tipo de impresora
        Tipo = ObtenerDatosIni(AppPath() & "\Conf.ini", "IMPRESORA", "TIPO", "TEXTO")

        'Buscamos los datos para la impresora
        Impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ' With no printer configured, a message is shown and nothing is printed.
        If Len(Impresora) = 0 Then
            Mensaje.Mensaje("No se ha configurado la impresora para imprimir tickets.", "", True, False, True)
            Exit Sub
        End If

        If Tipo <> "TEXTO" Then
            T = New clsTermica
            TamanoDeLaFuente = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TAMAÑODELAFUENTE", 8)
            T.TamanoDeLaFuente = TamanoDeLaFuente

            'imprimimos la cabeza
            For Each Linea In Lineas
                T.TextoIzquierda(Linea)
            Next

            'Imprimos las partidas
            T.ImprimeTicket(Impresora)
        ElseIf Tipo = "TEXTO" Then
            Y = New LibPrintTicketMatriz.Class1.CreaTicket
            Y.impresora = Impresora
            Y.AbreCajon()
            For Each Linea In Lineas
                Y.TextoIzquierda(Linea)
            Next
            Y.CortaTicket()
        End If

    End Sub

End Class

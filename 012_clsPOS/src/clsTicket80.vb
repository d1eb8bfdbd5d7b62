' Builds a receipt row by row in the shared txt40 array and prints it using a 72 mm drawing width.
' Añade appends a row and keeps the last index in ContadorR, where -1 means the array must be
' started over. ImprimeTicket appends rows, prints, and resets ContadorR so the next ticket begins
' empty. The PrintPage handler draws ordinary rows with a font chosen by Tipo and draws item rows
' in four fixed columns, then restores MargenSuperior. The header properties store strings, except
' Fecha, which parses into a Date.
Imports System.Drawing.Printing
Public Class clsTicket80
    Public imageHeight As Integer = 0
    Public MargenIzquierdo As Double = 4
    Public MargenSuperior As Double = 4
    Dim varEmpresa As String
    Dim varPersonaFisica As String
    Dim varRFC As String
    Dim varDireccion1 As String
    Dim varDireccion2 As String
    Dim varExpedida As String
    Dim varTelefonos As String
    Dim varUsuario As String
    Dim varCliente As String
    Dim varDireccion As String
    Dim varFolio As String
    Dim varFecha As Date

    Public Property Empresa() As String
        Get
            Empresa = varEmpresa
        End Get
        Set(ByVal value As String)
            varEmpresa = value
        End Set
    End Property

    Public Property PersonaFisica() As String
        Get
            PersonaFisica = varPersonaFisica
        End Get
        Set(ByVal value As String)
            varPersonaFisica = value
        End Set
    End Property

    Public Property RFC() As String
        Get
            RFC = varRFC
        End Get
        Set(ByVal value As String)
            varRFC = value
        End Set
    End Property

    Public Property Direccion1() As String
        Get
            Direccion1 = varDireccion1
        End Get
        Set(ByVal value As String)
            varDireccion1 = value
        End Set
    End Property

    Public Property Direccion2() As String
        Get
            Direccion2 = varDireccion2
        End Get
        Set(ByVal value As String)
            varDireccion2 = value
        End Set
    End Property

    Public Property Expedida() As String
        Get
            Expedida = varExpedida
        End Get
        Set(ByVal value As String)
            varExpedida = value
        End Set
    End Property

    Public Property Telefonos() As String
        Get
            Telefonos = varTelefonos
        End Get
        Set(ByVal value As String)
            varTelefonos = value
        End Set
    End Property

    Public Property Usuario() As String
        Get
            Usuario = varUsuario
        End Get
        Set(ByVal value As String)
            varUsuario = value
        End Set
    End Property

    Public Property Cliente() As String
        Get
            Cliente = varCliente
        End Get
        Set(ByVal value As String)
            varCliente = value
        End Set
    End Property

    Public Property Direccion() As String
        Get
            Direccion = varDireccion
        End Get
        Set(ByVal value As String)
            varDireccion = value
        End Set
    End Property

    Public Property Folio() As String
        Get
            Folio = varFolio
        End Get
        Set(ByVal value As String)
            varFolio = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts only text that IsDate can parse; anything else leaves the previous date
    ''' in place. The getter returns the stored Date converted to a string.
    ''' </summary>
    Public Property Fecha() As String
        Get
            Fecha = varFecha
        End Get
        Set(ByVal value As String)
            If IsDate(value) Then varFecha = CDate(value)
        End Set
    End Property
    Private WithEvents DocumentoAImprimir As PrintDocument = New PrintDocument()
    Public gfx As System.Drawing.Graphics
    Public FuenteImpresa As System.Drawing.Font

    ''' <summary>
    ''' Appends one row to txt40. The first call after a reset (ContadorR = -1) replaces the array
    ''' with a one-element one, so rows from an earlier ticket are dropped; each later call grows it
    ''' by one with Preserve. Centro selects centred alignment, otherwise left. A nonzero Valor
    ''' makes the row print as a label plus a right-aligned amount.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, ByVal Tipo As clsTermica40.eTipo, Optional ByVal Centro As Boolean = False, Optional ByVal Leyenda As String = "", Optional ByVal Valor As Double = 0)
        Dim Cadena As String
        Dim Inicio As Integer

        If ContadorR = -1 Then ReDim txt40(0)
        ContadorR += 1
        ReDim Preserve txt40(ContadorR)

        txt40(ContadorR).Texto = Texto
        If Centro Then
            txt40(ContadorR).Alineacion = clsTermica40.eAlineacion.Centro
        Else
            txt40(ContadorR).Alineacion = clsTermica40.eAlineacion.Izquierda
        End If
        txt40(ContadorR).Tipo = Tipo
        txt40(ContadorR).Valor = Valor
        ' A non-empty Leyenda replaces the stored text, but the blank-row test below still looks
        ' at Texto.
        If Len(Leyenda) > 0 Then txt40(ContadorR).Texto = Leyenda
        ' Empty text, or text containing == or --, becomes a blank Normal row, so separator lines
        ' print as one Arial 8 line of vertical space instead of characters. For example,
        ' Añade("=====", ...) stores an empty Texto with Tipo Normal.
        If Texto = "" Or InStr(Texto, "==") > 0 Or InStr(Texto, "--") > 0 Then
            txt40(ContadorR).Texto = ""
            txt40(ContadorR).Tipo = clsTermica40.eTipo.Normal
        End If


        If Not Centro Then Exit Sub
        If Centro Then
            Inicio = Len(Texto)
            Cadena = Space(40)
            Inicio = 40 - Inicio
            Inicio = Inicio / 2
            If Inicio <= 0 Then Inicio = 1
            Mid(Cadena, Inicio) = Texto
        End If
    End Sub

    Public Structure Partida
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim Precio As Double
        Dim Total As Double
    End Structure

    Public Enum eAlineacion
        Izquierda
        Centro
        Derecha
    End Enum

    Public Enum eTipo
        Extra
        Grande
        Mediana
        Normal
        Pequeña
        NormalNegrita
        NormalCursiva
    End Enum

    Public Structure Texto
        Dim Texto As String
        Dim Alineacion As eAlineacion
        Dim Tipo As eTipo
        Dim Valor As Double
    End Structure


    Private NombreLetra As String
    Private TamanoLetra As Integer

    Public contador As Integer = 0


    ''' <summary>
    ''' Adds the header row, sends the document to the named printer, then resets ContadorR. Print
    ''' raises PrintPage before returning, so txt40 is fully drawn before the reset, and the next
    ''' Añade starts a new array.
    ''' </summary>
    Public Sub ImprimeTicket(ByVal impresora As String)
        Dim Titulo As String
        Dim Direccion1 As String
        Dim Direccion2 As String

        Titulo = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TITULO", "")
        Direccion1 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "DIRECCION1", "")
        Direccion2 = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "DIRECCION2", "")

        Añade("NOMBRE LA EMPRESA", clsTermica40.eTipo.Grande, True)


        DocumentoAImprimir.PrinterSettings.PrinterName = impresora
        DocumentoAImprimir.Print()
        ContadorR = -1
    End Sub
    ''' <summary>
    ''' Holds the index of the last row added to txt40; -1 means no row yet for the current ticket.
    ''' </summary>
    Dim ContadorR As Integer = -1
    Private Function Renglon(ByVal Incremento) As Double
        Renglon = MargenSuperior + contador * Incremento + imageHeight
    End Function

    Private Sub DocumentoAImprimir_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DocumentoAImprimir.PrintPage
        e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        gfx = e.Graphics
        ' The top margin is saved and restored after the loop. Without this, each print would
        ' begin where the previous one ended.
        Dim MargenInicial As Double = MargenSuperior

        Dim Texto As String
        Dim PosX As Double
        Dim TextoR As String
        Dim PosXR As Double

        For i As Integer = 0 To UBound(txt40)
            ' Rows flagged EsPartida use the item layout below. All other rows get a font by Tipo
            ' and are placed by alignment or Valor.
            If Not txt40(i).EsPartida Then
                Texto = txt40(i).Texto

                ' Tipo values with no branch keep the previous row's face and size.
                If txt40(i).Tipo = clsTermica40.eTipo.Extra Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 18
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.Grande Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 12
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.Mediana Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 10
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.Normal Then
                    NombreLetra = "Arial"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.Pequeña Then
                    NombreLetra = "Lucida Console"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.NormalNegrita Then
                    NombreLetra = "Arial Black"
                    TamanoLetra = 8
                ElseIf txt40(i).Tipo = clsTermica40.eTipo.NormalCursiva Then
                    NombreLetra = "Arial Unicode"
                    TamanoLetra = 8
                End If

                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                Dim size As SizeF = e.Graphics.MeasureString(Texto, FuenteImpresa)
                PosX = size.Width
                ' Text is centred within 72 mm: a 24 mm wide text starts at (72 - 24) / 2 = 24 mm.
                PosX = ((72 - PosX) / 2)

                If txt40(i).Valor <> 0 Then
                    TextoR = Format(txt40(i).Valor, "#,##0.00")
                    size = e.Graphics.MeasureString(TextoR, FuenteImpresa)
                    PosXR = size.Width
                    PosXR = 72 - PosXR


                    gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat())

                    gfx.DrawString(TextoR, FuenteImpresa, Brushes.Black, PosXR, MargenSuperior, New StringFormat())

                Else
                    ' Only Centro and Izquierda are drawn here. A Derecha row with zero Valor
                    ' prints nothing but still takes a line of height below.
                    If txt40(i).Alineacion = clsTermica40.eAlineacion.Centro Then
                        gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, PosX, MargenSuperior, New StringFormat())
                    ElseIf txt40(i).Alineacion = clsTermica40.eAlineacion.Izquierda Then
                        gfx.DrawString(Texto, FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat())
                    End If
                End If
            ElseIf txt40(i).EsPartida Then
                ' Item rows always use Arial 8 and fixed columns in millimetres: quantity at 1,
                ' description at 10, price at 50 and total at 60. Nothing here clips or wraps a
                ' long description, so it runs under the price column.
                NombreLetra = "Arial"
                TamanoLetra = 8
                If FuenteImpresa IsNot Nothing Then FuenteImpresa.Dispose()
                FuenteImpresa = New Font(NombreLetra, TamanoLetra, FontStyle.Regular)

                gfx.DrawString(Format(txt40(i).Cantidad, "#,##0.00"), FuenteImpresa, Brushes.Black, 1, MargenSuperior, New StringFormat())
                gfx.DrawString(txt40(i).Descripcion, FuenteImpresa, Brushes.Black, 10, MargenSuperior, New StringFormat())
                gfx.DrawString(Format(txt40(i).Precio, "#,##0.00"), FuenteImpresa, Brushes.Black, 50, MargenSuperior, New StringFormat())
                gfx.DrawString(Format(txt40(i).Total, "#,##0.00"), FuenteImpresa, Brushes.Black, 60, MargenSuperior, New StringFormat())


            End If
            ' Row height comes from the font just used, measured in millimetres because of the
            ' page unit set above.
            MargenSuperior += FuenteImpresa.GetHeight(gfx)
            contador += 1
        Next i
        MargenSuperior = MargenInicial

    End Sub

End Class

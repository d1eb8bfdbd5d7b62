' Prints barcode labels for one article, with one batch of labels for each size or color row. Load
' reads the public fields set by the caller, queries that article's size or color rows with their
' stock, and binds them to the grid. The label button primes the shared print state (Renglon, ID,
' Cuantas, strPrecio) and starts the job. The PrintPage handler then walks the grid rows, printing
' EXISTENCIA labels per row, four slots per page. It calls CreaBarraCodigos to redraw pbCodigos
' whenever the row changes, so PrintPage depends on the button handler having set those fields
' first.
Imports System.data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Public Class frmImprimeTallaColor
    ''' <summary>
    ''' The caller sets these before the form is shown. Load copies them into the labels, Talla
    ''' picks the size or color option, Codigo filters the query and prefixes every label ID, and
    ''' Precio is formatted once per print job.
    ''' </summary>
    Public Talla As Boolean
    Public Codigo, Descripcion As String
    Public Cantidad, Precio As Double
    Private strPrecio As String
    Private Tabla As String
    ''' <summary>
    ''' Labels still to print for the current grid row. It starts at that row's EXISTENCIA and drops
    ''' by one per label drawn.
    ''' </summary>
    Private Cuantas As Long
    Friend WithEvents prntDoc As New System.Drawing.Printing.PrintDocument
    Private Print_Image As Image, PrintDialog1 As PrintDialog
    ''' <summary>
    ''' ID is the text printed and encoded on the current label: Codigo, a slash, then the row's
    ''' key. For example, Codigo "A100" and key "M" give "A100/M".
    ''' </summary>
    Private ID, IDAnterior As String
    ''' <summary>
    ''' Index of the grid row being printed. The label button resets it to 0 and PrintPage advances
    ''' it.
    ''' </summary>
    Private Renglon As Integer = 0
    Declare Auto Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, _
   ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, _
  ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, _
   ByVal dwRop As Integer) As Boolean

    Private Sub frmImprimeTallaColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lblCodigo.Text = Codigo
        Me.lblDescripcion.Text = Descripcion
        Me.lblCantidad.Text = Cantidad
        ' Talla only decides which option button is checked, and that button then picks the query
        ' below. The table names set here are replaced further down by the key column names.
        If Talla = True Then
            Me.radTallas.Checked = True
            Me.Tabla = "TALLAS"
        ElseIf Talla = False Then
            Me.radColores.Checked = True
            Me.Tabla = "COLORES"
        End If


        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        cls.Conexion(cnn)
        Dim strSQL As String
        If Me.radColores.Checked = True Then
            ' Single quotes in Codigo are doubled so the value stays inside the SQL string
            ' literal: O'B becomes O''B.
            strSQL = "SELECT     dbo.COLORES.COLOR, dbo.COLORES.DESCRIPCION, dbo.DETALLE_COLORES.EXISTENCIA " & _
                                     "FROM         dbo.COLORES INNER JOIN " & _
                                     "dbo.DETALLE_COLORES ON dbo.COLORES.COLOR = dbo.DETALLE_COLORES.COLOR " & _
                                     "WHERE     (dbo.DETALLE_COLORES.CODIGO = '" & Replace(Codigo, "'", "''") & "')"
            ' From here on Tabla holds the key column's name, used both to hide that column and to
            ' read each row's key when building label IDs.
            Tabla = "COLOR"
        Else
            strSQL = "SELECT     dbo.TALLAS.TALLA,  dbo.TALLAS.DESCRIPCION, dbo.DETALLE_TALLAS.EXISTENCIA " & _
                                         "FROM         dbo.TALLAS INNER JOIN " & _
                                         "dbo.DETALLE_TALLAS ON dbo.TALLAS.TALLA = dbo.DETALLE_TALLAS.TALLA " & _
                                         "WHERE     (dbo.DETALLE_TALLAS.CODIGO = '" & Replace(Codigo, "'", "''") & "')"
            Tabla = "TALLA"
        End If

        dt = cls.LeerSQL(strSQL, cnn)
        cnn.Close()
        Me.grid.DataSource = dt
        Me.grid.Refresh()
        ' The hidden key column is still read by index while printing. This name must match the
        ' first column of the SELECT above.
        Me.grid.Columns(Tabla).Visible = False
    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        Try
            ' Printing always starts at grid row 0, not at the selected row. Any exception in this
            ' handler is caught, and the click ends without printing.
            If Me.grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If

            ' Primes the state that PrintPage reads: the first row, its ID, its stock as the label
            ' count, and the price text. For example, Precio 1234.5 becomes "1,234.50".
            Renglon = 0
            ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
            Cuantas = Me.grid.Item(grid.Columns("EXISTENCIA").Index, Renglon).Value
            strPrecio = Format(Precio, "#,##0.00")
            PrintDialog1 = New PrintDialog
            PrintDialog1.Document = Me.PrintDocument1
            ' Printing runs only on OK. PrintPage then fires once per page until it leaves
            ' HasMorePages false.
            Dim f As DialogResult = Me.PrintDialog1.ShowDialog()
            If f = DialogResult.OK Then
                Me.PrintDocument1.Print()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills up to four label slots per page from the shared row state. For example, with two rows
    ''' of stock 5 and 2: page one prints four labels of row 0 and leaves 1. Page two prints that
    ''' last label in slot one, prints row 1's two labels in slots two and three, leaves slot four
    ''' empty and ends the job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim MyFont As Font = New Font("Microsoft Fast Draft", 24)
        Dim MyFont1 As Font = New Font("Microsoft Fast Draft", 14)
        Dim MyFont8 As Font = New Font("Microsoft Fast Draft", 8)
        Dim MyFont7 As Font = New Font("Microsoft Fast Draft", 7)
        ' Rebuilds the barcode from ID as left by the button handler or the previous page, which
        ' already points at Renglon.
        CreaBarraCodigos()
        ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
        ' First slot, at y 20. It prints no price and never moves to the next row, so it stays
        ' empty when the current row is used up.
        If Cuantas > 0 Then
            e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 20)
            e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 20)
            e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 40)
            Cuantas = Cuantas - 1
        End If
        ' Slots two to four (y 170, 320, 470) share one pattern. If labels remain, they print from
        ' the current row. Otherwise they move to the next row, reload ID and count, rebuild the
        ' barcode, and print only if that row's stock is above zero, so such a row uses up the
        ' slot unprinted.
        If Cuantas > 0 Then
            e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 170)
            e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 170)
            e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 190)
            e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 250)
            Cuantas = Cuantas - 1
        ElseIf Renglon < Me.grid.Rows.Count - 1 Then
            Renglon = Renglon + 1
            ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
            Cuantas = Me.grid.Item(grid.Columns("EXISTENCIA").Index, Renglon).Value
            CreaBarraCodigos()
            If Cuantas > 0 Then
                e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 170)
                e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 170)
                e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 190)
                e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 250)
                Cuantas = Cuantas - 1
            End If
        End If
        If Cuantas > 0 Then
            e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 320)
            e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 320)
            e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 340)
            e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 400)
            Cuantas = Cuantas - 1
        ElseIf Renglon < Me.grid.Rows.Count - 1 Then
            Renglon = Renglon + 1
            ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
            Cuantas = Me.grid.Item(grid.Columns("EXISTENCIA").Index, Renglon).Value
            CreaBarraCodigos()
            If Cuantas > 0 Then
                e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 320)
                e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 320)
                e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 340)
                e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 400)
                Cuantas = Cuantas - 1
            End If
        End If


        If Cuantas > 0 Then
            e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 470)
            e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 470)
            e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 490)
            e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 550)
            Cuantas = Cuantas - 1
        ElseIf Renglon < Me.grid.Rows.Count - 1 Then
            Renglon = Renglon + 1
            ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
            Cuantas = Me.grid.Item(grid.Columns("EXISTENCIA").Index, Renglon).Value
            CreaBarraCodigos()
            If Cuantas > 0 Then
                e.Graphics.DrawImage(Me.pbCodigos.Image, 200, 470)
                e.Graphics.DrawString(ID, MyFont1, Brushes.Black, 400, 470)
                e.Graphics.DrawString(Descripcion, MyFont8, Brushes.Black, 400, 490)
                e.Graphics.DrawString(strPrecio, MyFont, Brushes.Black, 400, 550)
                Cuantas = Cuantas - 1
            End If
        End If
        ' Asks for another page while the current row has labels left. Otherwise it advances to
        ' the next row without rebuilding the barcode, which the next page does at its start.
        If Cuantas > 0 Then
            e.HasMorePages = True
        ElseIf Cuantas <= 0 Then
            If Renglon < Me.grid.Rows.Count - 1 Then
                Renglon = Renglon + 1
                ID = Me.Codigo & "/" & Me.grid.Item(grid.Columns(Tabla).Index, Renglon).Value
                Cuantas = Me.grid.Item(grid.Columns("EXISTENCIA").Index, Renglon).Value
                e.HasMorePages = True
            End If

        End If

        ' The fonts are created per page, so they are released at the end of each page.
        MyFont.Dispose()
        MyFont1.Dispose()
        MyFont8.Dispose()
        MyFont7.Dispose()

    End Sub
    ''' <summary>
    ''' Draws ID as a Code 39 barcode into a 500x50 bitmap and puts it in pbCodigos.Image. Any
    ''' character other than digits, A-Z, - . space $ / + % leaves the image blank.
    ''' </summary>
    Private Sub CreaBarraCodigos()
        ' A fresh 500x50 bitmap is made on every call, and drawing starts 20 pixels in from the
        ' left.
        Dim bmpCodigo As Bitmap = New Bitmap(500, 50)
        Dim grfx As Graphics = Graphics.FromImage(bmpCodigo)
        ' Each entry holds nine digits for one symbol index. Positions 1, 3, 5, 7 and 9 are bars,
        ' positions 2, 4, 6 and 8 are spaces, and a 1 makes that element wide.
        Dim strWidth(0 To 43) As String
        strWidth(0) = "000110100"
        strWidth(1) = "100100001"
        strWidth(2) = "001100001"
        strWidth(3) = "101100000"
        strWidth(4) = "000110001"
        strWidth(5) = "100110000"
        strWidth(6) = "001110000"
        strWidth(7) = "000100101"
        strWidth(8) = "100100100"
        strWidth(9) = "001100100"
        strWidth(10) = "100001001"
        strWidth(11) = "001001001"
        strWidth(12) = "101001000"
        strWidth(13) = "000011001"
        strWidth(14) = "100011000"
        strWidth(15) = "001011000"
        strWidth(16) = "000001101"
        strWidth(17) = "100001100"
        strWidth(18) = "001001100"
        strWidth(19) = "000011100"
        strWidth(20) = "100000011"
        strWidth(21) = "001000011"
        strWidth(22) = "101000010"
        strWidth(23) = "000010011"
        strWidth(24) = "100010010"
        strWidth(25) = "001010010"
        strWidth(26) = "000000111"
        strWidth(27) = "100000110"
        strWidth(28) = "001000110"
        strWidth(29) = "000010110"
        strWidth(30) = "110000001"
        strWidth(31) = "011000001"
        strWidth(32) = "111000000"
        strWidth(33) = "010010001"
        strWidth(34) = "110010000"
        strWidth(35) = "011010000"
        strWidth(36) = "010000101"
        strWidth(37) = "110000100"
        strWidth(38) = "011000100"
        strWidth(39) = "010101000"
        strWidth(40) = "010100010"
        strWidth(41) = "010001010"
        strWidth(42) = "000101010"
        strWidth(43) = "010010100"

        Dim newPen As Pen
        Dim intPosX As Integer = 20
        Dim strData, strCodigo As String
        Dim intLoop1, intLoop2, intLoop3 As Integer
        Dim intValue, intTotalAcum As Long
        ' The previous image is detached and disposed before the new one is assigned, so the
        ' repeated calls made per page do not keep old bitmaps alive.
        If Me.pbCodigos.Image IsNot Nothing Then
            Dim imgAnterior As Image = Me.pbCodigos.Image
            Me.pbCodigos.Image = Nothing
            imgAnterior.Dispose()
        End If
        ' This first pass only validates. It maps each character to its table index (digits 0-9,
        ' letters A=10 to Z=35 via Asc minus 55, symbols 36-42) and leaves early on any other
        ' character.
        strCodigo = UCase(ID)
        For intLoop1 = 1 To Len(strCodigo)
            strData = Mid(strCodigo, intLoop1, 1)
            Select Case strData
                Case "0" To "9"
                    intValue = Val(strData)
                Case "A" To "Z"
                    intValue = Asc(strData) - 55
                Case "-" : intValue = 36
                Case "." : intValue = 37
                Case " " : intValue = 38
                Case "$" : intValue = 39
                Case "/" : intValue = 40
                Case "+" : intValue = 41
                Case "%" : intValue = 42
                Case Else
                    grfx.Dispose()
                    Me.pbCodigos.Image = bmpCodigo
                    Exit Sub
            End Select
            intTotalAcum = intTotalAcum + intValue
        Next

        ' The start and stop asterisks (index 43) are added only after validation, so an asterisk
        ' inside ID is rejected by the first pass.
        strCodigo = "*" & strCodigo & "*"

        newPen = New Pen(Brushes.Black)
        newPen.Width = 1
        For intLoop1 = 1 To Len(strCodigo)
            strData = Mid(strCodigo, intLoop1, 1)
            Select Case strData
                Case "0" To "9"
                    intValue = Val(strData)
                Case "A" To "Z"
                    intValue = Asc(strData) - 55
                Case "-" : intValue = 36
                Case "." : intValue = 37
                Case " " : intValue = 38
                Case "$" : intValue = 39
                Case "/" : intValue = 40
                Case "+" : intValue = 41
                Case "%" : intValue = 42
                Case "*" : intValue = 43
            End Select

            ' A bar is drawn as 1+2*digit adjacent one-pixel lines, making it 1 or 3 pixels wide.
            ' A space advances the position by 1+2*digit+1, making it 2 or 4 pixels.
            For intLoop2 = 1 To 9
                If intLoop2 Mod 2 = 0 Then
                    intPosX = intPosX + 1 + (2 * Val(Mid(strWidth(intValue), intLoop2, 1))) + 1
                Else
                    For intLoop3 = 1 To (1 + (2 * Val(Mid(strWidth(intValue), intLoop2, 1))))
                        grfx.DrawLine(newPen, intPosX, 1, intPosX, 58)
                        intPosX = intPosX + 1
                    Next
                End If
            Next
            ' Two-pixel gap after each character.
            intPosX = intPosX + 1 + 1
        Next
        newPen.Dispose()
        grfx.Dispose()
        ' The bitmap now belongs to pbCodigos, and the next call disposes it.
        Me.pbCodigos.Image = bmpCodigo
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

' Builds a stock grid for one item, with a row per colour and a column per size, and lists each
' size/colour pair that has a stock record in a second grid. It also prints barcode labels from
' that list. Load reads colours, sizes and stock through clsConexiones. btnEtiquetas_Click picks
' the first listed pair and opens the print dialog. PrintDocument1_PrintPage then draws up to four
' labels per page, using Renglon and Cuantas to carry its position from page to page.
' CreaBarraCodigos redraws pbCodigos.Image from ID whenever the pair being printed changes.
Imports clsReportesInve.clsReportesInve
Imports clsInventario.clsProcesosInventario
Imports clsProveedores.clsProveedores
Imports clsAccesos.clsAccesos
Imports clsCrearTablas.clsCrearTablas
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsCrearTablas
Imports ClassLibrary1.Class1

Public Class frmExistTallaYColor

  Public Structure TallaColor
    Public Talla As String
    Public Color As String
    Public Cantidad As Double
  End Structure


  ''' <summary>
  ''' The caller must set Codigo before the form loads, because Load queries stock only for this
  ''' code.
  ''' </summary>
  Public Codigo As String
  Public Descripcion As String
  Public Cantidad As Double
  ''' <summary>
  ''' Printed on every label, formatted with thousands separators and two decimals.
  ''' </summary>
  Public Precio As Double
  Private strPrecio As String
  Friend WithEvents prntDoc As New Printing.PrintDocument ' Create Print Document


  'Functions
  Declare Auto Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

  Private Print_Image As System.Drawing.Image
  Private PrintDialog1 As PrintDialog

  '********Funciones para impresión de etiquetas********
  Private ID As String
  Private IDAnterior As String
  ''' <summary>
  ''' Index of the gridCuantas row being printed; it carries over between PrintPage calls.
  ''' </summary>
  Private Renglon As Integer = 0
  ''' <summary>
  ''' Labels still to print for the current row, starting at that row's EXISTENCIA and dropping by
  ''' one per label drawn.
  ''' </summary>
  Private Cuantas As Long
  Private ArregloTallas(3) As TallaColor

  ''' <summary>
  ''' Fills both grids. The sizes become grid columns 50 pixels wide, named after each TALLA value.
  ''' The colours become rows, with the hidden key in column 0 and the description in column 1. Any
  ''' exception is shown in a message box, so the form can open with grids that are only partly
  ''' filled.
  ''' </summary>
  Private Sub frmExistTallaYColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    Try

      Dim Conn As New SqlConnection
      Dim cnx As New clsConexiones.clsConexiones
      Dim Fila As DataRow
      Dim Col As Integer


      Dim dtColores As New DataTable
      Dim dtTallas As New DataTable


      cnx.Conexion(Conn)

      Dim Sql As String = "Select COLOR, DESCRIPCION from Colores order by color"
      dtColores = cnx.LeerSQL(Sql, Conn)

      Sql = "Select TALLA, DESCRIPCION from TALLAS order by TALLA"
      dtTallas = cnx.LeerSQL(Sql, Conn)

      Conn.Close()

      grid.Columns.Add("CLAVECOLOR", "CLAVECOLOR")
      grid.Columns.Add("COLOR", "COLOR")
      grid.Columns("CLAVECOLOR").Visible = False


      gridCuantas.Columns.Add("CODIGO", "CODIGO")
      gridCuantas.Columns.Add("TALLA", "TALLA")
      gridCuantas.Columns.Add("COLOR", "COLOR")
      gridCuantas.Columns.Add("EXISTENCIA", "EXISTENCIA")

      For Each Fila In dtTallas.Rows
        grid.Columns.Add(Fila.Item(0), Fila.Item(0))
        Col = grid.Columns.Count - 1
        grid.Columns(Col).Width = 50
      Next

      Dim Ren As Integer = 0

      For Each Fila In dtColores.Rows

        grid.Rows.Add()
        grid.Item(0, Ren).Value = Fila.Item(0)
        grid.Item(1, Ren).Value = Fila.Item(1)

        Ren += 1

      Next

      grid.Columns.Item(0).Frozen = True

      Dim Talla As String
      Dim Color As String

      Dim dt As New DataTable


      ' One query runs per grid cell, keyed by the column name and the hidden colour key. Single
      ' quotes are doubled, so a key that contains a quote still forms a valid literal.
      For r As Integer = 0 To grid.Rows.Count - 1
        For c As Integer = 1 To grid.Columns.Count - 1
          Talla = grid.Columns(c).Name
          Color = grid.Item(0, r).Value

          dt = cnx.LeerSQL("SELECT EXISTENCIA FROM DETALLE_TALLAS_COLORES WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' AND TALLA='" & Replace(Talla, "'", "''") & "' AND COLOR='" & Replace(Color, "'", "''") & "'", Conn)

          ' Cells with no stock record stay empty and are not added to gridCuantas. gridCuantas
          ' therefore holds only the pairs that have a record, in colour-then-size order.
          If dt.Rows.Count > 0 Then


            grid.Item(c, r).Value = dt(0).Item(0)


            gridCuantas.Rows.Add()
            gridCuantas.Item(0, gridCuantas.Rows.Count - 1).Value = Codigo
            gridCuantas.Item(1, gridCuantas.Rows.Count - 1).Value = Talla
            gridCuantas.Item(2, gridCuantas.Rows.Count - 1).Value = Color
            gridCuantas.Item(3, gridCuantas.Rows.Count - 1).Value = dt(0).Item(0)


          End If

        Next

      Next


      Conn.Close()


    Catch ex As Exception
      MsgBox(ex.Message)
    End Try

  End Sub


  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Printing restarts from the first row of gridCuantas. strPrecio is fixed here for the whole
  ''' job; for example, a price of 1234.5 becomes "1,234.50".
  ''' </summary>
  Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click

    Renglon = 0

    ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value

    Cuantas = gridCuantas.Item(gridCuantas.Columns("EXISTENCIA").Index, Renglon).Value

    strPrecio = Format(Precio, "#,##0.00")

    PrintDialog1 = New PrintDialog
    PrintDialog1.Document = PrintDocument1
    Dim resultado As DialogResult = PrintDialog1.ShowDialog
    If resultado = DialogResult.OK Then
      PrintDocument1.Print()
    End If

  End Sub


  ''' <summary>
  ''' Draws up to four label slots, at y = 20, 170, 320 and 470, each using the barcode, ID,
  ''' description and price. Slot 1 only draws if the current row still has labels. Slots 2 to 4
  ''' move on to the next row once the current one runs out, then reload ID and Cuantas and redraw
  ''' the barcode. For example, a row with EXISTENCIA 5 fills page 1 with four labels. Page 2 uses
  ''' slot 1 for the fifth label and slot 2 for the next row.
  ''' </summary>
  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    Dim fntP As New Font("Microsoft Fast Draft", 24)
    Dim fnt As New Font("Microsoft Fast Draft", 14)
    Dim fntD As New Font("Microsoft Fast Draft", 8)
    Dim fntPeque As New Font("Microsoft Fast Draft", 7)

    CreaBarraCodigos()


    ' This rebuilds the same ID from Renglon; it is needed when the previous page ended by
    ' advancing the row.
    ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value


    If Cuantas > 0 Then
      e.Graphics.DrawImage(pbCodigos.Image, 200, 20)
      e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 20)
      e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 40)
      e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 80)
      Cuantas -= 1
    End If
    If Cuantas > 0 Then
      e.Graphics.DrawImage(pbCodigos.Image, 200, 170)
      e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 170)
      e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 190)
      e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 230)
      Cuantas -= 1
    Else
      If Renglon < gridCuantas.Rows.Count - 1 Then
        Renglon += 1
        ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value
        Cuantas = gridCuantas.Item(gridCuantas.Columns("EXISTENCIA").Index, Renglon).Value
        CreaBarraCodigos()
        If Cuantas > 0 Then
          e.Graphics.DrawImage(pbCodigos.Image, 200, 170)
          e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 170)
          e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 190)
          e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 230)
          Cuantas -= 1
        End If
      End If
    End If

    If Cuantas > 0 Then
      e.Graphics.DrawImage(pbCodigos.Image, 200, 320)
      e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 320)
      e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 340)
      e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 380)
      Cuantas -= 1
    Else
      If Renglon < gridCuantas.Rows.Count - 1 Then
        Renglon += 1
        ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value
        Cuantas = gridCuantas.Item(gridCuantas.Columns("EXISTENCIA").Index, Renglon).Value
        CreaBarraCodigos()
        If Cuantas > 0 Then
          e.Graphics.DrawImage(pbCodigos.Image, 200, 320)
          e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 320)
          e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 340)
          e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 380)
          Cuantas -= 1
        End If
      End If
    End If

    If Cuantas > 0 Then
      e.Graphics.DrawImage(pbCodigos.Image, 200, 470)
      e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 470)
      e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 490)
      e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 530)
      Cuantas -= 1
    Else
      If Renglon < gridCuantas.Rows.Count - 1 Then
        Renglon += 1
        ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value
        Cuantas = gridCuantas.Item(gridCuantas.Columns("EXISTENCIA").Index, Renglon).Value
        CreaBarraCodigos()
        If Cuantas > 0 Then
          e.Graphics.DrawImage(pbCodigos.Image, 200, 470)
          e.Graphics.DrawString(ID, fnt, Brushes.Black, 400, 470)
          e.Graphics.DrawString(Descripcion, fntD, Brushes.Black, 400, 490)
          e.Graphics.DrawString(strPrecio, fntP, Brushes.Black, 400, 530)
          Cuantas -= 1
        End If
      End If
    End If

    ' Another page is requested only if labels remain or another row exists. In the second case
    ' the row advances here, so the next page starts on it.
    If Cuantas > 0 Then
      e.HasMorePages = True
    ElseIf Cuantas <= 0 Then
      If Renglon < gridCuantas.Rows.Count - 1 Then
        Renglon += 1
        ID = Codigo & "/" & gridCuantas.Item(gridCuantas.Columns("TALLA").Index, Renglon).Value & gridCuantas.Item(gridCuantas.Columns("COLOR").Index, Renglon).Value
        Cuantas = gridCuantas.Item(gridCuantas.Columns("EXISTENCIA").Index, Renglon).Value
        e.HasMorePages = True
      End If
    End If

    ' The fonts are created on every page and released here; nothing else holds them.
    fntP.Dispose()
    fnt.Dispose()
    fntD.Dispose()
    fntPeque.Dispose()

  End Sub

  ''' <summary>
  ''' Renders ID as bars on a new 500×50 bitmap and puts it in pbCodigos. Each character maps to an
  ''' index from 0 to 43 into the pattern table. Digits map to their value, and letters map to Asc
  ''' minus 55, so "A" gives 10. The symbols - . space $ / + % take 36 to 42, and "*" takes 43.
  ''' </summary>
  Private Sub CreaBarraCodigos()
    Dim bmp As Bitmap = New Bitmap(500, 50)
    Dim gr_code As Graphics = Graphics.FromImage(bmp)

    Dim pattern(43) As String
    pattern(0) = "000110100"
    pattern(1) = "100100001"
    pattern(2) = "001100001"
    pattern(3) = "101100000"
    pattern(4) = "000110001"
    pattern(5) = "100110000"
    pattern(6) = "001110000"
    pattern(7) = "000100101"
    pattern(8) = "100100100"
    pattern(9) = "001100100"
    pattern(10) = "100001001"
    pattern(11) = "001001001"
    pattern(12) = "101001000"
    pattern(13) = "000011001"
    pattern(14) = "100011000"
    pattern(15) = "001011000"
    pattern(16) = "000001101"
    pattern(17) = "100001100"
    pattern(18) = "001001100"
    pattern(19) = "000011100"
    pattern(20) = "100000011"
    pattern(21) = "001000011"
    pattern(22) = "101000010"
    pattern(23) = "000010011"
    pattern(24) = "100010010"
    pattern(25) = "001010010"
    pattern(26) = "000000111"
    pattern(27) = "100000110"
    pattern(28) = "001000110"
    pattern(29) = "000010110"
    pattern(30) = "110000001"
    pattern(31) = "011000001"
    pattern(32) = "111000000"
    pattern(33) = "010010001"
    pattern(34) = "110010000"
    pattern(35) = "011010000"
    pattern(36) = "010000101"
    pattern(37) = "110000100"
    pattern(38) = "011000100"
    pattern(39) = "010101000"
    pattern(40) = "010100010"
    pattern(41) = "010001010"
    pattern(42) = "000101010"
    pattern(43) = "010010100"


    ' The previous bitmap is disposed before it is replaced, because this runs once per label row
    ' and would otherwise keep old bitmaps in memory.
    If pbCodigos.Image IsNot Nothing Then
      Dim imgAnterior As Image = pbCodigos.Image
      pbCodigos.Image = Nothing
      imgAnterior.Dispose()
    End If
    pbCodigos.Image = Nothing
    Dim bar_code_w As Integer = 20

    ' The text is upper-cased because the table only maps capital letters.
    Dim str As String = UCase(ID)
    Dim chr As String
    Dim n As Long
    Dim total As Long = 0
    ' This pass checks every character before anything is drawn. Any character outside the table
    ' leaves pbCodigos.Image as a blank image and returns.
    For i As Integer = 1 To Len(str)
      chr = Mid$(str, i, 1)
      Select Case chr
        Case "0" To "9"
          n = Val(chr)
        Case "A" To "Z"
          n = Asc(chr) - 55
        Case "-"
          n = 36
        Case "."
          n = 37
        Case " "
          n = 38
        Case "$"
          n = 39
        Case "/"
          n = 40
        Case "+"
          n = 41
        Case "%"
          n = 42
        Case Else
          gr_code.Dispose()
          pbCodigos.Image = bmp
          Return
      End Select
      total += n
    Next i
    ' The text is wrapped in "*" before drawing, so every symbol starts and ends with index 43.
    ' The "*" case appears only in the drawing pass, so a "*" inside ID ends the first pass early.
    str = "*" & str & "*"
    Dim myPen As Pen = New Pen(Brushes.Black)
    myPen.Width = 1
    For i As Integer = 1 To Len(str)
      chr = Mid$(str, i, 1)
      Select Case chr
        Case "0" To "9"
          n = Val(chr)
        Case "A" To "Z"
          n = Asc(chr) - 55
        Case "-"
          n = 36
        Case "."
          n = 37
        Case " "
          n = 38
        Case "$"
          n = 39
        Case "/"
          n = 40
        Case "+"
          n = 41
        Case "%"
          n = 42
        Case "*"
          n = 43
      End Select

      ' The nine digits of each pattern alternate between bar and gap. Odd positions draw bars 1 +
      ' 2×digit pixels wide, so 1 or 3 pixels. Even positions skip 2 + 2×digit pixels, so 2 or 4.
      ' Drawing starts at x = 20.
      For k As Integer = 1 To 9
        If (k Mod 2) = 0 Then
          bar_code_w = bar_code_w + 1 + (2 * (Val(Mid$(pattern(n), k, 1)))) + 1
        Else
          For l As Integer = 1 To 1 + (2 * (Val(Mid$(pattern(n), k, 1))))
            ' The lines run to y = 58 but the bitmap is only 50 pixels high, so every bar is
            ' clipped to the full image height.
            gr_code.DrawLine(myPen, bar_code_w, 1, bar_code_w, 58)
            bar_code_w += 1
          Next l

        End If

      Next k

      ' Leaves a 2-pixel gap between symbols.
      bar_code_w = bar_code_w + 1 + 1

    Next i
    myPen.Dispose()
    gr_code.Dispose()
    pbCodigos.Image = bmp
  End Sub

  Private Sub gridCuantas_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCuantas.CellContentClick

  End Sub

  ''' <summary>
  ''' Any key, not only Delete, removes the current row, but the last remaining row is kept. Removed
  ''' pairs get no labels when printing.
  ''' </summary>
  Private Sub gridCuantas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridCuantas.KeyDown

    If gridCuantas.Rows.Count > 1 Then
      gridCuantas.Rows.Remove(gridCuantas.CurrentRow)
    End If
  End Sub
End Class

' Shows the inventory rows not yet marked as synchronized and lets the user export them to Excel,
' print them as price labels on 20- or 30-label sheets, or send them one at a time to a Zebra
' printer through a text template and an external program. Load fills the grid, and every output
' takes its rows from the grid, so rows removed with F8 drop out of exports and labels. The two
' page handlers share Renglon, the next grid row to print, and Inicial, the label slot to start
' at. Imprime20 and Imprime30 set both before calling Print, and the handlers carry them from page
' to page. Export and printing can end by setting SINCRONIZADO=1 on every pending row, which hides
' those rows on the next load.
Imports System.IO

Public Class frmPrecios
    ''' <summary>
    ''' Label text that btnZebra_Click builds for one grid row and Graba writes out; the two methods
    ''' pass it through this field, so it must be complete before Graba is called.
    ''' </summary>
    Private Archivo As String
    Friend WithEvents prntDoc As New System.Drawing.Printing.PrintDocument
    Private Print_Image As Image
    Private PrintDialog1 As PrintDialog
    ''' <summary>
    ''' Index of the last grid row, set at the start of each 20-label page; printing stops once
    ''' Renglon passes it.
    ''' </summary>
    Private Cuantas As Long
    ''' <summary>
    ''' Code, description and formatted price of the label PrintDocument20_PrintPage is drawing;
    ''' overwritten for each label.
    ''' </summary>
    Public Codigo As String
    Public Descripcion As String
    Public Precio As String
    ''' <summary>
    ''' Next grid row to print. Imprime20 and Imprime30 reset it to 0 and the page handlers advance
    ''' it, so it carries across the pages of one print job.
    ''' </summary>
    Dim Renglon As Integer
    Private Columna As Integer = 0
    ''' <summary>
    ''' 1-based label slot where the current page starts; it comes from the user for the first page
    ''' and is set back to 1 when a page fills.
    ''' </summary>
    Private Inicial As Integer = 1

    Public Declare Auto Function BitBlt Lib "GDI32.DLL" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean

    Private Sub frmPrecios_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The Zebra button is shown only when the DALVENIA key in Conf.ini is true; CStr(False) is
        ' passed as the fallback value.
        Dim VISIBLEZEBRA As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", CStr(False)))
        btnZebra.Visible = VISIBLEZEBRA
        ' Only rows with SINCRONIZADO=0 are listed; the export and label paths set it to 1, which
        ' keeps products already handled off the next load.
        Dim busquedas As String = "SELECT     TOP (100) PERCENT CODIGO, DESCRIPCION, UMEDIDA, P_IVA, PRECIO1, PRECIO2, PRECIO3, PRECIO4, ULT_COSTO, CTO_PIVOTE, COSTO_PROM, LINEA, MARCA, " & _
        " PROVEEDOR   FROM dbo.INVENTARIO WHERE SINCRONIZADO=0 ORDER BY DESCRIPCION"
        Dim c As New clsConexiones.clsConexiones()
        Dim cn As New SqlClient.SqlConnection
        Dim dt As New DataTable
        ' Conexion prepares cn and LeerSQL runs the query on it; the connection is closed as soon
        ' as the table is in hand, and the grid binds to that table.
        c.Conexion(cn)
        dt = c.LeerSQL(busquedas, cn)
        cn.Close()
        grid.RowsDefaultCellStyle.BackColor = Color.White
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        grid.DataSource = dt
        grid.Refresh()
    End Sub
    ''' <summary>
    ''' Copies the grid into a DataTable, writes it cell by cell into a new Excel workbook through
    ''' COM interop, and leaves Excel visible. Returns True when it reaches the end; the caller uses
    ''' that result to mark rows as synchronized.
    ''' </summary>
    Private Function ExportaExcel() As Boolean
        Dim res As Boolean = False
        Cursor = Cursors.WaitCursor
        Dim dsTemp As New DataSet
        dsTemp.Tables.Add()
        ' Columns are named after the grid header text, so the CODIGO lookup below depends on that
        ' header.
        For i = 0 To grid.ColumnCount - 1
            dsTemp.Tables(0).Columns.Add(grid.Columns(i).HeaderText)
        Next
        For i = 0 To grid.RowCount - 1
            Dim newRow As DataRow = dsTemp.Tables(0).NewRow()
            For j = 0 To grid.Columns.Count - 1
                newRow(j) = grid.Rows(i).Cells(j).Value
            Next
            dsTemp.Tables(0).Rows.Add(newRow)
        Next
        Dim vxapp As New Microsoft.Office.Interop.Excel.Application
        Dim vxlibro As Microsoft.Office.Interop.Excel.Workbook
        Dim vxhoja As Microsoft.Office.Interop.Excel.Worksheet
        vxlibro = vxapp.Workbooks.Add
        vxhoja = vxlibro.ActiveSheet
        vxhoja.Name = "Hoja1"
        With dsTemp.Tables(0)
            Dim j As Integer = 0
            For Each c As DataColumn In .Columns
                j += 1
                ' Excel cells are 1-based: the headers go in row 1, columns 1 to N.
                vxapp.Cells(1, j) = c.ColumnName
            Next
            ' k ends as the 0-based position of the CODIGO column. For example, CODIGO first, as
            ' in the load query, gives k=0 and the letter A.
            Dim k As Integer = 0
            For Each c As DataColumn In .Columns
                If c.ColumnName = "CODIGO" Then Exit For
                k = k + 1
            Next
            Dim XColSR As String
            Select Case k
                Case 0
                    XColSR = "A"
                Case 1
                    XColSR = "B"
                Case 2
                    XColSR = "C"
                Case 3
                    XColSR = "D"
                Case 4
                    XColSR = "E"
                Case 5
                    XColSR = "F"
                Case 6
                    XColSR = "G"
                Case 7
                    XColSR = "H"
                Case 8
                    XColSR = "I"
                Case 9
                    XColSR = "J"
                Case 10
                    XColSR = "K"
                Case 11
                    XColSR = "L"
                Case 12
                    XColSR = "M"
                Case 13
                    XColSR = "N"
                Case 14
                    XColSR = "O"
                Case 15
                    XColSR = "P"
                Case 16
                    XColSR = "Q"
                Case 17
                    XColSR = "R"
                Case 18
                    XColSR = "S"
                Case 19
                    XColSR = "T"
                Case 20
                    XColSR = "U"
                Case 21
                    XColSR = "V"
                Case 22
                    XColSR = "W"
                Case 23
                    XColSR = "X"
                Case 24
                    XColSR = "Y"
                Case 25
                    XColSR = "Z"
            End Select
            ' Formatting the whole CODIGO column as text ("@") before it is filled makes Excel
            ' keep a code such as 00123 as typed instead of turning it into a number.
            vxapp.Range(XColSR & ":" & XColSR).Select()
            vxapp.Selection.NumberFormat = "@"
            Dim i As Integer = 0
            ' Data rows start at Excel row 2, directly under the headers.
            For Each R As DataRow In .Rows
                i = i + 1
                j = 0
                For Each c As DataColumn In .Columns
                    j += 1
                    vxapp.Cells(i + 1, j) = R.Item(c.ColumnName)
                Next
            Next
        End With
        vxhoja.Columns.AutoFit()
        Dim hecho As Boolean = False
        Try
        Catch ex As Exception
            hecho = False
            Cursor = Cursors.Default
            vxapp.Visible = True
            Exit Function
        End Try
        Cursor = Cursors.Default
        res = True
        ' Excel is made visible rather than saved, so saving or closing the workbook is left to
        ' the user.
        vxapp.Visible = True
        Return res
    End Function

    Private Sub btnExpExcel_Click(sender As Object, e As EventArgs) Handles btnExpExcel.Click
        ' The update marks every pending row in INVENTARIO, including rows removed from the grid
        ' with F8.
        If ExportaExcel() Then
            Dim c As New clsConexiones.clsConexiones()
            Dim cn As New SqlClient.SqlConnection
            Dim busquedas As String = "UPDATE INVENTARIO SET SINCRONIZADO=1 WHERE SINCRONIZADO=0"
            c.Conexion(cn)
            c.EjecutaSQL(busquedas, cn)
            cn.Close()
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

#Region "IMPRIME ETIQUETAS PARA 20"
    ''' <summary>
    ''' Chooses the sheet layout from the radio buttons; with neither one checked, nothing is
    ''' printed.
    ''' </summary>
    Private Sub btnImprimirEtiquetas_Click(sender As Object, e As EventArgs) Handles btnImprimirEtiquetas.Click
        If rad20.Checked Then
            Imprime20()
        ElseIf rad30.Checked Then
            Imprime30()
        End If
    End Sub

    ''' <summary>
    ''' Asks for the start slot, lets the user pick a printer, prints the grid on 20-label sheets,
    ''' then offers to mark the rows as done.
    ''' </summary>
    Private Sub Imprime20()
        ' Val turns a cancelled or non-numeric answer into 0, which ends the method. Values above
        ' 20 are refused because a page has only 20 slots.
        Inicial = Val(InputBox("¿Comenzar en la etiqueta?", "Especificar donde comenzará la impresión", 1))
        If Val(Inicial) = 0 Then Return
        If Val(Inicial) > 20 Then
            Mensaje.Mensaje("El número de etiqueta a comenzar debe ser entre 1 y 20.", "", True, False, True)
            Return
        End If
        PrintDialog1 = New PrintDialog
        PrintDialog1.Document = PrintDocument20
        Dim aceptoprint As DialogResult = PrintDialog1.ShowDialog()
        ' Reset after the dialog so PrintDocument20_PrintPage starts at the first grid row.
        Renglon = 0
        If aceptoprint = Windows.Forms.DialogResult.OK Then

            PrintDocument20.Print()
        End If
        ' The question is asked whether or not the print dialog was accepted.
        Dim preg As MsgBoxResult = MsgBox("¿Deseas desmarcar los productos impresos para que no aparezcan nuevamente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If preg = vbYes Then
            Dim busquedas As String = "UPDATE INVENTARIO SET SINCRONIZADO=1 WHERE SINCRONIZADO=0"
            Dim c As New clsConexiones.clsConexiones()
            Dim cn As New SqlClient.SqlConnection
            c.Conexion(cn)
            c.EjecutaSQL(busquedas, cn)
            cn.Close()
        End If
    End Sub
#End Region

#Region "IMPRIME ETIQUETAS PARA 30"
    ''' <summary>
    ''' Same flow as Imprime20, for the 30-label sheet; here the start slot must be at most 30.
    ''' </summary>
    Private Sub Imprime30()
        Inicial = Val(InputBox("¿Comenzar en la etiqueta?", "Especificar donde comenzará la impresión", 1))
        If Val(Inicial) = 0 Then Return
        If Val(Inicial) > 30 Then
            Mensaje.Mensaje("El número de etiqueta a comenzar debe ser entre 1 y 30.", "", True, False, True)
            Return
        End If
        PrintDialog1 = New PrintDialog
        PrintDialog1.Document = PrintDocument30
        Dim aceptoprint As DialogResult = PrintDialog1.ShowDialog()
        Renglon = 0
        If aceptoprint = Windows.Forms.DialogResult.OK Then

            PrintDocument30.Print()
        End If
        Dim preg As MsgBoxResult = MsgBox("¿Deseas desmarcar los productos impresos para que no aparezcan nuevamente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If preg = vbYes Then
            Dim busquedas As String = "UPDATE INVENTARIO SET SINCRONIZADO=1 WHERE SINCRONIZADO=0"
            Dim c As New clsConexiones.clsConexiones()
            Dim cn As New SqlClient.SqlConnection
            c.Conexion(cn)
            c.EjecutaSQL(busquedas, cn)
            cn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Prints one page by filling slots Inicial to 20 with consecutive grid rows, starting at
    ''' Renglon. Example with 30 grid rows and start slot 5: page 1 prints rows 0-15 in slots 5-20
    ''' and leaves Renglon at 16, so another page is requested. Page 2 starts at slot 1 and prints
    ''' rows 16-29 in slots 1-14, then stops.
    ''' </summary>
    Private Sub PrintDocument20_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument20.PrintPage
        Dim P2Font As Font = New Font("Arial Black", 38)
        Dim P2Font2 As Font = New Font("Microsoft Fast Draft", 14)
        Dim P2Font3 As Font = New Font("Microsoft Fast Draft", 8)
        Dim P2Font4 As Font = New Font("Microsoft Fast Draft", 7)

        Dim Precio_double As Double
        Dim TotalRenglones As Integer
        Cuantas = grid.Rows.Count - 1

        For TotalRenglones = Inicial To 20
            Codigo = grid.Item(grid.Columns("CODIGO").Index, Renglon).Value
            Descripcion = grid.Item(grid.Columns("DESCRIPCION").Index, Renglon).Value
            Precio_double = grid.Item(grid.Columns("PRECIO1").Index, Renglon).Value
            Precio = Format(Precio_double, "#,##0.00")
            Precio = Precio_double.ToString("#,##0.00")
            Dim XYpos As rPOS = PosEtiqueta20(TotalRenglones)
            Dim XPos As Integer = XYpos.X
            Dim YPos As Integer = XYpos.Y

            ' The code and description are drawn 100 units left of the slot position; the large
            ' price sits 20 above it and the description 40 below.
            e.Graphics.DrawString(Codigo, P2Font3, Brushes.Black, XPos - 100, YPos)
            e.Graphics.DrawString(Precio, P2Font, Brushes.Black, XPos, YPos - 20)
            e.Graphics.DrawString(Descripcion, P2Font2, Brushes.Black, XPos - 100, YPos + 40)

            Renglon = Renglon + 1
            ' Stops mid-page when the grid runs out, leaving the remaining slots blank.
            If Renglon > Cuantas Then Exit For

        Next

        ' In a one-line If, both statements after Then depend on the test: when rows remain, the
        ' next page starts at slot 1 and another page is requested.
        If Renglon <= Cuantas Then Inicial = 1 : e.HasMorePages = True
        P2Font.Dispose()
        P2Font2.Dispose()
        P2Font3.Dispose()
        P2Font4.Dispose()
    End Sub

    ''' <summary>
    ''' Page coordinates of one label slot, in the units of the print Graphics.
    ''' </summary>
    Private Structure rPOS
        Public X As Integer
        Public Y As Integer
    End Structure
    ''' <summary>
    ''' Maps slot 1-30 onto a 3-column, 10-row sheet. X comes from keys E1-E3 in the ETIQUETA
    ''' section of Conf.ini (defaults 40, 320, 600). Y starts at 70, grows by 100 per row, and gets
    ''' the INC offset added. Example: slot 14 is row 4, column 2, which gives X=320 and Y=470+INC
    ''' with default settings. Conf.ini is read on every call, so once per label.
    ''' </summary>
    Private Function PosEtiqueta30(ByVal NumEtiqueta) As rPOS
        Dim E1 As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "ETIQUETA", "E1", CStr(40)))
        Dim E2 As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "ETIQUETA", "E2", CStr(320)))
        Dim E3 As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "ETIQUETA", "E3", CStr(600)))
        Dim XPos As Integer
        Dim YPos As Integer
        Select Case NumEtiqueta
            Case 1
                XPos = E1
                YPos = 70
            Case 2
                XPos = E2
                YPos = 70
            Case 3
                XPos = E3
                YPos = 70
            Case 4
                XPos = E1
                YPos = 170
            Case 5
                XPos = E2
                YPos = 170
            Case 6
                XPos = E3
                YPos = 170
            Case 7
                XPos = E1
                YPos = 270
            Case 8
                XPos = E2
                YPos = 270
            Case 9
                XPos = E3
                YPos = 270
            Case 10
                XPos = E1
                YPos = 370
            Case 11
                XPos = E2
                YPos = 370
            Case 12
                XPos = E3
                YPos = 370
            Case 13
                XPos = E1
                YPos = 470
            Case 14
                XPos = E2
                YPos = 470
            Case 15
                XPos = E3
                YPos = 470
            Case 16
                XPos = E1
                YPos = 570
            Case 17
                XPos = E2
                YPos = 570
            Case 18
                XPos = E3
                YPos = 570
            Case 19
                XPos = E1
                YPos = 670
            Case 20
                XPos = E2
                YPos = 670
            Case 21
                XPos = E3
                YPos = 670
            Case 22
                XPos = E1
                YPos = 770
            Case 23
                XPos = E2
                YPos = 770
            Case 24
                XPos = E3
                YPos = 770
            Case 25
                XPos = E1
                YPos = 870
            Case 26
                XPos = E2
                YPos = 870
            Case 27
                XPos = E3
                YPos = 870
            Case 28
                XPos = E1
                YPos = 970
            Case 29
                XPos = E2
                YPos = 970
            Case 30
                XPos = E3
                YPos = 970
        End Select
        ' INC shifts every label vertically by the same amount; it is 0 when the key is absent.
        Dim subir As Long = CLng(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INC", CStr(0)))
        YPos = YPos + subir
        Dim out As New rPOS
        out.X = XPos
        out.Y = YPos
        Return out
    End Function
    ''' <summary>
    ''' Maps slot 1-20 onto a 2-column, 10-row sheet: odd slots get X=100, even slots X=532, and
    ''' Y=55+100*((slot-1)\2). Example: slot 7 gives X=100, Y=355. A number outside 1-20 matches no
    ''' case and gives 0,0.
    ''' </summary>
    Private Function PosEtiqueta20(ByVal NumEtiqueta) As rPOS
        Dim XPos As Integer
        Dim YPos As Integer
        Select Case NumEtiqueta
            Case 1
                XPos = 100
                YPos = 55
            Case 2
                XPos = 532
                YPos = 55
            Case 3
                XPos = 100
                YPos = 155
            Case 4
                XPos = 532
                YPos = 155
            Case 5
                XPos = 100
                YPos = 255
            Case 6
                XPos = 532
                YPos = 255
            Case 7
                XPos = 100
                YPos = 355
            Case 8
                XPos = 532
                YPos = 355
            Case 9
                XPos = 100
                YPos = 455
            Case 10
                XPos = 532
                YPos = 455
            Case 11
                XPos = 100
                YPos = 555
            Case 12
                XPos = 532
                YPos = 555
            Case 13
                XPos = 100
                YPos = 655
            Case 14
                XPos = 532
                YPos = 655
            Case 15
                XPos = 100
                YPos = 755
            Case 16
                XPos = 532
                YPos = 755
            Case 17
                XPos = 100
                YPos = 855
            Case 18
                XPos = 532
                YPos = 855
            Case 19
                XPos = 100
                YPos = 955
            Case 20
                XPos = 532
                YPos = 955
        End Select
        Dim out As New rPOS
        out.X = XPos
        out.Y = YPos
        Return out
    End Function

    ''' <summary>
    ''' Reads the text template named by the ZEBRA key in Conf.ini. For each requested set and each
    ''' grid row, it replaces every [FIELD] in the template with that product's column from
    ''' INVENTARIO and hands the result to Graba, one label at a time.
    ''' </summary>
    Private Sub btnZebra_Click(sender As Object, e As EventArgs) Handles btnZebra.Click
        Dim ruta_plantilla As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ZEBRA", "")
        Dim Linea As Integer
        ' Cancelled or non-numeric input gives 0 and ends the method before anything is read.
        Dim juegos As Integer = Val(InputBox("¿Número de juegos a imprimir?", "", 1))
        If juegos = 0 Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim c As New clsConexiones.clsConexiones()
        Dim cn As New SqlClient.SqlConnection
        Dim reader As New StreamReader(ruta_plantilla)
        Dim line As String = ""
        Dim Colector As ArrayList = New ArrayList()
        Dim PLANTILLA As String = ""
        ' The whole template is kept in PLANTILLA with CRLF line endings, so a single pass
        ' substitutes across the entire file.
        Do
            line = reader.ReadLine
            If line IsNot Nothing Then
                Colector.Add(line)
                PLANTILLA = PLANTILLA & line & vbCrLf
            End If
        Loop While line IsNot Nothing
        reader.Close()
        c.Conexion(cn)
        Dim dt As New DataTable
        Dim r As DataRow
        Dim i As Integer
        Dim Codigo As String
        Dim Linea_busc As String
        Dim re As String
        Dim term As String
        Dim fin As Boolean
        Dim coma As Boolean
        Dim Longitud As Long
        ' The Finally closes the connection even if a query or a field lookup throws. The
        ' exception still leaves the method, skipping the cursor reset and the success message.
        Try
        For Linea = 1 To juegos
            For i = 0 To grid.Rows.Count - 1
                Codigo = grid.Item(grid.Columns("CODIGO").Index, i).Value
                ' Quotes in the code are doubled so the value stays inside the SQL string literal.
                Linea_busc = "Select * from Inventario  Where Codigo='" & Replace(Codigo, "'", "''") & "'"
                dt = c.LeerSQL(Linea_busc, cn)
                ' The first row returned for the code is the one used for substitution.
                r = dt(0)
                term = ""
                re = ""
                Archivo = ""
                coma = False
                fin = False
                ' Text outside brackets is copied as is. From "[" to "]", characters go into term,
                ' brackets included; at "]" the brackets are trimmed off and the name is looked up
                ' in the row. Example: "Precio [PRECIO1]" with PRECIO1 = 1234.5 yields "Precio
                ' 1,234.50".
                For Longitud = 1 To Len(PLANTILLA)
                    re = Mid(PLANTILLA, Longitud, 1)
                    If re = "[" Then
                        coma = True
                        term = ""
                    ElseIf re = "]" Then
                        fin = True
                    ElseIf coma = False And fin = False Then
                        Archivo = Archivo & re
                    End If
                    If coma Then term = term & Mid(PLANTILLA, Longitud, 1)
                    If fin Then
                        coma = False
                        fin = False
                        term = Mid(term, 2)
                        term = Mid(term, 1, Len(term) - 1)
                        ' Any field whose name contains PRECIO is formatted with thousands
                        ' separators and two decimals; other fields are appended unformatted.
                        If InStr(term, "PRECIO") <> 0 Then
                            Archivo = Archivo & Format(r(term), "#,##0.00")
                        Else
                            Archivo = Archivo & r(term)
                        End If
                    End If
                Next
                Graba()
                Delay()
            Next
        Next
        Finally
        cn.Close()
        End Try
        Cursor = Cursors.Default
        MsgBox("Etiquetas enviadas con éxito a la impresora Zebra")
    End Sub
    ''' <summary>
    ''' Blocks the UI thread for one second after each label, before the next Graba deletes and
    ''' rewrites Label.txt.
    ''' </summary>
    Private Sub Delay()
        Threading.Thread.Sleep(1000)
    End Sub
    ''' <summary>
    ''' Replaces Label.txt in the application folder with the current Archivo and starts
    ''' Imprimir.exe. Because the old file is deleted first, opening it in append mode still leaves
    ''' only this label in the file.
    ''' </summary>
    Private Sub Graba()
        If File.Exists(AppPath() & "\Label.txt") Then Kill(AppPath() & "\Label.txt")
        Dim writer As System.IO.StreamWriter
        writer = My.Computer.FileSystem.OpenTextFileWriter(AppPath() & "\Label.txt", True)
        writer.WriteLine(Archivo)
        writer.Close()
        ' Process.Start returns without waiting for Imprimir.exe to finish.
        Process.Start("Imprimir.exe")
    End Sub
    Private Sub grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    ''' <summary>
    ''' F8 removes the current row from the grid only, since no SQL runs here. At least one row is
    ''' kept, and any error is ignored.
    ''' </summary>
    Private Sub grid_KeyDown(sender As Object, e As KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.F8 Then
            Try
                If grid.Rows.Count > 1 Then
                    grid.Rows.Remove(grid.CurrentRow)
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
#End Region


    Private Sub PrintDocument30_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument30.PrintPage

        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As String
        Dim UMedida As String
        Dim I As Integer
        Dim Y As Single = 25 'MEDIDA DE CADA RENGLON EN PIXEL
        Dim P1Font As Font = New Font("Arial Black", 28)
        Dim P2Font As Font = New Font("Microsoft Fast Draft", 10)
        Dim P2Font3 As Font = New Font("Microsoft Fast Draft", 8)
        Dim P2Font4 As Font = New Font("Microsoft Fast Draft", 7)
        I = Inicial - 1
        Dim q As New clsConexiones.clsConexiones()
        Dim dtPrecio As New DataTable
        Dim cn As New SqlClient.SqlConnection
        ' One connection is opened per page and closed on both exits from the loop.
        q.Conexion(cn)
        ' Print date shown on every label; the MMM month abbreviation follows the current culture.
        Dim FECHAIMP As String = Format(Date.Now, "dd/MMM/yy")

        Do While Renglon <= grid.Rows.Count - 1
            Codigo = Trim(grid.Item(grid.Columns("CODIGO").Index, Renglon).Value)
            Descripcion = grid.Item(grid.Columns("DESCRIPCION").Index, Renglon).Value
            dtPrecio = q.LeerSQL("SELECT PRECIO1, PRECIO2, UMEDIDA FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cn)
            ' If the code is no longer in INVENTARIO, the label is still printed, with an empty
            ' price.
            If dtPrecio.Rows.Count > 0 Then
                Precio = "$ " & Format(dtPrecio(0)(0), "#,##0.00")
                UMedida = CStr(dtPrecio(0)(2))
            Else
                Precio = ""
            End If

            ' Together these two lines turn every '/' in the code into '-' and leave each existing
            ' '-' as it is.
            Codigo = Replace(Codigo, "-", "/")
            Codigo = Replace(Codigo, "/", "-")

            I = I + 1

            Dim XYpos As rPOS = PosEtiqueta30(I)
            Dim XPos As Integer = XYpos.X
            Dim YPos As Integer = XYpos.Y

            ' The code and date sit 12 units above the slot position; the description is 10 below,
            ' and the price 25 below and shifted 20 to the right.
            e.Graphics.DrawString(Codigo, P2Font4, Brushes.Black, XPos - 5, YPos - 12)
            e.Graphics.DrawString(Descripcion, P2Font, Brushes.Black, XPos, YPos + 10)
            e.Graphics.DrawString(Precio, P1Font, Brushes.Black, XPos + 20, YPos + 25)
            e.Graphics.DrawString(FECHAIMP, P2Font4, Brushes.Black, XPos + 160, YPos - 12)
            Inicial = Inicial + 1
            Renglon = Renglon + 1

            ' A full page sets Inicial back to 1 for the next page; HasMorePages is true only
            ' while unprinted rows remain.
            If I = 30 Then
                Inicial = 1
                e.HasMorePages = Renglon <= grid.Rows.Count - 1
                cn.Close()
                Exit Sub

            End If

        Loop
        ' Reached when the grid runs out before slot 30; HasMorePages stays false, which ends the
        ' job.
        cn.Close()

    End Sub
End Class

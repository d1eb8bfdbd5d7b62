' Builds an Excel template from the INVENTARIO table. When the form loads, it reads one row to
' learn the table's column names, lists them in ListBox, and reselects the columns saved in
' ColumnasPlant.ini. On accept, it rewrites that ini with the current selection, queries the
' chosen columns and binds the result to gridTodos. The query returns either rows whose CODIGO is
' '0X0' or all rows ordered by CODIGO. ExportaExcel then copies the grid into a new visible
' workbook, keeping code-like columns as text.
Imports System.IO
Imports clsConexiones
Public Class frmPlantilla

    Private Sub frmPlantilla_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conx As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim Conn As SqlClient.SqlConnection
        Dim TodosDatos As DataTable = New DataTable
        Dim Columna As String
        Dim ARCHIVO, Entrada As String
        Dim IND As Integer

        Conn = New SqlClient.SqlConnection
        Conx.Conexion(Conn)

        ' TOP 1 returns at most one row; only the column set matters here, since the grid is bound
        ' just to list its column names.
        TodosDatos = Conx.LeerSQL("SELECT TOP 1 * FROM INVENTARIO", Conn)
        Conn.Close()
        'PARA TOMAR NUMERO DE COLUMNAS Y MANDAR A LA LISTA

        gridTodos.DataSource = TodosDatos
        gridTodos.Refresh()
        For ii As Integer = 0 To gridTodos.Columns.Count - 1
            Columna = gridTodos.Columns(ii).Name
            ListBox.Items.Add(Columna)
        Next

        ARCHIVO = AppPath() & "\ColumnasPlant.ini"
        IND = 1
        ' Keys COLUMNA1, COLUMNA2 and so on are read in order until one comes back empty, so a gap
        ' in the numbering ends the restore.
        Entrada = ObtenerDatosIni(ARCHIVO, "DATOS", "COLUMNA" & IND, "")
        Do While Len(Entrada) > 0
            ' FindString matches the first item that begins with the saved text, ignoring case, so
            ' a saved name can select a longer name that starts with it.
            If ListBox.FindString(Entrada) >= 0 Then ListBox.SelectedIndex = ListBox.FindString(Entrada)
            IND = IND + 1
            Entrada = ObtenerDatosIni(ARCHIVO, "DATOS", "COLUMNA" & IND, "")
        Loop


    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim ARCHIVO, COL As String
        Dim Conx As clsConexiones.clsConexiones
        Dim Conn As SqlClient.SqlConnection
        Dim FILA As Integer = 0
        Dim Num As Integer
        Dim TodosDatos As DataTable
        Dim sSQL As String

        ARCHIVO = AppPath() & "\ColumnasPlant.ini"
        ' Deleting the file first stops keys from a longer earlier selection from surviving. This
        ' happens even when the method then stops for an empty selection, which leaves no saved
        ' list.
        If File.Exists(ARCHIVO) Then File.Delete(ARCHIVO)

        Num = 0
        COL = ""
        ' With nothing selected COL becomes " * ", but Num stays 0, so the check below exits
        ' before any query runs.
        If ListBox.SelectedIndex = -1 Then
            COL = " * "
        Else
            For ii As Integer = 0 To ListBox.Items.Count - 1
                If ListBox.GetSelected(ii) Then
                    Num = Num + 1
                    COL = COL & ListBox.Items(ii).ToString & ","
                    FILA = FILA + 1
                    ' FILA starts at 1 for the first selected item, matching the COLUMNA1 key that
                    ' the load loop reads first.
                    EscribirDatosIni(ARCHIVO, "DATOS", "COLUMNA" & FILA, ListBox.Items(ii).ToString)
                End If
            Next
            ' Drops the trailing comma, e.g. "CODIGO,DESCRIPCION," becomes "CODIGO,DESCRIPCION".
            COL = Mid(COL, 1, Len(COL) - 1)
        End If

        If Num = 0 Then
            Mensaje.Mensaje("No has especificado los campos para generar la plantilla", "", True, False, True)
            ListBox.Focus()
            Exit Sub
        End If
        If chkIncluir.Checked = False Then
            ' Without chkIncluir, only rows with CODIGO '0X0' are fetched, so the sheet gets the
            ' headers plus any such rows.
            sSQL = "SELECT " & COL & " FROM INVENTARIO WHERE CODIGO='0X0'"
        Else
            sSQL = "SELECT " & COL & " FROM INVENTARIO ORDER BY CODIGO"
        End If

        Cursor = Cursors.WaitCursor

        Conx = New clsConexiones.clsConexiones
        TodosDatos = New DataTable
        Conn = New SqlClient.SqlConnection

        Conx.Conexion(Conn)
        TodosDatos = Conx.LeerSQL(sSQL, Conn)
        Conn.Close()

        gridTodos.DataSource = TodosDatos
        gridTodos.Refresh()

        ' These four columns are set to String in the grid; ExportaExcel also formats the same
        ' four names as text in the sheet.
        If ExisteColumna("CODIGO") = True Then
            gridTodos.Columns.Item("CODIGO").ValueType = Type.GetType("System.String")
        End If
        If ExisteColumna("CODIGO2") = True Then
            gridTodos.Columns.Item("CODIGO2").ValueType = Type.GetType("System.String")
        End If
        If ExisteColumna("CLAVEPRODSERV") = True Then
            gridTodos.Columns.Item("CLAVEPRODSERV").ValueType = Type.GetType("System.String")
        End If
        If ExisteColumna("CLAVEUNIDAD") = True Then
            gridTodos.Columns.Item("CLAVEUNIDAD").ValueType = Type.GetType("System.String")
        End If
        ExportaExcel()
        Cursor = Cursors.Default
    End Sub

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        ' The collection's name indexer returns Nothing when no column has that name.
        If gridTodos.Columns.Item(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Turns a 1-based column number into Excel letters. For example, 28 gives DameColumna(27 \ 26
    ''' = 1) = "A" plus Chr(65 + 27 Mod 26) = "B", so "AB". For 52 it gives "A" plus Chr(65 + 25) =
    ''' "Z", so "AZ". Numbers below 1 match no case and return Nothing.
    ''' </summary>
    Private Function DameColumna(ByVal Columna As Integer) As String
        Dim Letra As String

        Select Case Columna
            Case 1
                Letra = "A"
            Case 2
                Letra = "B"
            Case 3
                Letra = "C"
            Case 4
                Letra = "D"
            Case 5
                Letra = "E"
            Case 6
                Letra = "F"
            Case 7
                Letra = "G"
            Case 8
                Letra = "H"
            Case 9
                Letra = "I"
            Case 10
                Letra = "J"
            Case 11
                Letra = "K"
            Case 12
                Letra = "L"
            Case 13
                Letra = "M"
            Case 14
                Letra = "N"
            Case 15
                Letra = "O"
            Case 16
                Letra = "P"
            Case 17
                Letra = "Q"
            Case 18
                Letra = "R"
            Case 19
                Letra = "S"
            Case 20
                Letra = "T"
            Case 21
                Letra = "U"
            Case 22
                Letra = "V"
            Case 23
                Letra = "W"
            Case 24
                Letra = "X"
            Case 25
                Letra = "Y"
            Case 26
                Letra = "Z"
            Case Is > 26
                Letra = DameColumna((Columna - 1) \ 26) & Chr(65 + (Columna - 1) Mod 26)
        End Select

        Return Letra
    End Function


    Private Sub ExportaExcel()
        Dim ds As DataSet = New DataSet
        ds.Tables.Add()

        Dim dt As DataTable
        'CREAMOS COLUMNAS
        For colaux As Integer = 0 To gridTodos.ColumnCount - 1
            ' Columns added by name alone default to String in a DataTable, so each copied cell
            ' value is stored as text.
            ds.Tables(0).Columns.Add(gridTodos.Columns(colaux).HeaderText)
        Next
        Dim fila As DataRow
        For faux As Integer = 0 To gridTodos.RowCount - 1
            fila = ds.Tables(0).NewRow()
            For colaux As Integer = 0 To gridTodos.Columns.Count - 1
                fila.Item(colaux) = gridTodos.Rows(faux).Cells(colaux).Value
            Next
            ds.Tables(0).Rows.Add(fila)
        Next

        Dim exApp As New Microsoft.Office.Interop.Excel.Application
        Dim exLibro As Microsoft.Office.Interop.Excel.Workbook = exApp.Workbooks.Add()
        Dim exHoja As Microsoft.Office.Interop.Excel.Worksheet = exLibro.ActiveSheet()
        exHoja.Name = "Hoja1"

        dt = ds.Tables(0)
        Dim cellRowIndex As Integer = 0
        Dim cellColumnIndex As Integer = 0

        For Each column As DataColumn In dt.Columns
            cellColumnIndex += 1
            ' Headers go in row 1, so the data loop below writes each record one row lower
            ' (cellRowIndex + 1).
            exApp.Cells(1, cellColumnIndex) = column.ColumnName
            If column.ColumnName = "CODIGO" Or column.ColumnName = "CODIGO2" Or column.ColumnName = "CLAVEPRODSERV" Or column.ColumnName = "CLAVEUNIDAD" Then
                Dim letraC As String = DameColumna(cellColumnIndex)
                ' The whole column is given the "@" text format before any data is written, so
                ' codes keep leading zeros and are not turned into numbers.
                exApp.Columns(letraC & ":" & letraC).Select()
                exApp.Selection.NumberFormat = "@"
            End If
        Next

        For Each row As DataRow In dt.Rows
            cellRowIndex += 1
            cellColumnIndex = 0
            For Each column As DataColumn In dt.Columns
                cellColumnIndex += 1
                exApp.Cells(cellRowIndex + 1, cellColumnIndex) = row(column.ColumnName)
            Next
        Next
        exHoja.Columns.AutoFit()
        ' The workbook is left open and shown, not saved, so the user decides where to keep it.
        exApp.Visible = True
    End Sub

End Class

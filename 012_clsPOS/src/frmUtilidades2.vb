Imports System.Data.SqlClient
Public Class frmUtilidades2

    ''' <summary>
    ''' Purchase document whose lines are loaded; Load puts it into the query's WHERE clause, so it
    ''' must be set before the form is shown.
    ''' </summary>
    Public IDCompra As Long

    ''' <summary>
    ''' Assigned on each EditingControlShowing, so its KeyPress handler follows whichever cell is
    ''' being edited.
    ''' </summary>
    Dim WithEvents cellTextBox As DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' Tells whether the grid has a column of that name; the optional price levels 2 to 4 exist
    ''' only when the load query selected them.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If grid.Columns.Item(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub frmUtilidades2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Number of price levels to work with, from Conf.ini, defaulting to 1; any value other
        ' than 2, 3 or 4 gives only level 1.
        Dim Hasta As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "HASTAPRECIO", 1)

        grid.RowsDefaultCellStyle.BackColor = Color.White
        Dim valor As Long
        valor = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORGRID", -984833)
        grid.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(valor)

        ' Setting the index raises cboPrecio_SelectedIndexChanged, which writes Hasta back to
        ' Conf.ini, so the combo items must be listed in level order 1 to 4.
        cboPrecio.SelectedIndex = Hasta - 1

        Dim cFunciones As New clsConexiones.clsConexiones
        Dim rdoConexion As New SqlClient.SqlConnection
        cFunciones.Conexion(rdoConexion)
        Dim Table As New DataTable
        Dim Sql As String = ""

        ' The bracketed aliases become the grid column names that every other method uses, such as
        ' "%UTIL1" and "COSTO".
        Sql = "SELECT        TOP (100) PERCENT dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.ULT_COSTO AS COSTO ,dbo.INVENTARIO.UTIL1 AS [%UTIL1],  dbo.INVENTARIO.PRECIO1 "

        ' Levels are cumulative: Hasta = 3 selects the %UTIL2/PRECIO2 pair and the %UTIL3/PRECIO3
        ' pair, always next to level 1.
        If Hasta = 2 Then
            Sql += ",dbo.INVENTARIO.UTIL2 AS [%UTIL2],  dbo.INVENTARIO.PRECIO2"
        ElseIf Hasta = 3 Then
            Sql += ",dbo.INVENTARIO.UTIL2 AS [%UTIL2],  dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.UTIL3 AS [%UTIL3],  dbo.INVENTARIO.PRECIO3"
        ElseIf Hasta = 4 Then
            Sql += ",dbo.INVENTARIO.UTIL2 AS [%UTIL2],  dbo.INVENTARIO.PRECIO2, dbo.INVENTARIO.UTIL3 AS [%UTIL3],  dbo.INVENTARIO.PRECIO3, dbo.INVENTARIO.UTIL4 AS [%UTIL4],  dbo.INVENTARIO.PRECIO4"
        End If

        ' One row per purchase line, in line order, so an item bought on two lines of the same
        ' purchase shows twice.
        Sql += " FROM   dbo.INVENTARIO INNER JOIN  dbo.COMPRAS_PART ON dbo.INVENTARIO.CODIGO = dbo.COMPRAS_PART.CODIGO  WHERE dbo.COMPRAS_PART.IDDOCTO = " & IDCompra & " ORDER BY dbo.COMPRAS_PART.ID"

        ' The Finally closes the connection even when LeerSQL throws; the exception still leaves
        ' Load.
        Try
            Table = cFunciones.LeerSQL(Sql, rdoConexion)
        Finally
            rdoConexion.Close()
        End Try

        ' Binding builds the columns automatically from the DataTable, so the column names below
        ' exist only after this step.
        grid.DataSource = Table

        grid.Refresh()

        grid.Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns("PRECIO1").DefaultCellStyle.Format = "#,##0.00"
        grid.Columns("PRECIO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Shrinks the column to 60% of its auto width, for example 100 becomes 60.
        grid.Columns.Item("%UTIL1").Width = grid.Columns.Item("%UTIL1").Width * 0.6
        grid.Columns.Item("%UTIL1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        grid.Columns.Item("PRECIO1").Width = grid.Columns.Item("PRECIO1").Width * 0.6

        ' Calcular converts this text to Integer on every row, so it must hold a whole number.
        txtRedondear.Texto = "1"

        If ExisteColumna("PRECIO2") Then
            grid.Columns("PRECIO2").DefaultCellStyle.Format = "#,##0.00"
            grid.Columns("PRECIO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("%UTIL2").Width = grid.Columns.Item("%UTIL2").Width * 0.6
            grid.Columns.Item("%UTIL2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("PRECIO2").Width = grid.Columns.Item("PRECIO2").Width * 0.6
        End If

        If ExisteColumna("PRECIO3") Then
            grid.Columns("PRECIO3").DefaultCellStyle.Format = "#,##0.00"
            grid.Columns("PRECIO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("%UTIL3").Width = grid.Columns.Item("%UTIL3").Width * 0.6
            grid.Columns.Item("%UTIL3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("PRECIO3").Width = grid.Columns.Item("PRECIO3").Width * 0.6
        End If

        If ExisteColumna("PRECIO4") Then
            grid.Columns("PRECIO4").DefaultCellStyle.Format = "#,##0.00"
            grid.Columns("PRECIO4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("%UTIL4").Width = grid.Columns.Item("%UTIL4").Width * 0.6
            grid.Columns.Item("%UTIL4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grid.Columns.Item("PRECIO4").Width = grid.Columns.Item("PRECIO4").Width * 0.6
        End If

        With grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(valor)
            ' The description gets twice its auto width to offset the narrowed numeric columns.
            .Columns.Item("DESCRIPCION").Width = .Columns.Item("DESCRIPCION").Width * 2
        End With

    End Sub

    Private Sub btnCalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalcular.Click
        Calcular()
    End Sub

    ''' <summary>
    ''' For each row and each loaded level, price = cost × (1 + util/100), rounded to one decimal;
    ''' for example, cost 12.34 with util 15 gives 14.191, which becomes 14.2. Only grid cells
    ''' change; nothing is saved until Aceptar.
    ''' </summary>
    Private Sub Calcular()
        For I As Integer = 0 To grid.Rows.Count - 1
            Dim Redondeo As Integer = txtRedondear.Texto
            ' Implicit conversion of the cell value, so an empty (DBNull) cost or utility throws
            ' here.
            Dim cost As Double = grid.Item("COSTO", I).Value

            Dim util As Double = grid.Item("%UTIL1", I).Value
            Dim Pre1 As Double = cost * (1 + util / 100)
            Pre1 = Math.Round(Pre1, 1)

            grid.Item("PRECIO1", I).Value = Pre1

            ' The same formula is applied to each optional level, reusing the row's cost.
            If ExisteColumna("PRECIO2") Then
                util = grid.Item("%UTIL2", I).Value
                Pre1 = cost * (1 + util / 100)
                Pre1 = Math.Round(Pre1, 1)
                grid.Item("PRECIO2", I).Value = Pre1
            End If

            If ExisteColumna("PRECIO3") Then
                util = grid.Item("%UTIL3", I).Value
                Pre1 = cost * (1 + util / 100)
                Pre1 = Math.Round(Pre1, 1)
                grid.Item("PRECIO3", I).Value = Pre1
            End If
            If ExisteColumna("PRECIO4") Then
                util = grid.Item("%UTIL4", I).Value
                Pre1 = cost * (1 + util / 100)
                Pre1 = Math.Round(Pre1, 1)
                grid.Item("PRECIO4", I).Value = Pre1
            End If


        Next
    End Sub

    ''' <summary>
    ''' After a save, btnAceptar is disabled and every edit is refused; otherwise only the price and
    ''' utility columns accept edits, so code, description and cost stay read-only.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit

        If btnAceptar.Enabled = False Then
            e.Cancel = True
            Exit Sub
        End If

        Dim NombreCell As String = grid.Columns.Item(e.ColumnIndex).Name
        If NombreCell <> "PRECIO1" And NombreCell <> "%UTIL1" And NombreCell <> "PRECIO2" And NombreCell <> "%UTIL2" And NombreCell <> "PRECIO3" And NombreCell <> "%UTIL3" And NombreCell <> "PRECIO4" And NombreCell <> "%UTIL4" Then
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As _
  KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim b As Char
        b = e.KeyChar

        ' An apostrophe typed in the cell is turned into a hyphen.
        If b = "'" Then
            e.KeyChar = "-"
        End If
    End Sub

    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grid.EditingControlShowing


        Dim validar As TextBox = CType(e.Control, TextBox)
        ' The grid reuses its editing control, so removing the handler first keeps a single
        ' attachment instead of one more per edit.
        RemoveHandler validar.KeyPress, AddressOf validar_Keypress
        AddHandler validar.KeyPress, AddressOf validar_Keypress

        cellTextBox = (TryCast(e.Control, DataGridViewTextBoxEditingControl))

        'Sets the Textbox's font to size 10, bold, with red background, to make it stand out for editing
        Dim midata As TextBox = CType(e.Control, TextBox)
        With e.CellStyle
            ' Static keeps one bold font per form instance, created on the first edit and reused
            ' afterwards; its family comes from that first cell.
            Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace and a single decimal point; the point is refused when the text
    ''' already has one, so "12.5" cannot take another. Minus signs and letters are refused.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Columna As Integer = grid.CurrentCell.ColumnIndex
        Dim car As Char = e.KeyChar
        Dim caja As TextBox = CType(sender, TextBox)

        If Char.IsNumber(car) Or car = ChrW(Keys.Back) Or (car = "." And Not caja.Text.Contains(".")) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Saves the grid with one UPDATE per row, writing every loaded price and utility level,
    ''' clearing SINCRONIZADO and logging the item code through CrearBitacora.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim cFunciones As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        cFunciones.Conexion(cn)
        Dim Sql As String
        Try
        ' Rows are updated one by one with no transaction; if a row fails, earlier rows stay
        ' saved, the Finally closes the connection, the exception skips the success message and
        ' both buttons stay enabled.
        For i As Integer = 0 To grid.Rows.Count - 1
            ' Val reads the cell, and the "R" format with the invariant culture always writes a
            ' period as the decimal separator, so 14.2 becomes "14.2" whatever the machine's
            ' locale.
            Sql = "UPDATE INVENTARIO SET PRECIO1=" & Val(grid.Item("PRECIO1", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture) & ",  UTIL1 =" & Val(grid.Item("%UTIL1", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)

            If ExisteColumna("PRECIO2") Then
                Sql += ", PRECIO2=" & Val(grid.Item("PRECIO2", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture) & ",  UTIL2 =" & Val(grid.Item("%UTIL2", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            End If

            If ExisteColumna("PRECIO3") Then
                Sql += ", PRECIO3=" & Val(grid.Item("PRECIO3", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture) & ",  UTIL3 =" & Val(grid.Item("%UTIL3", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            End If
            If ExisteColumna("PRECIO4") Then
                Sql += ", PRECIO4=" & Val(grid.Item("PRECIO4", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture) & ",  UTIL4 =" & Val(grid.Item("%UTIL4", i).Value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            End If

            ' Appending "" turns a null code into an empty string, and doubling the quotes lets
            ' the code sit inside the SQL literal.
            Sql += ", SINCRONIZADO=0 WHERE CODIGO ='" & Replace(grid.Item("CODIGO", i).Value & "", "'", "''") & "'"
            cFunciones.EjecutaSQL(Sql, cn)
            cFunciones.CrearBitacora(grid.Item("CODIGO", i).Value)


        Next
        Finally
            cn.Close()
        End Try

        Mensaje.Mensaje("Actualización realizada con éxito", "", True, False, True)
        ' Disabling Aceptar also locks the grid through Grid_CellBeginEdit, so a saved form cannot
        ' be edited and saved again.
        btnAceptar.Enabled = False
        btnCalcular.Enabled = False

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        ' Stores the level count from 1 to 4 for the next time the form opens; the grid already
        ' loaded keeps its columns.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "HASTAPRECIO", cboPrecio.SelectedIndex + 1)
    End Sub
End Class

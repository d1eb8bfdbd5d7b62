' A lookup dialog that lists rows of VISTA_PROVEEDORES, filtered on one column with a chosen match
' rule, and returns the CLAVE of the picked row. On load, the column combo is filled from the
' view's own column names. Filtrar (run by btnMostrar or txtFiltro's Avanza event) loads every
' matching row into dt and works out the page count. Only the page range ini..fin is shown, and
' changing the page combo recomputes that range. Column widths are kept in AYUDA_PROVEEDORES.ini
' beside the executable, saved when a width changes and read back after each filter.
Imports clsCrearTablas
Public Class frmAyudaProveedores
    ''' <summary>
    ''' Holds the CLAVE value of the chosen row, and is meaningful only when Ok is True.
    ''' </summary>
    Public Clave As String

    ''' <summary>
    ''' Regresa sets this to True just before closing, so a caller can tell a selection apart from a
    ''' plain close.
    ''' </summary>
    Public Ok As Boolean = False

    Private PFiltro As Boolean 'Esta variable determina si se puede filtrar por pagina o No

    Dim BindingSource1 As New BindingSource

    ''' <summary>
    ''' ini and fin are zero-based row indexes into dt, and both ends of the range are inclusive.
    ''' </summary>
    Private ini As Integer
    Private fin As Integer
    Private VistaDefault As Integer 'Cuantos registros por pagina
    Private TotalPaginas As Integer 'Total de páginas 
    ''' <summary>
    ''' Holds all rows from the last Filtrar, and every page is cut from it.
    ''' </summary>
    Private dt As DataTable
    Private Sub paginar()
        ' Passes the whole table and the current inclusive range, then shows whatever the helper
        ' returns.
        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)
    End Sub
    Private Sub cambiar_pagina()
        ' Page 1 skips the multiplication and just takes rows 0 to VistaDefault - 1.
        ini = 0 : fin = 0
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' Page N starts from (N - 1) * VistaDefault. For page 2 at 100 per page, ini = 100
            ' and fin = 199.
            ini = ((Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault)
            fin = ini + VistaDefault - 1
        End If
        ' Clamps the last page to the table's end: with 250 rows at 100 per page, page 3 gives ini
        ' 200 and fin 299, which becomes 249.
        If fin >= dt.Rows.Count Then
            fin = dt.Rows.Count - 1
        End If
    End Sub
    Private Sub frmCatalogoClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The column list must exist before a filter can run, because Filtrar reads
        ' cboFiltrarX.Text.
        LlenadoFiltroX()
        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList
        With cboCondicion
            .Items.Clear()
            .Items.Add("Que comience con")
            .Items.Add("Que contenga")
            .Items.Add("Que sea igual")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Index 1 makes "Que contenga" (contains) the default match rule.
            .SelectedIndex = 1
        End With
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
    End Sub

    Private Sub LlenadoFiltroX()
        Dim Cnn As New SqlClient.SqlConnection
        Dim CnnN As New clsConexiones.clsConexiones
        ' If no connection can be made, the column combo stays empty.
        If CnnN.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dim Cmd As New SqlClient.SqlCommand
        Dim Da As SqlClient.SqlDataAdapter
        Dim Ds As New DataSet
        Dim Columnas As Integer
        ' The whole view is read here only to learn its column names.
        Dim Query As String = "Select * From VISTA_PROVEEDORES"

        Cmd.Connection = Cnn
        Cmd.CommandType = CommandType.Text
        Cmd.CommandText = Query
        Da = New SqlClient.SqlDataAdapter(Cmd)
        Da.Fill(Ds, "Employee")

        cboFiltrarX.Items.Clear()

        For Columnas = 0 To Ds.Tables(0).Columns.Count - 1
            cboFiltrarX.Items.Add(Ds.Tables(0).Columns(Columnas).ColumnName)
        Next
        With cboFiltrarX
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = 0
        End With

        Cnn.Close()
    End Sub
    Private Sub frmCatalogo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps 180 pixels of height for the filter controls around the grid.
        Grid.Width = Me.Width - 20
        Grid.Height = Me.Height - 180
        btnCerrar.Left = Me.Width - btnCerrar.Width - 20
    End Sub
    Private Sub Filtrar()
        Me.Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True

        dt = New DataTable

        Dim Cnn As New SqlClient.SqlConnection
        Dim CnnN As New clsConexiones.clsConexiones
        If CnnN.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dim Cmd As New SqlClient.SqlCommand
        Dim Da As SqlClient.SqlDataAdapter
        Dim Query As String
        Dim Campo As String


        Campo = cboFiltrarX.Text
        ' Wraps the chosen column name in brackets and doubles any "]" inside it, because the name
        ' is joined into the SQL text as an identifier.
        Campo = "[" & Campo.Replace("]", "]]") & "]"

        ' Index 0 is starts-with and index 1 is contains; the typed text always goes in through
        ' the @Cod parameter.
        Select Case cboCondicion.SelectedIndex
            Case 0
                Query = "Select * from VISTA_PROVEEDORES where " & Campo & " LIKE @Cod + '%'"
            Case 1
                Query = "Select * from VISTA_PROVEEDORES where " & Campo & " LIKE '%' + @Cod + '%'"
            Case 2
                Query = "Select * from VISTA_PROVEEDORES where " & Campo & " = " & " + @Cod"

        End Select

        Try
        Cmd = New SqlClient.SqlCommand(Query, Cnn)
        Cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
        Cmd.Parameters("@Cod").Value = txtFiltro.Texto

        Da = New SqlClient.SqlDataAdapter(Cmd)
        Da.Fill(dt)

        txtTotal.Text = dt.Rows.Count


        'Primero se traen todos los registros segun los filtros
        'Paginación
        Dim DPag As Double
        ' The page size is read from the txtRegistros box on every filter.
        VistaDefault = txtRegistros.Text

        'con residuo?
        If dt.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = dt.Rows.Count / VistaDefault
        Else
            ' Assigning a Double to an Integer rounds to the nearest even number, so 250 rows at
            ' 100 per page gives 2.5, which becomes 2.
            DPag = dt.Rows.Count / VistaDefault
            TotalPaginas = DPag
        End If
        ' Makes up for rounding down: 2 * 100 < 250 raises the count to 3, while 350 rows round to
        ' 4 and stay 4.
        If TotalPaginas * VistaDefault < dt.Rows.Count Then TotalPaginas = TotalPaginas + 1

        cbxPaginas.Items.Clear()

        ' Stops cbxPaginas_SelectedIndexChanged from paging while the list is being rebuilt.
        PFiltro = False
        For i = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(i + 1)
        Next

        ' Page 1 is selected while PFiltro is still False, so the first page is set and shown
        ' directly below.
        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
        PFiltro = True
        'Primera paginación, se ocupa la primera pagina, en la funcion de CambiarPagina todo lo hace dinamico
        ini = 0 : fin = VistaDefault - 1

        paginar()

        BindingSource1.DataSource = dt
        Finally
            Cnn.Close()
            Me.Cursor = Cursors.Default
        End Try
        Dim anchoGrid As Integer
        Dim Campos As String
        For Colum As Integer = 0 To Grid.Columns.Count - 1
            Campos = Grid.Columns(Colum).Name
            ' "-1" is the default passed when no width is stored for this column name, and in that
            ' case the grid's own width is left unchanged.
            anchoGrid = Val(ObtenerDatosIni(AppPath() & "\AYUDA_PROVEEDORES.ini", "DATOS", Campos, "-1"))
            If anchoGrid <> -1 Then Grid.Columns(Colum).Width = anchoGrid

            ' Text, date, Boolean and whole-number columns keep their own look. Every other type,
            ' such as decimals, gets two decimals, thousands separators and right alignment.
            If Grid.Columns(Colum).ValueType = Type.GetType("System.String") Then

            ElseIf Grid.Columns(Colum).ValueType = Type.GetType("System.DateTime") Then
                Grid.Columns(Colum).DefaultCellStyle.Format = "dd/MMM/yy"
            ElseIf Grid.Columns(Colum).ValueType = Type.GetType("System.Boolean") Then

            ElseIf dt.Columns(Colum).DataType = Type.GetType("System.Int32") Then
            ElseIf dt.Columns(Colum).DataType = Type.GetType("System.Int64") Then

            Else
                Grid.Columns(Colum).DefaultCellStyle.Format = "#,##0.00"
                Grid.Columns(Colum).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next

    End Sub
    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        ' Ignores the page changes caused by Filtrar while it refills the page list.
        If PFiltro = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call cambiar_pagina()
        Call paginar()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Regresa()
        Try
            ' If there is no current row, or no CLAVE column exists, the exception is swallowed.
            ' The form then stays open and Ok stays False.
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Clave = Grid.Item(Grid.Columns.Item("CLAVE").Index, Grid.CurrentRow.Index).Value
            Ok = True
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresa()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Regresa()
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Also fires when Filtrar applies stored widths, which writes the same value back to the
        ' file.
        EscribirDatosIni(AppPath() & "\AYUDA_PROVEEDORES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub
    ''' <summary>
    ''' Gives the folder used for the width file, so settings are stored per install.
    ''' </summary>
    Public Function AppPath() As String
        'obtiene la ruta del ejecutable
        Dim tmp As String = Reflection.Assembly.GetExecutingAssembly().Location
        ' The folder of the file, so "dir\app.exe" becomes "dir".
        Return System.IO.Path.GetDirectoryName(tmp)
    End Function

    Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim Ini As New ClsIni
        Dim Valor As String

        Ini.FileName = Archivo
        ' Passes ValorDeft through to ClsIni as the fallback value.
        Valor = Ini.GetString(Seccion, Campo, ValorDeft)
        Ini = Nothing

        Return Valor

    End Function
    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim Ini As New ClsIni

        Ini.FileName = Archivo
        Ini.WriteString(Seccion, Campo, Valor)
        Ini = Nothing
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turns itself off first so it acts only once per enable, then moves focus to the filter
        ' box.
        Timer1.Enabled = False
        txtFiltro.Enfoca()
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from moving down a row, so the row that is
            ' read is the one highlighted.
            e.Handled = True
            If Grid.CurrentRow IsNot Nothing Then Clave = Grid.Item(Grid.Columns.Item("CLAVE").Index, Grid.CurrentRow.Index).Value
            Regresa()
        End If
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Filtrar()
    End Sub

    Private Sub txtFiltro_Avanza() Handles txtFiltro.Avanza
        Filtrar()
    End Sub
    Private Sub txtFiltro_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFiltro.KeyPush
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            ' The Down arrow moves from the filter box into the results, but only when there are
            ' rows to move to.
            If Grid.Rows.Count > 0 Then Grid.Focus()
        End If
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Dim frm As New Global.clsProveedores.frmProveedores
        ' Opens the supplier form without waiting for it. New records appear here only after the
        ' next Filtrar.
        frm.Show()
        frm = Nothing
    End Sub
End Class

''' <summary>
''' A lookup dialog that lists rows of the VISTA_CLIENTES view, filters them on any of its columns
''' with a starts-with, contains or equals condition, and shows the result a page at a time. Load
''' reads the page size from Conf.ini and fills the column and condition lists. Filtrar queries into
''' the shared DataTable dt, builds the page list and shows the first page, and later page choices
''' recompute ini and fin and redraw through paginar. Choosing a row by Enter, double-click or
''' Aceptar stores its CLAVE value in Clave and sets Ok before closing, so the caller reads both
''' afterwards.
''' </summary>
Public Class frmAyudaClientes
    ''' <summary>
    ''' Value of the CLAVE column of the chosen row, meaningful only when Ok is True.
    ''' </summary>
    Public Clave As String
    Public Ok As Boolean = False
    ''' <summary>
    ''' False while Filtrar refills the page list, so the selection change it causes does not page
    ''' with old bounds.
    ''' </summary>
    Private PFiltro As Boolean
    Private BindingSource1 As New BindingSource()
    ''' <summary>
    ''' Inclusive row indexes in dt of the first and last row of the page shown.
    ''' </summary>
    Private ini, fin As Integer
    ''' <summary>
    ''' Rows per page, taken from txtRegistros in Filtrar.
    ''' </summary>
    Private VistaDefault As Integer
    Private TotalPaginas As Integer
    Private dt As DataTable
    Private meColor As Color
    ''' <summary>
    ''' Hands dt and the inclusive bounds to PaginarDGV and binds whatever it returns; dt must have
    ''' been filled by Filtrar first.
    ''' </summary>
    Private Sub paginar()
        Grid.DataSource = PaginarDGV.paginarDataDridView(dt, ini, fin)
    End Sub
    ''' <summary>
    ''' Turns the selected page number into the ini and fin bounds used by paginar.
    ''' </summary>
    Private Sub cambiar_pagina()
        ini = 0
        fin = 0
        If (cbxPaginas.Text = "1") Then
            fin = (VistaDefault - 1)
        Else
            ' With 100 rows per page, page 2 gives ini 100 and fin 199, and page 3 gives ini 200
            ' and fin 299.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If
        ' The bound is cut back to the last row index when fin reaches the row count.
        If (fin >= dt.Rows.Count) Then
            ' With 250 rows and 100 per page, page 3 gets fin 249 instead of 299.
            fin = (dt.Rows.Count - 1)
        End If
    End Sub
    ''' <summary>
    ''' Runs the unfiltered view query only to read its column names into cboFiltrarX, then selects
    ''' the first one; if no connection opens, the list is left as it was.
    ''' </summary>
    Private Sub LlenadoFiltroX()
        Dim cn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        If Not cls.Conexion(cn) Then
            Exit Sub
        End If
        Dim SC As New System.Data.SqlClient.SqlCommand
        Dim sDA As System.Data.SqlClient.SqlDataAdapter
        Dim DS As New DataSet
        Dim cad As String = "Select * From VISTA_CLIENTES"
        SC.Connection = cn
        SC.CommandType = CommandType.Text
        SC.CommandText = cad
        sDA = New System.Data.SqlClient.SqlDataAdapter(SC)
        ' Only Tables(0) is read below, so the table name given here has no other use.
        sDA.Fill(DS, "Employee")
        cboFiltrarX.Items.Clear()
        Dim i As Integer
        For i = 0 To DS.Tables(0).Columns.Count - 1
            cboFiltrarX.Items.Add(DS.Tables(0).Columns(i).ColumnName)
        Next i
        With cboFiltrarX
            .DropDownStyle = ComboBoxStyle.DropDownList
            .SelectedIndex = 0
        End With
        cn.Close()
    End Sub
    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        'Realiza el corte de datos
        If Not PFiltro Then Exit Sub
        Cursor = Cursors.WaitCursor
        cambiar_pagina()
        paginar()
        Cursor = Cursors.Default
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
    ''' <summary>
    ''' Reads CLAVE from the current row, sets Ok and closes; if any step throws, the dialog stays
    ''' open and Ok is left as it was.
    ''' </summary>
    Private Sub Regresa()
        Try
            If (Grid.CurrentRow.Index < 0) Then Exit Sub
            Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value
            Ok = True
            Close()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresa()
    End Sub
    Private Sub Grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.DoubleClick
        Regresa()
    End Sub
    Private Sub frmAyudaClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Val turns the setting into a number, giving 500 when the key is not in the file.
        Dim Reg As Long = Val(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "REGISTROS", "500"))
        txtRegistros.Text = Reg
        LlenadoFiltroX()
        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList
        With cboCondicion
            .Items.Clear()
            .Items.Add("Que comience con")
            .Items.Add("Que contenga")
            .Items.Add("Que sea igual")
            .DropDownStyle = ComboBoxStyle.DropDownList
            ' Starts on the contains condition.
            .SelectedIndex = 1
        End With
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
    End Sub
    Private Sub frmAyudaClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the grid and the close button a fixed distance from the form edges as it resizes.
        Grid.Width = Me.Width - 20
        Grid.Height = Me.Height - 180
        btnCerrar.Left = Me.Width - btnCerrar.Width - 20
        txtFiltro.Enfoca()
    End Sub
    Private Sub txtFiltro_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFiltro.BackColor = meColor
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Acts once: the timer turns itself off before giving focus to the filter box.
        Timer1.Enabled = False
        txtFiltro.Enfoca()
    End Sub
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If Grid.CurrentRow IsNot Nothing Then
                Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value
            End If
            Regresa()
        End If
    End Sub
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Filtrar()
    End Sub
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' The width is stored under the column name, which Filtrar reads back to restore it.
        EscribirDatosIni(AppPath() + "\AYUDA_CLIENTES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub
    Public Function AppPath() As String
        Dim Ruta As String = ""
        Ruta = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' The file name is dropped, so "...\bin\app.exe" becomes "...\bin".
        AppPath = System.IO.Path.GetDirectoryName(Ruta)
    End Function
    Public Function ObtenerDatosIni(Archivo As String, Seccion As String, Campo As String, ValorDeft As String) As String
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ObtenerDatosIni = ini.GetString(Seccion, Campo, ValorDeft)
        ini = Nothing
    End Function
    Public Sub EscribirDatosIni(Archivo As String, Seccion As String, Campo As String, Valor As String)
        Dim ini As New ClsIni
        ini.FileName = Archivo
        ini.WriteString(Seccion, Campo, Valor)
        ini = Nothing
    End Sub
    Private Sub txtFiltro_Avanza() Handles txtFiltro.Avanza
        Filtrar()
    End Sub
    Private Sub txtFiltro_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFiltro.KeyPush
        ' Down arrow moves from the filter box into the grid, but only when there are rows to land
        ' on.
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            If Grid.Rows.Count > 0 Then Grid.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Queries the view with the chosen column, condition and text, fills dt, works out the page
    ''' count, shows the first page and restores saved widths and formats per column.
    ''' </summary>
    Private Sub Filtrar()
        Dim ancho As Integer
        Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True
        Dim cn As New SqlClient.SqlConnection
        Try
            dt = New DataTable()
            Dim cls As New clsConexiones.clsConexiones
            Dim cadsql As String
            If Not cls.Conexion(cn) Then Exit Sub
            Dim SC As System.Data.SqlClient.SqlCommand
            Dim sDA As System.Data.SqlClient.SqlDataAdapter
            ' The column name goes into the SQL text inside brackets with any ] doubled; the
            ' filter text itself travels as the @Cod parameter.
            Dim Campo As String = "[" & cboFiltrarX.Text.Replace("]", "]]") & "]"
            If cboCondicion.SelectedIndex = 0 Then
                ' Starts-with puts % only after the value; contains puts it on both sides.
                cadsql = "Select * from VISTA_CLIENTES where " & Campo & " LIKE @Cod + '%'"
            ElseIf cboCondicion.SelectedIndex = 1 Then
                cadsql = "Select * from VISTA_CLIENTES where " & Campo & " LIKE '%' + @Cod + '%'"

            ElseIf cboCondicion.SelectedIndex = 2 Then
                cadsql = "Select * from VISTA_CLIENTES where " & Campo & " =  + @Cod"
            End If
            SC = New SqlClient.SqlCommand(cadsql, cn)
            SC.Parameters.Add("@Cod", SqlDbType.VarChar)
            SC.Parameters("@Cod").Value = txtFiltro.Texto
            sDA = New SqlClient.SqlDataAdapter(SC)
            sDA.Fill(dt)
            'Pinta el Total 
            txtTotal.Text = dt.Rows.Count
            VistaDefault = txtRegistros.Text
            ' The page count is rows divided by page size, rounded up.
            If dt.Rows.Count Mod VistaDefault = 0 Then
                TotalPaginas = dt.Rows.Count / VistaDefault
            Else
                Dim resulmax As Double
                resulmax = dt.Rows.Count / VistaDefault
                TotalPaginas = resulmax
            End If
            ' Assigning the Double to an Integer rounds to nearest, so 250 rows at 100 per page
            ' gives 2 and this adds the third page, while 260 rows already gives 3 and nothing is
            ' added.
            If ((TotalPaginas * VistaDefault) < dt.Rows.Count) Then
                TotalPaginas = (TotalPaginas + 1)
            End If

            cbxPaginas.Items.Clear()
            ' Cleared so that setting SelectedIndex below does not trigger paging through the
            ' handler.
            PFiltro = False
            Dim X As Integer
            For X = 0 To (TotalPaginas - 1)
                cbxPaginas.Items.Add(X + 1)
            Next
            If cbxPaginas.Items.Count > 0 Then
                cbxPaginas.SelectedIndex = 0
            End If
            PFiltro = True
            ' First page bounds are set directly, matching page 1 in cambiar_pagina.
            ini = 0
            fin = (VistaDefault - 1)
            paginar()
            BindingSource1.DataSource = dt


            cn.Close()
            Cursor = Cursors.Default


            For I = 0 To Grid.Columns.Count - 1
                Dim N As String = Grid.Columns(I).Name
                ' -1 is returned when no width was saved for the column, and the grid width is
                ' then kept.
                ancho = Val(ObtenerDatosIni(AppPath() + "\AYUDA_CLIENTES.ini", "DATOS", N, "-1"))
                If Not ancho = -1 Then
                    Grid.Columns(I).Width = ancho
                End If
                ' Dates get a short day/month/year format, strings, booleans and 32 and 64 bit
                ' integers stay as they are, and any other type is shown with two decimals and
                ' thousands separators, aligned right.
                If Grid.Columns(I).ValueType = Type.GetType("System.String") Then

                ElseIf Grid.Columns(I).ValueType = Type.GetType("System.DateTime") Then
                    Grid.Columns(I).DefaultCellStyle.Format = "dd/MMM/yy"
                ElseIf Grid.Columns(I).ValueType = Type.GetType("System.Boolean") Then
                ElseIf dt.Columns(I).DataType = Type.GetType("System.Int32") Then
                ElseIf dt.Columns(I).DataType = Type.GetType("System.Int64") Then
                Else
                    Grid.Columns(I).DefaultCellStyle.Format = "#,##0.00"
                    Grid.Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next I
        Catch ex As Exception

        Finally
            ' Runs after an early Exit Sub or a caught error too, so the connection is released
            ' and the wait cursor cleared either way.
            cn.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub txtFiltro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFiltro.Load

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub
End Class

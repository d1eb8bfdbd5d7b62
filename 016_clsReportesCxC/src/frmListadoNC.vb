''' <summary>
''' Lists credit-note rows (CXC concepts starting with "NC") for the branch named in Conf.ini,
''' filtered by CFDI state and optionally by client, and opens a selected row in an edit form loaded
''' at runtime. The grid stays empty until Refresh is clicked, because the load handler does
''' nothing. A double-click or the Cancel button goes through Ver, which copies the current row's
''' values into the form fields and passes them to that dialog. The client lookup fills the client
''' box that the next refresh filters on.
''' </summary>
Public Class frmListadoNC
    Dim ID As String
    Dim Generado As Boolean
    Dim Sincronizado As Boolean
    Dim Status As String
    Dim Descargado As Boolean

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmNCPendientes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refresca()
    End Sub

    Private Sub Refresca()
        Dim rs As New DataTable
        Dim conn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        Dim cnn As New SqlClient.SqlConnection
        Dim Filtro As String
        Dim Sucursal As String
        ' If the connection cannot be opened, the method leaves without touching the grid.
        If conn.Conexion(cnn) = False Then
            Exit Sub
        End If
        ' If no option is checked, Filtro stays Nothing, which VB joins into the query as an empty
        ' string, so every CFDI state is shown.
        If optPendientes.Checked = True Then
            Filtro = " AND CFDI=0 "
        ElseIf optSelladas.Checked = True Then
            Filtro = " AND CFDI=1 "
        ElseIf optTodas.Checked = True Then
            Filtro = ""
        End If

        Sucursal = modProcedimientos.ObtenerDatosIni(modProcedimientos.AppPath() & "\Conf.ini", "DATOS", "SUCURSAL", "")
        If Me.txtCliente.Texto = "" Or Me.txtCliente.Texto = "TODOS" Then
        Else
            Filtro = Filtro & " AND CLIENTES.CLAVE='" & Replace(Me.txtCliente.Texto, "'", "''") & "' "
        End If

        rs = conn.LeerSQL("SELECT     TOP (100) PERCENT dbo.CXC.ID,  dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.FECHA, dbo.CXC.ABONO, " & _
                                       "dbo.CXC.REFERENCIA, dbo.CXC.CONCEPTO,  dbo.CXC.FOLIO_CONCEPTO, dbo.CXC.CFDI, dbo.CXC.SINCRONIZADO, dbo.CXC.STATUS, dbo.CXC.DESCARGADO " & _
                                        " FROM         dbo.CLIENTES INNER JOIN " & _
                                        " dbo.CXC ON dbo.CLIENTES.CLAVE = dbo.CXC.CLIENTE " & _
                                        " WHERE dbo.CXC.CONCEPTO LIKE 'NC%' " & _
                                        " AND dbo.CXC.SUCURSAL='" & Replace(Sucursal, "'", "''") & "' " & Filtro & _
                                        " ORDER BY dbo.CXC.ID", cnn)
        ' LeerSQL has already returned the whole DataTable, so the connection is closed before the
        ' grid is bound.
        cnn.Close()
        Me.grid.DataSource = rs
        Me.grid.Refresh()
    End Sub

    Private Sub Ver(Optional Cancelar As Boolean = False)
        Try
            ' These reads fail if there is no current row, and the Catch below reports that as a
            ' message box.
            ID = grid.Item(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
            Generado = False
            Sincronizado = grid.Item(grid.Columns("SINCRONIZADO").Index, grid.CurrentRow.Index).Value
            Status = grid.Item(grid.Columns("STATUS").Index, grid.CurrentRow.Index).Value
            Descargado = grid.Item(grid.Columns("DESCARGADO").Index, grid.CurrentRow.Index).Value

            ' The form is created by name from the clsCxC assembly and its members are set
            ' late-bound, so wrong property names only fail at run time, inside the Try.
            Dim Verfactura As Object = Activator.CreateInstance(Reflection.Assembly.Load("clsCxC").GetType("clsCxC.frmModificarCxC", True))
            Verfactura.Status = Status
            Verfactura.Sincronizado = Sincronizado
            Verfactura.ID = ID
            ' True only when Ver is called from the Cancel button; a double-click uses the default
            ' False.
            Verfactura.Cancelar = Cancelar
            Verfactura.ShowDialog()
            Verfactura = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

        End Try
    End Sub
    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Ver()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Cliente As New AyudaClientes.clsAyudaClientes
        With Cliente
            .Mostrar()
            If .Ok = True Then
                ' The key is written only when the lookup reports Ok, so closing the lookup keeps
                ' the previous filter.
                Me.txtCliente.Texto = .Clave
            End If
        End With
        Cliente = Nothing
        Me.txtCliente.Enfoca()
        Cliente = Nothing
    End Sub

    Private Sub grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ver(True)
    End Sub
End Class

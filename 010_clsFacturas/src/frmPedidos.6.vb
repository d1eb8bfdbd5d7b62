''' <summary>
''' The window handlers of the order form: the end of a line's edit (product look-up and amounts), moving the
''' cursor, numbering, saving the order (modDocumentos; clsDocto holds its quantities as pending to deliver),
''' starting anew and closing, as the invoice and delivery note forms do them.
''' </summary>
Partial Public Class frmPedidos

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Try
            If Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                If Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) = 0 Then Exit Sub
                Grid(e.ColumnIndex, e.RowIndex).Value = CStr(Grid(e.ColumnIndex, e.RowIndex).Value).ToUpper
                If Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value Is Nothing Then Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = 1
                ' The product is looked up as the invoice form does: description, taxes, unit and the price of
                ' the chosen list.
                Dim Conex As New clsConexiones.clsConexiones
                Dim Conexion As New SqlClient.SqlConnection
                If Conex.Conexion(Conexion) = False Then Exit Sub
                Dim reg As DataRow = Conex.BuscaCodigo(CStr(Grid(e.ColumnIndex, e.RowIndex).Value), "CODIGO, DESCRIPCION, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text, Conexion)
                Conexion.Close()
                If reg(0) Is DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Exit Sub
                End If
                Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = reg("DESCRIPCION")
                Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = reg("P_IVA")
                Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = reg("P_IEPS")
                Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = reg("UMEDIDA").ToString
                Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = CDbl(reg(cboPrecio.Text))
                Renglon = e.RowIndex + 1
            Else
                Renglon = e.RowIndex
            End If
            Calculos(e.RowIndex)
            Totales()
            Columna = Grid.Columns("CODIGO").Index
            tmrPosicionar.Enabled = True
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        If Renglon < Grid.Rows.Count And Columna < Grid.Columns.Count Then
            Grid.CurrentCell = Grid(Columna, Renglon)
        End If
        Grid.Focus()
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Numerar()
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        e.ThrowException = False
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim mostrar As Object = Tardio("clsClientes.clsClientes")
        With mostrar
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        mostrar = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            Exit Sub
        End If
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim Lineas As Integer = 0
        For i As Integer = 0 To Grid.Rows.Count - 1
            If Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value) > 0 AndAlso CStr(Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value) <> "" Then Lineas += 1
        Next
        If Lineas = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If
        Totales()

        Dim Conn As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        If Conn.Conexion(Cn) = False Then Exit Sub
        Dim t As SqlClient.SqlTransaction = Cn.BeginTransaction()
        Try
            txtFolio.Texto = FolioDocumento("PEDIDOS", Concepto, Val(txtFolio.Texto), Cn, t)
            Dim Tablas As New clsCrearTablas.clsCrearTablas
            ID = GrabaDocumentoVentas("PEDIDOS", Tablas.PedidosCabeza, Tablas.PedidosPart, Grid, Concepto, txtSerie.Texto, CLng(txtFolio.Texto), txtFecha.Fecha, txtCliente.Texto, _
                                      txtUsuario.Texto, txtSubTotal.Valor, txtDescuento.Valor, txtIVA.Valor, txtIEPS.Valor, txtTotal.Valor, cboPrecio.SelectedIndex + 1, txtObservaciones.Text, Cn, t)
            t.Commit()
        Catch ex As Exception
            t.Rollback()
            Cn.Close()
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
            Exit Sub
        End Try
        Cn.Close()
        Mensaje.Mensaje("Pedido registrado con éxito.", "", True, False, True)
        btnAceptar.Enabled = False
        Grid.ReadOnly = True
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Nueva As New frmPedidos
        Nueva.Show()
        Me.Close()
    End Sub

End Class

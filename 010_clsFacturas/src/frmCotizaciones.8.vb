''' <summary>
''' The save and new-document handlers of the quote form: the quote is saved through modDocumentos, as the
''' order is.
''' </summary>
Partial Public Class frmCotizaciones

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
            txtFolio.Texto = FolioDocumento("COTIZACIONES", Concepto, Val(txtFolio.Texto), Cn, t)
            Dim Tablas As New clsCrearTablas.clsCrearTablas
            ID = GrabaDocumentoVentas("COTIZACIONES", Tablas.CotizacionesCabeza, Tablas.CotizacionesPart, Grid, Concepto, txtSerie.Texto, CLng(txtFolio.Texto), txtFecha.Fecha, txtCliente.Texto, _
                                      txtUsuario.Texto, txtSubTotal.Valor, txtDescuento.Valor, txtIVA.Valor, txtIEPS.Valor, txtTotal.Valor, cboPrecio.SelectedIndex + 1, txtObservaciones.Text, Cn, t, txtNombreCliente.Texto)
            t.Commit()
        Catch ex As Exception
            t.Rollback()
            Cn.Close()
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
            Exit Sub
        End Try
        Cn.Close()
        Mensaje.Mensaje("Cotización registrada con éxito.", "", True, False, True)
        btnAceptar.Enabled = False
        Grid.ReadOnly = True
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Nueva As New frmCotizaciones
        Nueva.Show()
        Me.Close()
    End Sub

End Class

Imports System.Data.SqlClient
Imports clsCompras.modCompras

''' <summary>
''' The pieces of the glass-trade purchase form that its other files call: the payable charge,
''' the order link, sizes and colours, the scale, cancel, print, new and the header fields'
''' handlers (the same work as in frmCompra).
''' </summary>
Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        Return Not Grid.Columns.Item(Columna) Is Nothing
    End Function

    Private Function ExisteColumnaEquivalencia(ByVal Columna As String, ByVal Rw As DataRow) As Boolean
        Return Rw.Table.Columns.Contains(Columna)
    End Function

    ''' <summary>
    ''' Charges the purchase total to the supplier in payables, inside the purchase transaction.
    ''' The caller commits only on the text "Movimiento creado con éxito".
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        Dim objCxP As Object = Tardio("clsCxP.clsCxP")
        Dim Referencia, Referencia2 As String
        ' The setting swaps which value is the primary reference of the charge.
        If gloREFERENCIACxP Then
            Referencia = txtReferencia.Texto
            Referencia2 = txtSerie.Texto & "-" & txtFolio.Texto
        Else
            Referencia = txtSerie.Texto & "-" & txtFolio.Texto
            Referencia2 = txtReferencia.Texto
        End If
        Return objCxP.CreaMovimientoCXPAtomico(cnl, Trans, ConceptoCxP, txtUsuario.Texto, txtProveedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, Referencia, Referencia2, txtObservaciones.Text, Val(txtDiasCredito.Texto))
    End Function

    ''' <summary>
    ''' A line brought from a purchase order adds its quantity to the order line's ENLAZADOS and
    ''' takes it off the product's PENDXRECIBIR, in the purchase transaction.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cmd As New SqlCommand("UPDATE ORDENES_PART SET ENLAZADOS = ENLAZADOS + @CANTIDAD WHERE ID = @ID", cnl, Trans)
        cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        cmd.Parameters.AddWithValue("@ID", ID)
        cmd.ExecuteNonQuery()
        cmd = New SqlCommand("UPDATE INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR - @CANTIDAD WHERE CODIGO = @CODIGO", cnl, Trans)
        cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Adds the quantities split by the size and colour dialogs to the stock by size, by colour
    ''' and by size and colour.
    ''' </summary>
    Private Sub MeteTallaColor()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Conexion.Conexion(cn) = False Then Exit Sub
        For I As Integer = 0 To ContTalla - 1
            If Not Talla(I).TallaColor Is Nothing Then
                For Each T As sTallaOColor In Talla(I).TallaColor
                    SumaExistencia(cn, "DETALLE_TALLAS", Talla(I).Codigo, T.TallaColor, "", T.Cantidad)
                Next
            End If
        Next
        For I As Integer = 0 To ContColor - 1
            If Not ColorIn(I).TallaColor Is Nothing Then
                For Each T As sTallaOColor In ColorIn(I).TallaColor
                    SumaExistencia(cn, "DETALLE_COLORES", ColorIn(I).Codigo, "", T.TallaColor, T.Cantidad)
                Next
            End If
        Next
        For I As Integer = 0 To ContTallaYColor - 1
            If Not TallaYColor(I).TallaColor Is Nothing Then
                For Each T As sTallaYColor In TallaYColor(I).TallaColor
                    SumaExistencia(cn, "DETALLE_TALLAS_COLORES", TallaYColor(I).Codigo, T.Talla, T.Color, T.Cantidad)
                Next
            End If
        Next
        cn.Close()
    End Sub

    Private Sub SumaExistencia(ByVal cn As SqlConnection, ByVal Tabla As String, ByVal Codigo As String, ByVal Talla As String, ByVal Color As String, ByVal Cantidad As Double)
        Dim Llave As String = "CODIGO = @CODIGO" & If(Talla <> "", " AND TALLA = @TALLA", "") & If(Color <> "", " AND COLOR = @COLOR", "")
        Dim Campos As String = "CODIGO" & If(Talla <> "", ", TALLA", "") & If(Color <> "", ", COLOR", "")
        Dim Valores As String = "@CODIGO" & If(Talla <> "", ", @TALLA", "") & If(Color <> "", ", @COLOR", "")
        Dim cmd As New SqlCommand("UPDATE " & Tabla & " SET EXISTENCIA = EXISTENCIA + @CANTIDAD WHERE " & Llave, cn)
        cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        cmd.Parameters.AddWithValue("@TALLA", Talla)
        cmd.Parameters.AddWithValue("@COLOR", Color)
        cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        ' A size or colour the product had no stock row for yet starts with this quantity.
        If cmd.ExecuteNonQuery() = 0 Then
            cmd.CommandText = "INSERT INTO " & Tabla & " (" & Campos & ", EXISTENCIA) VALUES (" & Valores & ", @CANTIDAD)"
            cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' Recalculates every captured line; with CambiarDescto the header discounts replace the
    ''' line discounts first.
    ''' </summary>
    Private Sub CambiaCostos(Optional ByVal CambiarDescto As Boolean = False)
        For i As Integer = 0 To Grid.Rows.Count - 1
            If Len(Grid.Item(Grid.Columns("CODIGO").Index, i).Value) = 0 Then Continue For
            If CambiarDescto Then
                Grid.Item(Grid.Columns("%DESCTO").Index, i).Value = txtDescuentoGeneral.Valor
                If VariosDescuentos And ExisteColumna("%DESCTO2") Then
                    Grid.Item(Grid.Columns("%DESCTO2").Index, i).Value = txtDescto2.Valor
                    Grid.Item(Grid.Columns("%DESCTO3").Index, i).Value = txtDescto3.Valor
                End If
            End If
            Calculos(i)
        Next
    End Sub

#Region "Báscula"
    ''' <summary>
    ''' Opens the scale port named in Conf.ini PUERTO and drops what it sent before, so the next
    ''' reading is the current weight.
    ''' </summary>
    Private Sub LeerPuerto()
        Try
            If Not SerialPort1.IsOpen Then
                SerialPort1.PortName = Puerto
                SerialPort1.Open()
            End If
            SerialPort1.DiscardInBuffer()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No es posible leer la báscula.", ex.Message, True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the port's thread: it only keeps the weight, for tmrBascula to write into the line.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        LeePeso()
    End Sub

    ''' <summary>
    ''' Keeps the last weight the scale sent: " 1.250 KG  ST" gives 1.25.
    ''' </summary>
    Private Sub LeePeso()
        If Not SerialPort1.IsOpen OrElse SerialPort1.BytesToRead = 0 Then Exit Sub
        For Each Linea As String In SerialPort1.ReadExisting().Split(ControlChars.Lf)
            If InStr(Linea, "KG") > 0 Then ValorRecibido = Val(Trim(Linea))
        Next
    End Sub

    ''' <summary>
    ''' Half a second after "*", the quantity being typed is closed; Grid_CellEndEdit then puts the weight read
    ''' in its place (Basculin) and goes on as with a typed quantity. Mono raises no DataReceived, so the weight
    ''' is also read here.
    ''' </summary>
    Private Sub tmrBascula_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrBascula.Tick
        tmrBascula.Enabled = False
        LeePeso()
        Basculin = True
        If Not Grid.EditingControl Is Nothing Then Grid.EditingControl.Text = ValorRecibido
        Grid.EndEdit()
    End Sub
#End Region

    ''' <summary>
    ''' Cancels a saved purchase: gives order quantities back, takes the stock out again, marks the
    ''' header "C" and cancels its payable charge, all in one transaction.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        If Mensaje.Mensaje("¿Deseas cancelar la compra?", "", True, True, True) = False Then Exit Sub

        Dim cxp As Object = Nothing
        Dim Movimiento As Long = 0
        If gloAfectarCxP = True And AfectaCxP = True Then
            cxp = Tardio("clsCxP.clsCxP")
            ' A payable with payments applied must have its payments cancelled first.
            If Abonos <> 0 Then
                MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim Ref1, Ref2 As String
            If gloREFERENCIACxP = True Then
                Ref1 = txtReferencia.Texto : Ref2 = txtSerie.Texto & "-" & txtFolio.Texto
            Else
                Ref1 = txtSerie.Texto & "-" & txtFolio.Texto : Ref2 = txtReferencia.Texto
            End If
            Movimiento = cxp.ValidaMovimientoCXP(txtProveedor.Texto, Ref1, Ref2)
            If Movimiento = 0 Then
                If MsgBox("No se encotro el movimiento en CxP del documento." & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
            End If
        End If

        Dim consql As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        If consql.Conexion(cnn) = False Then Exit Sub
        Dim tr As SqlTransaction = cnn.BeginTransaction("COMPRA")
        Try
            Dim cmd As SqlCommand
            ' Lines that came from an order give their quantity back to it.
            If strTipo = "O" Then
                Dim Ligadas As New DataTable
                cmd = New SqlCommand("SELECT CANTIDAD, REFERENCIA FROM COMPRAS_PART WHERE IDDOCTO = @ID AND REFERENCIA > 0", cnn, tr)
                cmd.Parameters.AddWithValue("@ID", ID)
                Ligadas.Load(cmd.ExecuteReader())
                For Each Rw As DataRow In Ligadas.Rows
                    cmd = New SqlCommand("UPDATE ORDENES_PART SET ENLAZADOS = ENLAZADOS - @CANTIDAD WHERE ID = @ID", cnn, tr)
                    cmd.Parameters.AddWithValue("@CANTIDAD", Rw("CANTIDAD"))
                    cmd.Parameters.AddWithValue("@ID", Rw("REFERENCIA"))
                    cmd.ExecuteNonQuery()
                Next
            End If

            Dim Minv As New clsMinv.clsMinv
            Minv.Inicializa(False, True)
            Minv.CostoPromedio = AfectaCtoPromedio
            Minv.UltimoCosto = AfectaUltCosto
            For Fila As Integer = 0 To Grid.Rows.Count - 1
                If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, Fila).Value) = 0 Then Exit For
                Minv.AddPartida("CM", Grid.Item(Grid.Columns("CODIGO").Index, Fila).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, Fila).Value, _
                                Grid.Item(Grid.Columns("COSTO").Index, Fila).Value, 0, txtFecha.Fecha, "", txtProveedor.Texto, txtUsuario.Texto, "", _
                                "C_" & Concepto, txtFolio.Texto, False, True, cboBodega.Text, "", False, "", 0)
            Next
            Minv.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, cnn, tr, False, True, False)

            cmd = New SqlCommand("UPDATE COMPRAS_CAB SET STATUS = 'C' WHERE SERIE = @SERIE AND FOLIO = @FOLIO", cnn, tr)
            cmd.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
            cmd.Parameters.AddWithValue("@FOLIO", Val(txtFolio.Texto))
            cmd.ExecuteNonQuery()

            If Movimiento > 0 Then cxp.CancelaMovimientoCXPAtomico(Movimiento, cnn, tr)

            tr.Commit()
        Catch ex As Exception
            tr.Rollback()
            cnn.Close()
            Mensaje.Mensaje("Error al cancelar el documento.", ex.Message, True, False, True)
            Exit Sub
        End Try
        cnn.Close()

        lblCancelado.Visible = True
        btnCancelar.Enabled = False
        Mensaje.Mensaje("Compra cancelada con éxito.", "", True, False, True)
    End Sub

    ''' <summary>
    ''' Prints the saved purchase on the Crystal layout chosen in frmRuta (Formatos.ini COMPRAS).
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim frm As New frmRuta
        frm.TDocto = frmRuta.tipoDocumento.Compras
        frm.ShowDialog()
        If frm.Ok = False Then Exit Sub

        Dim cc As New clsConexiones.clsConexiones
        Dim cnl As New SqlConnection
        If cc.Conexion(cnl) = False Then Exit Sub
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("SELECT COMPRAS_CAB.*, PROVEEDORES.* FROM COMPRAS_CAB INNER JOIN PROVEEDORES ON COMPRAS_CAB.PROVEEDOR = PROVEEDORES.CLAVE WHERE COMPRAS_CAB.SERIE = @SERIE AND COMPRAS_CAB.FOLIO = @FOLIO AND COMPRAS_CAB.DOCUMENTO = @DOCUMENTO;" & _
                                     "SELECT COMPRAS_PART.*, INVENTARIO.* FROM COMPRAS_PART INNER JOIN COMPRAS_CAB ON COMPRAS_PART.IDDOCTO = COMPRAS_CAB.ID INNER JOIN INVENTARIO ON COMPRAS_PART.CODIGO = INVENTARIO.CODIGO WHERE COMPRAS_CAB.SERIE = @SERIE AND COMPRAS_CAB.FOLIO = @FOLIO AND COMPRAS_CAB.DOCUMENTO = @DOCUMENTO", cnl)
        da.SelectCommand.Parameters.AddWithValue("@SERIE", txtSerie.Texto)
        da.SelectCommand.Parameters.AddWithValue("@FOLIO", Val(txtFolio.Texto))
        da.SelectCommand.Parameters.AddWithValue("@DOCUMENTO", Concepto)
        da.Fill(ds)
        cnl.Close()
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"
        Dim strArchivo As String = AppPath() & "\Compra.xml"
        ds.WriteXml(strArchivo, XmlWriteMode.WriteSchema)

        Dim reporte As New ReportesImpresiones.clsReportesImpresiones
        reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Formato
        reporte.Titulo = "Impresión de compra"
        reporte.Serie = txtSerie.Texto
        reporte.Folio = Val(txtFolio.Texto)
        reporte.Monto = txtTotal.Valor
        reporte.SeleccionFormato(frm.Formato, strArchivo)
    End Sub

    ''' <summary>
    ''' Starts a new purchase in a fresh form.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Nueva As New frmCompraVidrios
        Nueva.Show()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Me.Close()
    End Sub

    Private Sub cboBodega_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboBodega.KeyPress, cboElaboracion.KeyPress
        ' Enter moves on like Tab.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        If Not IsNothing(Doctos(cboDocumento.SelectedIndex).Clave) Then Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        CargaComportamiento(Concepto)
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Index 1 is the only choice that uses a reference document.
        txtDoctoReferencia.Visible = (cboElaboracion.SelectedIndex = 1)
        lblReferencia.Visible = (cboElaboracion.SelectedIndex = 1)
        If cboElaboracion.SelectedIndex <> 1 Then txtDoctoReferencia.Texto = ""
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub btnProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProveedor.Click
        If Not Acceso.Acceso(1212, True, "") Then Exit Sub
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        Dim frmT As Object = Tardio("clsProveedores.clsProveedores")
        frmT.EditarProveedor(txtProveedor.Texto, False)
    End Sub

    Private Sub btnExportar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExportar.Click
        Dim cExp As New clsExportar
        cExp.Exportar("COMPRAS", txtSerie.Texto, txtFolio.Texto)
    End Sub

    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExcel.Click
        Dim f As Object = Tardio("clsProcesosAlmacen.frmImportarExcel")
        f.TipoDocto = TardioEnum("clsProcesosAlmacen.frmImportarExcel+famCompras", "Compras")
        f.ShowDialog()
    End Sub

    Private Sub btnHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHistory.Click
        Dim f As Object = Tardio("clsCxP.clsCxP")
        f.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto, txtProveedor.Texto)
    End Sub

    Private Sub tmrInicio_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrInicio.Tick
        tmrInicio.Enabled = False
        txtFecha.Enfoca()
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtDoctoReferencia_Avanza() Handles txtDoctoReferencia.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        Else
            txtReferencia.Enfoca()
        End If
    End Sub

    Private Sub txtReferencia_Avanza() Handles txtReferencia.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        IniciarEdicion = True
        tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        If txtDescto2.Visible Then
            txtDescto2.Enfoca()
        Else
            txtReferencia.Enfoca()
        End If
    End Sub

    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then CambiaCostos(True)
    End Sub

    ''' <summary>
    ''' The due date is the purchase date plus the credit days.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, Val(txtDiasCredito.Texto))
    End Sub

    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, Val(txtDiasCredito.Texto))
        txtReferencia.Enfoca()
    End Sub
End Class

' Event handlers and helpers for the point-of-sale form, centred on opening a saved ticket for
' viewing. btnConsultaTicket_Click loads a chosen ticket's header from CABEZAS or CABEZAS_PAGOS
' and its lines from the matching PARTIDAS table, then locks the entry controls and the eight
' sale-type buttons. After that it binds the lines to the grid, and Grid_RowsAdded renumbers them
' through Numerar. The other handlers send focus back to the quantity or code box depending on
' PrimeroCantidad, save column widths to POS.ini, and run one-shot timers. CargaPoliticasCabeza
' fills the 1-based PromoCabeza array with the document-level promotions that are in effect.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsINVENTARIO.clsInventario
Imports clsMinv.clsMinv
Imports clsCrearTablas.clsCrearTablas
Imports clsClientes.clsClientes
Imports clsAccesos.clsAccesos
Imports ReportesImpresiones.Reportes

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    'datos de la venta grabada

    'variables de botones

    Private Sub btnConsultaTicket_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultaTicket.Click
        ' When this Acceso check returns True the handler opens frmConsultas2 without waiting and
        ' returns, so the ticket lookup below runs only when the check returns False.
        If Acceso.Acceso(655, False, "") = True Then
            Dim Cns As New frmConsultas2
            Cns.Show()
            Exit Sub
        End If
        ' Blocks the lookup while an unsaved sale has a positive total, unless the form is already
        ' showing a stored ticket (Editar).
        If txtTotal.Valor > 0 And Editar = False Then
            Mensaje.Mensaje("No puedes consultar un ticket mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim Consulta As New frmConsultaTicket
        Consulta.ShowDialog()

        If Consulta.Ok Then
            ' Once the dialog confirms a ticket, the form enters view mode with the dialog's ID,
            ' and every entry control is disabled so no lines can be added to the stored document.
            Editar = True
            ID = Consulta.ID
            lblCodigo.Enabled = False
            txtCodigo.Enabled = False
            lblCantidad.Enabled = False
            txtCantidad.Enabled = False
            lblPrecio.Enabled = False
            txtPrecio.Enabled = False
            lblPDescto.Enabled = False
            txtPDescto.Enabled = False
            lblID.Enabled = False
            txtID.Enabled = False
            btnShow.Enabled = False
            Me.CancelButton = btnCancelar
            btnGrabar.Enabled = False
            'guardo estados de los botones y me dejo solo pagar
            stBt1 = btnVenta1.Enabled
            stBt2 = btnVenta2.Enabled
            stBt3 = btnVenta3.Enabled
            stBt4 = btnVenta4.Enabled
            stBt5 = btnVenta5.Enabled
            stBt6 = btnVenta6.Enabled
            stBt7 = btnVenta7.Enabled
            stBt8 = btnVenta8.Enabled
            btnVenta1.Enabled = False
            btnVenta2.Enabled = False
            btnVenta3.Enabled = False
            btnVenta4.Enabled = False
            btnVenta5.Enabled = False
            btnVenta6.Enabled = False
            btnVenta7.Enabled = False
            btnVenta8.Enabled = False
            lblPago.Visible = False
            txtPago.Visible = False
            lblCambio.Visible = False
            txtCambio.Visible = False
            btnImprimir.Visible = True
            ' The cancel button is shown only when the Cancelar flag is set; the status switch
            ' below may still disable it.
            If Cancelar Then btnCancelar.Visible = True

            Dim rs As New clsNotas
            Dim Rs2 As New DataTable
            Dim Tabla As String
            Dim FechaTabla As String = Format(GlobalFechaPOS, "yyyyMMdd")
            ' For the COBROS till, Tabla becomes "_PAGOS" so the line query reads PARTIDAS_PAGOS;
            ' otherwise Tabla stays Nothing, which concatenates as an empty string and gives
            ' PARTIDAS.
            If TIPOCAJA = "COBROS" Then
                Rs2 = rs.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID)
                Tabla = "_PAGOS"
            Else
                Rs2 = rs.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
            End If

            ' All header fields come from the first row returned for this ID.
            Dim rrs As DataRow = Rs2(0)
            txtFecha.Fecha = rrs.Item("FECHA")
            txtFolio.Texto = rrs.Item("FOLIO")
            txtUsuario.Texto = rrs.Item("USUARIO")
            lblNota.Tag = rrs.Item("TIPO")
            ' F and C show the status and disable cancelling, P shows it on a light-blue
            ' background, and M shows lblAbierta and disables printing; A and any other code leave
            ' the controls as set above.
            Select Case rrs.Item("STATUS")
                Case "A"
                Case "F"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO FACTURADO"
                    btnCancelar.Enabled = False
                Case "C"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO CANCELADO"
                    btnCancelar.Enabled = False
                Case "P"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO PAGADO"
                    lblStatus.BackColor = Color.AliceBlue
                Case "M"
                    lblAbierta.Visible = True
                    btnImprimir.Enabled = False
                Case Else

            End Select
            ' This runs after the status switch, so a CFDI-flagged ticket shows "CFDI EMITIDO" in
            ' place of any status text.
            If rrs.Item("CFDI") = True Then
                lblStatus.Visible = True
                lblStatus.Text = "CFDI EMITIDO"
                Observaciones = rrs.Item("OBSERVACIONES")
            End If

            Observaciones = rrs.Item("OBSERVACIONES")

            ' Totals are copied from the stored header, not recomputed from the lines.
            txtSubtotal.Valor = rrs.Item("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = rrs.Item("DESCUENTO_MONTO")
            txtIVA.Valor = rrs.Item("IVA")
            txtIEPS.Valor = rrs.Item("IEPS")
            txtTotal.Valor = rrs.Item("TOTAL")
            lblTotal.Text = Format(rrs.Item("TOTAL"), "#,##0.00")

            ' Picks the sale type whose button caption equals the stored TIPO and passes its
            ' position (1 to 8) to CambiaNota; if no caption matches, the current type is left
            ' unchanged.
            If btnVenta1.Text = rrs.Item("TIPO") Then
                CambiaNota(1)
            ElseIf btnVenta2.Text = rrs.Item("TIPO") Then
                CambiaNota(2)
            ElseIf btnVenta3.Text = rrs.Item("TIPO") Then
                CambiaNota(3)
            ElseIf btnVenta4.Text = rrs.Item("TIPO") Then
                CambiaNota(4)
            ElseIf btnVenta5.Text = rrs.Item("TIPO") Then
                CambiaNota(5)
            ElseIf btnVenta6.Text = rrs.Item("TIPO") Then
                CambiaNota(6)
            ElseIf btnVenta7.Text = rrs.Item("TIPO") Then
                CambiaNota(7)
            ElseIf btnVenta8.Text = rrs.Item("TIPO") Then
                CambiaNota(8)
            End If

            ID = rrs.Item("ID")
            txtCliente.Texto = rrs.Item("CLIENTE")
            txtCliente.Enabled = False
            ' Single quotes in the client key are doubled before being put into the SQL literal;
            ' if no client row is found the name box keeps its previous text.
            Rs2 = rs.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(rrs.Item("CLIENTE").ToString(), "'", "''") & "'")
            If Rs2.Rows.Count > 0 Then
                txtNombreCliente.Texto = Rs2(0).Item(0)
            End If
            'con estos datos lleno mi grid
            Dim sql As String = "SELECT PARTIDAS" & Tabla & ".NUM_PARTIDA, " &
                "INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" & Tabla & ".CANTIDAD, PARTIDAS" & Tabla & ".CODIGO, " &
                "INVENTARIO.DESCRIPCION,  " &
                " PARTIDAS" & Tabla & ".PRECIO_LISTA AS [PRECIO], PARTIDAS" & Tabla & ".DESCUENTO_PORC AS [%DESCTO], " &
                "PARTIDAS" & Tabla & ".IVA_PORC AS [%IVA], PARTIDAS" & Tabla & ".IEPS_PORC AS [%IEPS],  " &
                " PARTIDAS" & Tabla & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" & Tabla & ".DESCUENTO, PARTIDAS" & Tabla & ".IVA, PARTIDAS" & Tabla & ".IEPS,  " &
                " PARTIDAS" & Tabla & ".TOTAL, PARTIDAS" & Tabla & ".PRECIO_POLITICA " &
                "FROM PARTIDAS" & Tabla & " INNER JOIN  INVENTARIO ON PARTIDAS" & Tabla & ".CODIGO = INVENTARIO.CODIGO " &
                " WHERE PARTIDAS" & Tabla & ".IDVENTA = " & ID & " ORDER BY PARTIDAS" & Tabla & ".ID"
            Rs2 = rs.LeerSQL(sql)
            With Me.Grid
                'primero limpio mi grid
                .Columns.Clear()
                .DataSource = Rs2
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With

            AjustaGrid()
            ' Partidas is the row count; articles is the sum of the CANTIDAD column, so lines with
            ' 2 and 1.5 give 3.5.
            txtPartidas.Texto = Grid.Rows.Count

            Dim Cantidad As Double
            For x As Integer = 0 To Grid.Rows.Count - 1
                Cantidad += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, x).Value)
            Next
            txtArticulos.Texto = Cantidad

            rs = Nothing
            btnCFDI.Enabled = True
            btnNuevo.Visible = True
            btnNuevo.Enabled = True
        End If
    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaInventario.Click
        Dim frm As New clsInventario.clsInventario
        ' After the item registration dialog, focus goes back to whichever box starts a line
        ' entry.
        frm.NuevoCodigo(True)
        If PrimeroCantidad = True Then
            txtCantidad.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaCliente.Click
        Dim frm As New clsClientes.clsClientes
        ' Same focus rule as after registering an item.
        frm.NuevoCliente(False)
        If PrimeroCantidad = True Then
            txtCantidad.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' Saving goes entirely through Pagar.
        Pagar()
    End Sub

    Private Sub tmrMensaje_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        ' One-shot timer: it disables itself so the message is hidden once per start.
        tmrMensaje.Enabled = False
        lblMensaje.Visible = False
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter in the grid is consumed so it does not move between rows, and focus returns to the
        ' line entry box.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            If PrimeroCantidad = True Then
                txtCantidad.Enfoca()
            Else
                txtCodigo.Enfoca()
            End If

        End If
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Numerar()
    End Sub

    ''' <summary>
    ''' Overwrites the first column with 1-based positions on every row each time rows are added, so
    ''' binding three lines yields 1, 2, 3 whatever NUM_PARTIDA held.
    ''' </summary>
    Private Sub Numerar()
        For x As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, x).Value = x + 1
        Next
    End Sub

    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        ' The highlight frame is 172 wide and sits 10 left and 23 above the code box while the box
        ' has focus.
        Borde.Width = 172
        Borde.Location = New Point(Me.txtCodigo.Left - 10, Me.txtCodigo.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub tmrLimpiar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLimpiar.Tick
        ' One-shot timer that empties the code box once.
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Each width change is written to POS.ini in the application folder under DATOS, keyed by
        ' column name.
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub CargaPoliticasCabeza()
        ' Nothing loads unless the PROMOCIONES setting in Conf.ini is true; a missing key falls
        ' back to False.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONES", False) = False Then Exit Sub
        Dim Cnn As New clsConexiones.clsConexiones
        Dim CNA As New SqlClient.SqlConnection
        Dim RS As New DataTable
        Dim Rs2 As New DataTable
        Try
            Cnn.Conexion(CNA)
            Dim Cadena, StrSql, strsql2 As String
            Dim fila, filas, i As Integer
            ' Only active (STATUS 'A') policies of type DOCUMENTO are read.
            Cadena = "SELECT POLITICAS.CLAVE, POLITICAS.STATUS, POLITICAS.VIGENCIA, POLITICAS.FECHAI, POLITICAS.FECHAF, " & _
                "POLITICAS.SEAPLICA, POLITICAS.CUANTO, POLITICAS.CANTIDAD, " & _
                " POLITICAS.TIPOOFERTA, POLITICAS.PORC_DESCTO, POLITICAS.PRECIO_OFERTA, POLITICAS.PRECIO FROM POLITICAS " & _
                " WHERE POLITICAS.STATUS='A' " & _
                " AND POLITICAS.TIPOPOLITICA='DOCUMENTO'"
            RS = Cnn.LeerSQL(Cadena, CNA)
            i = 0
            ' Resets the array; slot 0 stays unused and kept policies start at index 1.
            ReDim PromoCabeza(0)
            i = 0
            If RS.Rows.Count > 0 Then
                For Each ROw In RS.Rows
                    ' A policy with VIGENCIA set is kept only if the POS date lies within
                    ' FECHAI..FECHAF inclusive, so one ending on day 10 applies on day 10 but not
                    ' on day 11; policies without VIGENCIA are always kept.
                    If ROw("VIGENCIA") = True Then
                        Dim fechai As Date = ROw("FECHAI")
                        Dim k As Date = ROw("FECHAF")
                        Dim Fecha As Date = DameFechaPOS()
                        If Not (fechai <= Fecha And k >= Fecha) Then Continue For
                    End If
                    i = i + 1
                    ' The array grows by one slot for each kept policy, preserving earlier
                    ' entries.
                    ReDim Preserve PromoCabeza(i)
                    PromoCabeza(i).Descto = ROw("PORC_DESCTO")
                    PromoCabeza(i).Precio = ROw("PRECIO_OFERTA")
                    Dim jj As Integer = 0
                    strsql2 = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(ROw("CLAVE").ToString(), "'", "''") & "'"
                    Rs2 = Cnn.LeerSQL(strsql2, CNA)
                    If Rs2.Rows.Count > 0 Then
                        ' Doctos is sized to the row count and filled from index 1, so three
                        ' linked documents occupy Doctos(1) to Doctos(3); with none, Doctos is not
                        ' resized.
                        ReDim Preserve PromoCabeza(i).Doctos(Rs2.Rows.Count)
                    End If
                    For Each row2 In Rs2.Rows
                        jj = jj + 1
                        PromoCabeza(i).Doctos(jj) = row2("CLAVE_DOCTO")
                    Next
                Next
            End If
        Catch ex As Exception
            ' Any failure is reported in a message box; the connection is still closed below
            ' because the Catch does not rethrow.
            MsgBox("Error al cargar Politicas Cabeza" & vbCr & ex.Message)
        End Try
        CNA.Close()
    End Sub

End Class

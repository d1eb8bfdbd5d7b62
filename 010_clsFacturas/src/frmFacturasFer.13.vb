' Loads the lines of an existing sales ticket into the invoice grid, and opens the ticket and day
' panels of the invoice form. MeteTicketPoncho and MeteTicket do the same work against different
' connections: they read the ticket's header and lines, copy each line into the grid, and record
' the ticket in the Tickets array so it cannot be added twice. They share form-level state: CR is
' the next grid row to fill, CT is the last used index of Tickets, and IDSaldar, FPagoNota,
' NotaAccess and EsTicket are set for later invoicing steps. The button handlers only show or hide
' the two panels and choose which close button the Esc key triggers.
Imports ClassLibrary1
Imports clsCFDI
Imports clsCFDI.clsCFDI
Imports clsReportesFacturas.clsReportesFacturas
Imports clsAccesos.clsAccesos
Imports clsCalculos.clsCalculos
Imports clsClientes.clsClientes
Imports clsCxC.clsCxC
Imports clsInventario.clsInventario
Imports clsMensaje.clsMensaje
Imports clsMinv.clsMovimientos
Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one ticket, read through the ConexionPoncho connection, to the current invoice, showing
    ''' a wait cursor while it runs.
    ''' </summary>
    Private Sub MeteTicketPoncho()
        Dim CnSAP As New SqlClient.SqlConnection
        Try
            Dim n As Integer
            Dim TIPO As String
            Dim Rs As DataTable
            Dim Query As String
            Dim CodigoArt As String
            Dim Cantidad As Double
            Dim TasaDes As Double
            Dim TasaIva As Double
            Dim TasaIEPS As Double
            Dim Precio As Double
            Dim Lote As String

            ' An empty ID field stops the load before any query is built or any connection is
            ' opened.
            If Len(txtID.Texto) = 0 Then
                Call Mensaje.Mensaje("Debes especificar el número de ID.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            End If
            IDSaldar = Val(txtID.Texto)

            'VALIDA QUE NO EXISTA
            If ArrayNulo() = False Then
                ' Scans every ticket already added and rejects a repeated ID, so one ticket cannot
                ' be invoiced twice on this note.
                For n = 0 To UBound(Tickets)
                    If IDSaldar = Tickets(n).ID Then
                        Call Mensaje.Mensaje("El ID que intentas cobrar ya lo capturaste en esta nota.", "", True, False, True)
                        Exit Sub
                    End If
                Next
            End If

            ' The ticket's STATUS must match TIPO: "A" when GloActivos is set, otherwise "P" when
            ' GloPagados is set.
            If GloActivos = True Then TIPO = "A" Else If GloPagados = True Then TIPO = "P"
            Dim Caj As String

            Me.Cursor = Cursors.WaitCursor

            ' Cash-collection registers keep tickets in the CABEZAS_PAGOS/PARTIDAS_PAGOS tables,
            ' other registers in CABEZAS/PARTIDAS. Both queries return the same columns, so the
            ' loop below reads either result.
            If TIPOCAJA = "COBROS" Then
                Query = "SELECT PARTIDAS_PAGOS.CODIGO, PARTIDAS_PAGOS.PRECIO_LISTA, PARTIDAS_PAGOS.PRECIO_SIVA, PARTIDAS_PAGOS.CANTIDAD, PARTIDAS_PAGOS.IVA_PORC, PARTIDAS_PAGOS.IEPS_PORC, CABEZAS_PAGOS.ID, CABEZAS_PAGOS.FORMA_PAGO, PARTIDAS_PAGOS.DESCUENTO_PORC, CABEZAS_PAGOS.CAJA, CABEZAS_PAGOS.REFERENCIA " & _
               " FROM CABEZAS_PAGOS INNER JOIN PARTIDAS_PAGOS ON CABEZAS_PAGOS.ID = PARTIDAS_PAGOS.IDVENTA " & _
               "WHERE CABEZAS_PAGOS.ID = " & IDSaldar & " AND CABEZAS_PAGOS.STATUS='" & TIPO & "' " & _
               " ORDER BY PARTIDAS_PAGOS.ID"
            Else
                Query = "SELECT PARTIDAS.CODIGO, PARTIDAS.PRECIO_LISTA, PARTIDAS.PRECIO_SIVA, PARTIDAS.CANTIDAD, PARTIDAS.IVA_PORC, PARTIDAS.IEPS_PORC, CABEZAS.ID, CABEZAS.FORMA_PAGO, PARTIDAS.DESCUENTO_PORC, CABEZAS.CAJA, CABEZAS.REFERENCIA " & _
                " FROM CABEZAS INNER JOIN PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA " & _
                "WHERE CABEZAS.ID = " & IDSaldar & " AND CABEZAS.STATUS='" & TIPO & "' " & _
                " ORDER BY PARTIDAS.ID"
            End If

            Dim Pon As New clsConexiones.clsConexiones
            ' On a failed connection the cursor is restored before leaving, so the form is not
            ' left showing the wait cursor.
            If Not Pon.ConexionPoncho(CnSAP) Then Me.Cursor = Cursors.Default() : Exit Sub
            Rs = New DataTable
            Rs = Pon.LeerSQL(Query, CnSAP)

            ' No rows means the ID does not exist or has no header with the required status, which
            ' the message describes as not found, cancelled or invoiced.
            If Rs.Rows.Count = 0 Then
                Me.Cursor = Cursors.Default()
                CnSAP.Close()
                Call Mensaje.Mensaje("Folio no encontrado, ticket cancelado o facturado.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            End If

            ' When CR is zero, filling starts at the grid's last existing row. Example: a grid
            ' holding one empty row gives CR = 0, and a grid with three rows gives CR = 2.
            If CR = 0 Then
                CR = Grid.Rows.Count - 1
            End If

            ' One row is added for each ticket line, so rows CR to CR + lines - 1 exist. Example:
            ' one grid row and a three-line ticket give four rows; lines go to rows 0, 1 and 2,
            ' and CR ends at 3.
            Grid.Rows.Add(Rs.Rows.Count)
            CT = CT + 1
            ' Tickets grows by one slot, keeping earlier entries, and this ticket is stored at the
            ' new last index CT.
            ReDim Preserve Tickets(CT)
            Tickets(CT).Caja = CajaSaldar
            Tickets(CT).ID = IDSaldar
            Tickets(CT).Referencia = Rs(0).Item("REFERENCIA")
            ' Payment method and ID come from the first row, because every row shares the same
            ' header.
            FPagoNota = Rs(0).Item("FORMA_PAGO")
            IDSaldar = Rs(0).Item("ID")
            NotaAccess = True

            For n = 0 To Rs.Rows.Count - 1
                Caj = Rs(n).Item("CAJA")
                CodigoArt = Rs(n).Item("CODIGO")
                Cantidad = Math.Round(Rs(n).Item("CANTIDAD"), 4)
                Precio = Rs(n).Item("PRECIO_LISTA")
                TasaIva = Rs(n).Item("IVA_PORC")
                TasaIEPS = Rs(n).Item("IEPS_PORC")
                ' When chkIVA is visible, the list price is treated as including IVA and the tax
                ' is removed. Example: 116.00 at 16% gives 116 / 1.16 = 100.00.
                If chkIVA.Visible = True Then Precio = Precio / (1 + (TasaIva / 100))
                TasaDes = Rs(n).Item("DESCUENTO_PORC")


                'BAJAMOS LAS PARTIDAS A TABLA RENGLONES **********************************
                Grid.Item(Grid.Columns("UMED").Index, CR).Value = "NA"
                Grid.Item(Grid.Columns("CODIGO").Index, CR).Value = CodigoArt
                Grid.Item(Grid.Columns("CANTIDAD").Index, CR).Value = Cantidad
                Grid.Item(Grid.Columns("%DESCTO").Index, CR).Value = TasaDes
                Grid.Item(Grid.Columns("PRECIO").Index, CR).Value = Precio

                ' LLenaRenglon is called only after code, quantity, discount and price are in the
                ' row, so it works on the complete line.
                Call LLenaRenglon(CR, False)
                CR = CR + 1

            Next

            Dim T016 As T016
            ' BonificaTicket runs before the connection is closed, because it is passed the same
            ' open connection.
            T016 = BonificaTicket(IDSaldar, Pon, CnSAP)

            Dim CajaActual As Integer
            CajaActual = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)
            CnSAP.Close()
            ' Caj holds the register of the last line read; it is added with the ID to the
            ' observations as a trace of the ticket.
            txtObservaciones.Text = txtObservaciones.Text & " CAJA: " & Caj & "  ID: [" & txtID.Texto & "]  "
            Dim renglon As DataGridView
            renglon = Grid
            renglon = Nothing

            EsTicket = True
            groupNota.Visible = False
            ' Once rows are loaded, document type and price list are locked so they cannot change
            ' under the lines already priced.
            If CR > 0 Then cboDocumento.Enabled = False : cboPrecio.Enabled = False Else cboDocumento.Enabled = True : cboPrecio.Enabled = True
            Me.Cursor = Cursors.Default()
        Catch ex As Exception
            Me.Cursor = Cursors.Default()
            CnSAP.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same load as MeteTicketPoncho, but it uses the Conexion connection and does not change the
    ''' cursor.
    ''' </summary>
    Private Sub MeteTicket()
        Dim CnSAP As New SqlClient.SqlConnection
        Try
            Dim n As Integer
            Dim TIPO As String
            Dim Rs As DataTable
            Dim Query As String
            Dim CodigoArt As String
            Dim Cantidad As Double
            Dim TasaDes As Double
            Dim TasaIva As Double
            Dim TasaIEPS As Double
            Dim Precio As Double
            Dim Lote As String

            If Len(txtID.Texto) = 0 Then
                Call Mensaje.Mensaje("Debes especificar el número de ID.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            End If
            IDSaldar = Val(txtID.Texto)

            'VALIDA QUE NO EXISTA
            If ArrayNulo() = False Then
                For n = 0 To UBound(Tickets)
                    If IDSaldar = Tickets(n).ID Then
                        Call Mensaje.Mensaje("El ID que intentas cobrar ya lo capturaste en esta nota.", "", True, False, True)
                        Exit Sub
                    End If
                Next
            End If

            If GloActivos = True Then TIPO = "A" Else If GloPagados = True Then TIPO = "P"
            Dim Caj As String
            If TIPOCAJA = "COBROS" Then
                Query = "SELECT PARTIDAS_PAGOS.CODIGO, PARTIDAS_PAGOS.PRECIO_LISTA, PARTIDAS_PAGOS.PRECIO_SIVA, PARTIDAS_PAGOS.CANTIDAD, PARTIDAS_PAGOS.IVA_PORC, PARTIDAS_PAGOS.IEPS_PORC, CABEZAS_PAGOS.ID, CABEZAS_PAGOS.FORMA_PAGO, PARTIDAS_PAGOS.DESCUENTO_PORC, CABEZAS_PAGOS.CAJA, CABEZAS_PAGOS.REFERENCIA " & _
               " FROM CABEZAS_PAGOS INNER JOIN PARTIDAS_PAGOS ON CABEZAS_PAGOS.ID = PARTIDAS_PAGOS.IDVENTA " & _
               "WHERE CABEZAS_PAGOS.ID = " & IDSaldar & " AND CABEZAS_PAGOS.STATUS='" & TIPO & "' " & _
               " ORDER BY PARTIDAS_PAGOS.ID"
            Else
                Query = "SELECT PARTIDAS.CODIGO, PARTIDAS.PRECIO_LISTA, PARTIDAS.PRECIO_SIVA, PARTIDAS.CANTIDAD, PARTIDAS.IVA_PORC, PARTIDAS.IEPS_PORC, CABEZAS.ID, CABEZAS.FORMA_PAGO, PARTIDAS.DESCUENTO_PORC, CABEZAS.CAJA, CABEZAS.REFERENCIA " & _
                " FROM CABEZAS INNER JOIN PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA " & _
                "WHERE CABEZAS.ID = " & IDSaldar & " AND CABEZAS.STATUS='" & TIPO & "' " & _
                " ORDER BY PARTIDAS.ID"
            End If


            Dim Pon As New clsConexiones.clsConexiones
            ' A failed connection exits with no message and nothing to close.
            If Not Pon.Conexion(CnSAP) Then Exit Sub
            Rs = New DataTable
            Rs = Pon.LeerSQL(Query, CnSAP)

            If Rs.Rows.Count = 0 Then
                CnSAP.Close()
                Call Mensaje.Mensaje("Folio no encontrado, ticket cancelado o facturado.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            End If

            ' Same start-row rule as MeteTicketPoncho: when CR is zero, filling starts at the last
            ' existing grid row.
            If CR = 0 Then
                CR = Grid.Rows.Count - 1
            End If


            Grid.Rows.Add(Rs.Rows.Count)
            CT = CT + 1

            ' The new ticket is appended at index CT, so the duplicate check in later calls sees
            ' it.
            ReDim Preserve Tickets(CT)
            Tickets(CT).Caja = CajaSaldar
            Tickets(CT).ID = IDSaldar
            Tickets(CT).Referencia = Rs(0).Item("REFERENCIA")
            FPagoNota = Rs(0).Item("FORMA_PAGO")
            IDSaldar = Rs(0).Item("ID")
            NotaAccess = True

            For n = 0 To Rs.Rows.Count - 1
                Caj = Rs(n).Item("CAJA")
                CodigoArt = Rs(n).Item("CODIGO")
                Cantidad = Math.Round(Rs(n).Item("CANTIDAD"), 4)
                Precio = Rs(n).Item("PRECIO_LISTA")
                TasaIva = Rs(n).Item("IVA_PORC")
                TasaIEPS = Rs(n).Item("IEPS_PORC")
                ' Removes IVA from the list price when chkIVA is visible, as in MeteTicketPoncho.
                If chkIVA.Visible = True Then Precio = Precio / (1 + (TasaIva / 100))
                TasaDes = Rs(n).Item("DESCUENTO_PORC")


                ''BAJAMOS LAS PARTIDAS A TABLA RENGLONES **********************************
                Grid.Item(Grid.Columns("UMED").Index, CR).Value = "NA"
                Grid.Item(Grid.Columns("CODIGO").Index, CR).Value = CodigoArt
                Grid.Item(Grid.Columns("CANTIDAD").Index, CR).Value = Cantidad
                Grid.Item(Grid.Columns("%DESCTO").Index, CR).Value = TasaDes
                Grid.Item(Grid.Columns("PRECIO").Index, CR).Value = Precio

                Call LLenaRenglon(CR, False)
                CR = CR + 1

            Next

            Dim T016 As T016
            ' Called while CnSAP is still open, because it uses the same connection.
            T016 = BonificaTicket(IDSaldar, Pon, CnSAP)

            Dim CajaActual As Integer
            CajaActual = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)
            CnSAP.Close()
            txtObservaciones.Text = txtObservaciones.Text & " CAJA: " & Caj & "  ID: [" & txtID.Texto & "]  "
            Dim renglon As DataGridView
            renglon = Grid
            renglon = Nothing

            EsTicket = True
            groupNota.Visible = False
            If CR > 0 Then cboDocumento.Enabled = False : cboPrecio.Enabled = False Else cboDocumento.Enabled = True : cboPrecio.Enabled = True
        Catch ex As Exception
            ' Errors close the connection and show the message; no cursor reset is needed here.
            CnSAP.Close()
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Tickets can only be invoiced once a client name has been entered.
    ''' </summary>
    Private Sub btnFactNotas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFactNotas.Click
        If Len(txtNombreCliente.Texto) = 0 Then
            Call Mensaje.Mensaje("No has especificado el cliente al que se le facturará(n) el(los) ticket(s).", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        ' The day panel is hidden first so the two panels are never shown together.
        groupDia.Visible = False

        ' The button toggles the ticket panel. Opening it clears the ID, points the form's cancel
        ' action at btnClose so Esc hides the panel, and puts focus on the ID field.
        If groupNota.Visible = False Then
            groupNota.Visible = True
            txtID.Texto = ""
            Me.CancelButton = Me.btnClose
            txtID.Enfoca()
        Else
            groupNota.Visible = False
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        groupNota.Visible = False
    End Sub

    ''' <summary>
    ''' When Paper is set, period invoices are refused here and the user is sent to the
    ''' period-invoice module.
    ''' </summary>
    Private Sub btnFactDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFactDia.Click
        If Paper = True Then
            MsgBox("La factura del perido la debes de realizar desde el modulo de facturas de periodo")
            Exit Sub
        End If

        groupNota.Visible = False
        ' The day panel is moved to the ticket panel's top so both appear in the same place, and
        ' Esc is pointed at its own close button.
        groupDia.Top = groupNota.Top
        groupDia.Visible = True
        Me.CancelButton = btnCloseFactDia
    End Sub
End Class

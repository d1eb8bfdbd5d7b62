' Fills the invoice grid of frmFacturas from stored sales in one of two ways: one summary row per
' sale header in a date range and status, or the detail lines of a single ticket looked up by ID.
' The button handlers show or hide the day and ticket panels, and CargaNotasXDia and MeteTicket do
' the loading. Both open a connection with clsConexiones.Conexion, read a DataTable with LeerSQL
' and write grid cells by column name. They then lock the grid to programmatic edits, append a
' blank row, and disable the document and price combos while lines exist. Form-level state such as
' Tickets, CT, CR, IDSaldar and the access flags keeps track of what was loaded for the rest of
' the form.
Imports clsConexiones.clsConexiones
Imports clsSaldarCtaACobrar
Imports clsCFDI.clsTimbrado33

Imports clsProcedures.clsDatosCliente
Imports clsCxC.cCuentasCobrar
Imports clsCalculos.clsCalculos
Imports clsFormasPago.clsFormasPago
Imports clsMinv.cMovimientoInv

Imports Newtonsoft
Imports System.Net.Mail

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

#Region "Facturas x Dia"
    ''' <summary>
    ''' Clears the grid and builds one line per CABEZAS sale dated within the two date pickers. Each
    ''' line is a single "ACT" unit whose amounts are copied straight from the sale header rather
    ''' than computed.
    ''' </summary>
    Private Sub CargaNotasXDia()

        EsFacturaMostrCFDI33 = True

        ' These flags are set before the connection attempt, so they stay True even if the method
        ' exits early.
        FactDiaAccess = True

        Dim r As Integer = 0, y As Integer, ctrlADGVCxC As New clsConexiones.clsConexiones, cnCxC As New SqlClient.SqlConnection,
            sSqlCxC As String, Registro As Object
        Dim i As Integer
        Dim Precio As Double, Fecha As Date = txtFechaFactIni.Fecha

        Dim Periodo As String, Status As String

        Grid.Rows.Clear()

        If ctrlADGVCxC.Conexion(cnCxC) = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' Both checkboxes ticked select A and P sales. Otherwise GloActivos or GloPagados picks
        ' one status, and with neither the filter "1=0" matches nothing, leaving only the trailing
        ' blank row.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            Status = "dbo.CABEZAS.STATUS  IN('A','P')"
        Else
            If GloActivos = True Then
                Status = "dbo.CABEZAS.STATUS ='A'"
            ElseIf GloPagados = True Then
                Status = "dbo.CABEZAS.STATUS ='P'"
            Else
                Status = "1=0"
            End If
        End If

        ' Both ends are sent as yyyyMMdd text, and BETWEEN includes both days, so equal pickers
        ' load a single day.
        Periodo = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        Dim FechaFin As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        ' The pickers are disabled once used, so the range cannot change after the lines are
        ' loaded.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False

        Dim miTablaCxC As New DataTable
        sSqlCxC = "SELECT dbo.CABEZAS.CAJA, " &
            "dbo.CABEZAS.FOLIO, " &
            " dbo.CABEZAS.FECHA, " &
            "dbo.CABEZAS.STATUS, " &
            "dbo.CABEZAS.TOTALANTESDESC AS NETO, " &
            "dbo.CABEZAS.SUBTOTAL_ANTES_DESC AS SUB_ANTES, " &
            "CABEZAS.DESCUENTO_MONTO, " &
            "CABEZAS.SUBTOTAL_DESP_DESC AS SUB_DESP, " &
            "CABEZAS.IVA, " &
            "CABEZAS.IEPS, " &
            " CABEZAS.TOTAL " &
            "FROM " &
            " CABEZAS WHERE CABEZAS.FECHA BETWEEN '" & Periodo & "' AND '" & FechaFin & "' " &
            " AND " & Status & " ORDER BY dbo.CABEZAS.FOLIO"
        miTablaCxC = ctrlADGVCxC.LeerSQL(sSqlCxC, cnCxC)

        FactDiaAccess = True
        If miTablaCxC.Rows.Count <> 0 Then

            ' Rows are created in one call after Clear, so r can address them from index 0 in step
            ' with the table rows.
            Grid.Rows.Add(miTablaCxC.Rows.Count)

            For Each Registro In miTablaCxC.Rows 'Obtenemos los valores que se emplearan en los calculos
                Grid("UMED", r).Value = "NA"
                Grid("RENGLON", r).Value = r + 1
                Grid("CANTIDAD", r).Value = 1
                Grid("CODIGO", r).Value = "ACT"
                i = CInt(y.ToString)
                If Len(i) = 1 Then i = "0" & i

                Fecha = CDate(Registro("FECHA"))
                Grid("DESCRIPCION", r).Value = "VENTAS FOLIO [" & Registro("FOLIO") & "]"

                Precio = Registro("NETO")

                ' With chkIVA visible, the price is the pre-tax subtotal before discount
                ' (SUB_ANTES) instead of TOTALANTESDESC.
                If chkIVA.Visible = True Then Precio = Registro("SUB_ANTES")
                Grid("PRECIO", r).Value = Precio
                Grid("SUBTOTAL", r).Value = Registro("SUB_ANTES")
                Grid("%DESCTO", r).Value = 0
                Grid("DESCUENTO", r).Value = Registro("DESCUENTO_MONTO")
                Grid("PREC_DESC", r).Value = Registro("SUB_DESP")
                Grid("SUB_DESC", r).Value = Registro("SUB_DESP")

                ' The 8 and 16 rates are fixed labels; the IEPS and IVA amounts themselves come
                ' from the header.
                Grid("%IEPS", r).Value = 8
                Grid("%IVA", r).Value = 16
                Grid("IVA", r).Value = Registro("IVA")

                Grid("TOTAL", r).Value = Registro("TOTAL")


                Grid("IEPS", r).Value = Registro("IEPS")

                r += 1
            Next

            ' Totales runs only when at least one sale was loaded.
            Totales()
        End If

        Grid.Refresh()
        cnCxC.Close()
        Me.Cursor = Cursors.Default

        With Me.Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' A blank row is always appended after locking the grid, even when the query returned
            ' nothing.
            .Rows.Add()
        End With
        groupDia.Visible = False

        ' r is the number of sales loaded; any value above zero keeps the document and price-list
        ' combos disabled.
        If r > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Period invoicing is refused while Paper is True. Otherwise the day panel takes the ticket
    ''' panel's place and Escape triggers btnCloseFactDia.
    ''' </summary>
    Private Sub btnFactDia_Click(sender As System.Object, e As System.EventArgs) Handles btnFactDia.Click

        If Paper = True Then
            MsgBox("La factura del perido la debes de realizar desde el modulo de facturas de periodo")
            Exit Sub
        End If

        groupNota.Visible = False
        groupDia.Top = groupNota.Top

        groupDia.Visible = True
        Me.CancelButton = btnCloseFactDia
    End Sub
#End Region

#Region "Facturas x Notas"
    ''' <summary>
    ''' A customer name is required first. The button toggles the ticket panel; opening it clears
    ''' the ID, focuses it and binds Escape to btnClose.
    ''' </summary>
    Private Sub btnFactNotas_Click(sender As System.Object, e As System.EventArgs) Handles btnFactNotas.Click
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado el cliente al que se le facturará(n) el(los) ticket(s).", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If
        groupDia.Visible = False
        If groupNota.Visible = False Then
            groupNota.Visible = True
            txtID.Texto = ""
            Me.CancelButton = btnClose
            txtID.Enfoca()
        Else
            groupNota.Visible = False
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        groupNota.Visible = False
    End Sub
#End Region

#Region "Tickets"


    ''' <summary>
    ''' Appends the lines of one ticket ID after any lines already in the grid. It records the
    ''' ticket in Tickets so the same ID is refused later, and adds its CAJA and ID to the
    ''' observations.
    ''' </summary>
    Private Sub MeteTicket()

        Dim i As Integer
        Dim cnCxC As New SqlClient.SqlConnection

        Try

            If Len(txtID.Texto) = 0 Then
                Mensaje.Mensaje("Debes especificar el número de ID.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            Else
                IDSaldar = CLng(Val(txtID.Texto))
            End If

            ' The duplicate scan runs only when ArrayNulo reports that Tickets already holds
            ' entries.
            If ArrayNulo() = False Then

                For i = 0 To UBound(Tickets)
                    If IDSaldar = Tickets(i).ID Then
                        Mensaje.Mensaje("El ID que intentas cobrar ya lo capturaste en esta nota.", "", True, False, True)
                        Exit Sub
                    End If
                Next

            End If

            ' With neither flag set, Status stays Nothing, which VB concatenates as an empty
            ' string in the query.
            Dim Status As String
            If GloActivos = True Then
                Status = "A"
            ElseIf GloPagados = True Then
                Status = "P"
            End If

            Dim ctrlADGVCxC As New clsConexiones.clsConexiones,
                sSqlCxC As String, Caja As String, SERIE As String

            ' COBROS boxes read the _PAGOS tables and others read CABEZAS/PARTIDAS. Both queries
            ' use the same aliases, so the loop below serves either. CANTIDAD is net of returns: 5
            ' sold with 2 returned gives 3.
            If TIPOCAJA = "COBROS" Then
                sSqlCxC = "SELECT PARTIDAS_PAGOS.CODIGO, " &
                    "PARTIDAS_PAGOS.PRECIO_LISTA, " &
                    "PARTIDAS_PAGOS.PRECIO_SIVA, " &
                    "PARTIDAS_PAGOS.CANTIDAD - PARTIDAS_PAGOS.DEVOLUCIONES AS CANTIDAD, " &
                    "PARTIDAS_PAGOS.IVA_PORC, " &
                    "PARTIDAS_PAGOS.IEPS_PORC, " &
                    "CABEZAS_PAGOS.ID, " &
                    "CABEZAS_PAGOS.FORMA_PAGO, " &
                    "PARTIDAS_PAGOS.DESCUENTO_PORC, " &
                    "CABEZAS_PAGOS.CAJA, " &
                    "CABEZAS_PAGOS.REFERENCIA " &
                    " FROM CABEZAS_PAGOS INNER JOIN PARTIDAS_PAGOS ON CABEZAS_PAGOS.ID = PARTIDAS_PAGOS.IDVENTA WHERE CABEZAS_PAGOS.ID = " & IDSaldar & " AND CABEZAS_PAGOS.STATUS='" & Status & "' " &
                    " ORDER BY PARTIDAS_PAGOS.ID"
            Else
                sSqlCxC = "SELECT PARTIDAS.CODIGO, " &
                    "PARTIDAS.PRECIO_LISTA, " &
                    "PARTIDAS.PRECIO_SIVA, " &
                    "PARTIDAS.CANTIDAD - PARTIDAS.DEVOLUCIONES  AS CANTIDAD, " &
                    "PARTIDAS.IVA_PORC, " &
                    "PARTIDAS.IEPS_PORC, " &
                    "CABEZAS.ID, " &
                    "CABEZAS.FORMA_PAGO, " &
                    "PARTIDAS.DESCUENTO_PORC, " &
                    "CABEZAS.CAJA, " &
                    "CABEZAS.REFERENCIA " &
                    " FROM CABEZAS INNER JOIN PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA WHERE CABEZAS.ID = " & IDSaldar & " AND CABEZAS.STATUS='" & Status & "' " &
                    " ORDER BY PARTIDAS.ID"
            End If

            If ctrlADGVCxC.Conexion(cnCxC) = False Then Exit Sub

            Dim miTablaCxC As New DataTable
            miTablaCxC = ctrlADGVCxC.LeerSQL(sSqlCxC, cnCxC)
            ' An empty result leaves Tickets, CT and the grid untouched.
            If miTablaCxC.Rows.Count = 0 Then
                Mensaje.Mensaje("Folio no encontrado, ticket cancelado o facturado.", "", True, False, True)
                cnCxC.Close()
                txtID.Enfoca()
                Exit Sub
            End If
            ' CR of zero means nothing was appended yet. Writing then starts at the last existing
            ' row, which a previous load leaves blank, so that row is overwritten rather than
            ' skipped.
            If CR = 0 Then CR = Grid.Rows.Count - 1


            Dim CantidadProd As Double, Precio As Double, Descuento As Double,
            NETO As Double, IEPS_Porc As Double

            Grid.Rows.Add(miTablaCxC.Rows.Count)


            ' Tickets grows to index CT, and the new last slot holds this ticket's box, ID and
            ' reference from the first row.
            CT += 1
            ReDim Preserve Tickets(CT)
            Tickets(CT).Caja = CajaSaldar
            Tickets(CT).ID = IDSaldar
            Tickets(CT).Referencia = miTablaCxC(0)("REFERENCIA")
            FPagoNota = miTablaCxC(0)("FORMA_PAGO")
            ' IDSaldar is replaced by the ID stored in the database for the ticket.
            IDSaldar = miTablaCxC(0)("ID")
            NotaAccess = True
            For i = 0 To miTablaCxC.Rows.Count - 1
                Caja = miTablaCxC(i)("CAJA")
                SERIE = miTablaCxC(i)("CODIGO")
                CantidadProd = Math.Round(miTablaCxC(i)("CANTIDAD"), 4)
                Precio = miTablaCxC(i)("PRECIO_LISTA")
                ' Despite its name, NETO holds the line's VAT percentage here.
                NETO = miTablaCxC(i)("IVA_PORC")
                IEPS_Porc = miTablaCxC(i)("IEPS_PORC")

                ' With chkIVA visible, VAT is removed from the list price: 116 at 16% becomes 116
                ' / 1.16 = 100.
                If chkIVA.Visible = True Then Precio = Precio / (1 + NETO / 100)
                Descuento = miTablaCxC(i)("DESCUENTO_PORC")
                Grid(Grid.Columns("UMED").Index, CR).Value = "NA"
                Grid(Grid.Columns("CODIGO").Index, CR).Value = SERIE
                Grid(Grid.Columns("CANTIDAD").Index, CR).Value = CantidadProd
                Grid(Grid.Columns("%DESCTO").Index, CR).Value = Descuento
                Grid(Grid.Columns("PRECIO").Index, CR).Value = Precio
                ' Only unit, code, quantity, discount and price are written here; LLenaRenglon
                ' receives row CR with False for the rest.
                LLenaRenglon(CR, False)
                CR += 1
            Next

            Dim miResultado As Integer
            miResultado = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS",
                                                         "CAJA", 1)

            cnCxC.Close()
            ' Caja keeps the value from the last line read, so a ticket mixing boxes reports only
            ' the last one.
            txtObservaciones.Text += " CAJA: " & Caja & "  ID: [" & txtID.Texto & "]  "
            With Me.Grid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Rows.Add()
            End With

            EsTicket = True

            groupNota.Visible = False

            ' CR is the next free row index, so any appended line keeps the document and price
            ' combos disabled.
            If CR > 0 Then
                cboDocumento.Enabled = False
                cboPrecio.Enabled = False
            Else
                cboDocumento.Enabled = True
                cboPrecio.Enabled = True
            End If

        Catch ex As Exception
            ' Any failure closes the connection and shows the exception text.
            cnCxC.Close()
            MsgBox(ex.Message)
        End Try


    End Sub

#End Region

End Class

' Loads existing sales from the CABEZAS header and PARTIDAS detail tables into the invoice grid,
' either one ticket at a time or as a date range of sale headers. MeteTicket appends a ticket's
' item lines after the rows already in the grid. It records each ticket in the Tickets array so
' the same ticket is not added twice, and it carries the row cursor CR across calls.
' CargaNotasXDia instead clears the grid and writes one summary line per sale header. The button
' handlers show or hide the groupNota and groupDia panels, and both loaders end by locking the
' grid against user edits and adding one trailing row.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports clsCalculos.clsCalculos
Imports clsDocto.clsDocto
Imports clsMinv.clsMovsInv
Imports clsCxC.clsCxC
Imports clsCFDI.clsCFDI
Imports ClassLibrary1
Imports clsClientes.clsClientes
Imports clsCrearTablas.clsCrearTablas
Imports Newtonsoft.Json
Imports ReportesImpresiones.clsReportesFacturas

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    Private Sub MeteTicket()

        Dim Conexion As New SqlConnection

        Try

            ' A reference ID is required; Val converts the typed text, so non-numeric text gives 0
            ' rather than an error.
            If Len(txtID.Texto) = 0 Then
                MsgBox("Debes especificar el número de Referencia.")
                txtID.Enfoca()
                Exit Sub
            Else
                IDSaldar = Val(txtID.Texto)
            End If

            ' Rejects an ID already stored in Tickets, so one ticket cannot be billed twice on
            ' this note.
            If Not ArrayNulo() Then
                For I As Integer = 0 To Tickets.Length - 1
                    If IDSaldar = Tickets(I).ID Then
                        MsgBox("El ID que intentas cobrar ya lo capturaste en esta nota.")
                        Exit Sub
                    End If
                Next
            End If

            Dim Status As String
            ' GloActivos is checked first, so only status A matches when both flags are set.
            If GloActivos Then
                Status = "A"
            ElseIf GloPagados Then
                Status = "P"
            End If

            ' Returns one row per line item with the header columns repeated on each row; ordering
            ' by PARTIDAS.ID keeps the items in their entry order.
            Dim ST As String = "SELECT PARTIDAS.CODIGO, " &
                               "PARTIDAS.PRECIO_LISTA, PARTIDAS.PRECIO_SIVA, PARTIDAS.CANTIDAD, PARTIDAS.IVA_PORC, CABEZAS.ID, CABEZAS.FORMA_PAGO, " &
                               "PARTIDAS.DESCUENTO_PORC, CABEZAS.CAJA, CABEZAS.REFERENCIA  FROM CABEZAS INNER JOIN " &
                               "PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA WHERE CABEZAS.ID = " & IDSaldar &
                               " AND CABEZAS.STATUS='" & Status & "' " &
                               " ORDER BY PARTIDAS.ID"

            Dim Con As New clsConexiones.clsConexiones

            If Not Con.Conexion(Conexion) Then Exit Sub

            Dim DT As New DataTable()
            DT = Con.LeerSQL(ST, Conexion)

            ' An empty result covers both an unknown ID and a ticket whose status does not match
            ' the one selected above.
            If DT.Rows.Count = 0 Then
                Mensaje.Mensaje("Folio no encontrado o ticket cancelado o facturado.", "", True, False, True)
                Conexion.Close()
                txtID.Enfoca()
                Exit Sub
            End If

            ' CR is the grid row where the next item is written and it persists across tickets;
            ' when it is zero, writing starts at the grid's last row, e.g. row 2 when the grid has
            ' 3 rows.
            If CR = 0 Then
                CR = Grid.Rows.Count - 1
            End If

            ' Rows are added before the loop so that every index from CR to CR plus the item count
            ' minus one exists when it is written.
            Grid.Rows.Add(DT.Rows.Count)
            Dim ClaveProd As String
            Dim CantTmp As Double

            ' CT indexes the last stored ticket; ReDim Preserve grows Tickets by one entry and
            ' keeps the earlier ones.
            CT = CT + 1
            ReDim Preserve Tickets(CT)
            Tickets(CT).Caja = CajaSaldar
            Tickets(CT).ID = IDSaldar
            Tickets(CT).Referencia = DT(0).Item("REFERENCIA")
            ' Header fields are taken from the first row, since every row of the join carries the
            ' same header values.
            FPagoNota = DT(0).Item("FORMA_PAGO")
            IDSaldar = DT(0).Item("ID")
            NotaAccess = True

            Dim Caja As String
            Dim PrecioLista, IvaPorc, Descto As Double


            For I As Integer = 0 To DT.Rows.Count - 1 Step 1
                Caja = DT(I).Item("CAJA")
                ClaveProd = DT(I).Item("CODIGO")
                CantTmp = Math.Round(DT(I).Item("CANTIDAD"), 4)
                PrecioLista = DT(I).Item("PRECIO_LISTA")
                IvaPorc = DT(I).Item("IVA_PORC")
                ' When chkIVA is visible, the VAT-inclusive list price is turned into a pre-VAT
                ' price, e.g. 116 with IVA_PORC 16 gives 116 / 1.16 = 100.
                If chkIVA.Visible Then PrecioLista = PrecioLista / (1 + (IvaPorc / 100))

                Descto = DT(I).Item("DESCUENTO_PORC")

                Grid.Item(Grid.Columns("UMED").Index, CR).Value = "NA"
                Grid.Item(Grid.Columns("CODIGO").Index, CR).Value = ClaveProd
                Grid.Item(Grid.Columns("CANTIDAD").Index, CR).Value = CantTmp
                Grid.Item(Grid.Columns("%DESCTO").Index, CR).Value = Descto
                Grid.Item(Grid.Columns("PRECIO").Index, CR).Value = PrecioLista
                ' LLenaRenglon is called only after the row's code, quantity, discount and price
                ' cells have been set.
                LLenaRenglon(CR, False)

                CR = CR + 1

            Next

            Dim II As Integer
            ' BonificaTicket receives the open connection, so it must run before Conexion.Close
            ' below.
            Dim Bon As T016 = BonificaTicket(IDSaldar, Con, Conexion)

            II = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", 1)

            Conexion.Close()

            ' Caja holds the value from the last item row read by the loop.
            txtObservaciones.Text = txtObservaciones.Text & " CAJA: " & Caja & "  ID: [" & txtID.Texto & "]  "

            With Grid

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .Rows.Add()

            End With

            EsTicket = True
            groupNota.Visible = False
            ' Once rows have been loaded, the document type and price list combos are locked so
            ' they cannot change under the loaded lines.
            If CR > 0 Then
                cboDocumento.Enabled = False
                cboPrecio.Enabled = False
            Else
                cboDocumento.Enabled = True
                cboPrecio.Enabled = True
            End If

        Catch ex As Exception
            ' Closes the connection on any failure, including failures after the data was read.
            Conexion.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnFactNotas_Click(sender As Object, e As EventArgs) Handles btnFactNotas.Click

        ' The client must be chosen first; after that the button toggles the ticket-ID panel and
        ' always hides the date panel.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado el cliente al que se le facturará(n) el(los) ticket(s).", "", True, False, True)
            txtCliente.Enfoca()
        Else

            groupDia.Visible = False
            If Not groupNota.Visible Then
                groupNota.Visible = True
                txtID.Texto = ""
                ' Makes Esc trigger btnClose while the ticket panel is open.
                CancelButton = btnClose
                txtID.Enfoca()
            Else
                groupNota.Visible = False
            End If
        End If


    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        groupNota.Visible = False
    End Sub
    Private Sub btnFactDia_Click(sender As Object, e As EventArgs) Handles btnFactDia.Click

        groupNota.Visible = False
        ' Places the date panel where the ticket panel sits, so the two share one spot on the
        ' form.
        groupDia.Top = groupNota.Top
        groupDia.Visible = True
        CancelButton = btnCloseFactDia

    End Sub

    Private Sub CargaNotasXDia()


        EsFacturaMostrCFDI33 = True

        FactDiaAccess = True


        Dim Fecha As Date
        Dim Start As Integer = 0



        Fecha = txtFechaFactIni.Fecha
        ' Unlike MeteTicket, this clears the grid, so any lines already loaded are replaced.
        Grid.Rows.Clear()

        Dim Con As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection

        If Not Con.Conexion(Conexion) Then Exit Sub

        Cursor = Cursors.WaitCursor

        Dim FechaStr, FechaStr2 As String
        Dim Caja As Integer
        Dim Monto As Integer
        Dim ST As String
        Dim Status As String
        ' Both checkboxes checked allows A and P; otherwise the global flags decide, and the
        ' condition 1=0 makes the query return no rows.
        If chkActivas.Checked And chkPagadas.Checked Then
            Status = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf GloActivos Then
            Status = "dbo.CABEZAS.STATUS ='A'"
        ElseIf GloPagados Then
            Status = "dbo.CABEZAS.STATUS ='P'"
        Else
            Status = "1=0"
        End If
        ' Dates are sent as yyyyMMdd text, and BETWEEN includes both end dates.
        FechaStr = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaStr2 = Format(txtFechaFactFin.Fecha, "yyyyMMdd")

        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False

        Dim DT As New DataTable

        ST = "SELECT dbo.CABEZAS.CAJA, dbo.CABEZAS.FOLIO, " &
             " dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.TOTALANTESDESC AS NETO, dbo.CABEZAS.SUBTOTAL_ANTES_DESC AS SUB_ANTES, CABEZAS.DESCUENTO_MONTO, " &
             "CABEZAS.SUBTOTAL_DESP_DESC AS SUB_DESP, CABEZAS.IVA, CABEZAS.TOTAL " &
             "FROM  CABEZAS " &
             "WHERE CABEZAS.FECHA BETWEEN '" & FechaStr & "' AND '" & FechaStr2 & "' " &
             " AND " & Status & " ORDER BY dbo.CABEZAS.FOLIO"

        DT = Con.LeerSQL(ST, Conexion)

        FactDiaAccess = True
        If DT.Rows.Count = 0 Then
        Else

            Dim Precio As Double
            Grid.Rows.Add(DT.Rows.Count)

            ' Each sale header becomes one line with quantity 1 and code ACT, carrying the
            ' header's own subtotal, discount, VAT and total.
            For Each Rw As Object In DT.Rows

                Grid.Item("UMED", Start).Value = "NA"
                Grid.Item("RENGLON", Start).Value = Start + 1
                Grid.Item("CANTIDAD", Start).Value = 1
                Grid.Item("CODIGO", Start).Value = "ACT"
                Monto = Caja.ToString
                If Len(Monto) = 1 Then
                    Monto = "0" & Monto
                End If

                Fecha = Rw!FECHA

                Grid.Item("DESCRIPCION", Start).Value = "VENTAS FOLIO [" & Rw!FOLIO & "]"
                Precio = Rw!NETO
                ' When chkIVA is visible, the pre-discount subtotal is used as the price instead
                ' of NETO.
                If chkIVA.Visible Then Precio = Rw!SUB_ANTES
                Grid.Item("PRECIO", Start).Value = Precio
                Grid.Item("SUBTOTAL", Start).Value = Rw!SUB_ANTES
                Grid.Item("%DESCTO", Start).Value = 0
                Grid.Item("DESCUENTO", Start).Value = Rw!DESCUENTO_MONTO
                Grid.Item("PREC_DESC", Start).Value = Rw!SUB_DESP
                Grid.Item("SUB_DESC", Start).Value = Rw!SUB_DESP
                ' The VAT rate column is always set to 16 here; the IVA amount itself comes from
                ' the header.
                Grid.Item("%IVA", Start).Value = 16
                Grid.Item("IVA", Start).Value = Rw!IVA
                Grid.Item("TOTAL", Start).Value = Rw!TOTAL
                Grid.Item("IEPS", Start).Value = 0
                Start = Start + 1
            Next
            ' Totales is called only when at least one sale was loaded.
            Totales()
        End If

        Grid.Refresh()

        Conexion.Close()
        Cursor = Cursors.Default

        With Grid

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Rows.Add()

        End With

        groupDia.Visible = False
        ' Start counts the lines written, so the combos are locked only when something was loaded.
        If Start > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If

    End Sub


End Class

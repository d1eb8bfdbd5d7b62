' Fills the invoice line grid with per-day sales summaries and negative bonus lines, restores grid
' layout, and handles vendor and history actions. With CFDI33 off, btnDia_Click groups sale items
' over a date range into one line per register, date, status and VAT rate, then walks each header
' through BonificaTicket, which uses TotalTicket, to build up bonus amounts split by VAT rate.
' Each grid row gets its quantity, price and rates before its index goes to Calculos. LLenaRenglon
' fills one row from a product code lookup. Column widths are saved to FACTURA.ini as they change
' and read back by AjustaGrid.
Imports clsConexiones.clsConexiones
Imports Ayuda = AyudaClientes
Imports clsClientes.clsClientes
Imports clsCalculos.clsCalculos
Imports clsCxC.clsCxC
Imports clsAccesos.clsAccesos
Imports clsInventario.clsInventario
Imports ReportesImpresiones.clsReportes
Imports clsFormasPago.clsFormasPago
Imports clsLimiteCredito
Imports clsCFDI.clsCFDI
Imports clsMensaje.clsMensaje
Imports clsTermica80.clsTermica80
Imports clsReportesCxC.clsReportesCxC
Imports BigText
Imports clsReportesFacturas.clsReportesFacturas
Imports clsCrearTablas.clsCrearTablas
Imports clsProcedures.clsProcedures
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCrypto.clsCrypto


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form


    Private Sub btnDia_Click(sender As Object, e As EventArgs) Handles btnDia.Click

        ' With CFDI33 on, the day load is handed to the notes or remissions loader, chosen by
        ' radNotas, and the customer is set to the counter code "MOSTR" with focus moved there.
        If CFDI33 Then
            If radNotas.Checked Then
                CargaNotasXDia()
            Else
                CargaRemisionesXDia()
            End If
            txtCliente.Texto = "MOSTR"
            txtCliente.Enfoca()
        Else


            Dim Renglon As Integer = 0
            Dim Fecha As Date = txtFechaFactIni.Fecha
            Grid.Rows.Clear()
            Dim cls As New clsConexiones.clsConexiones
            Dim cnx As New SqlClient.SqlConnection
            If Not cls.Conexion(cnx) Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            Dim Condicion As String
            Dim FechaIni, FechaFin As String
            ' Both checkboxes ticked gives statuses A and P. Otherwise GloActivos or GloPagados
            ' picks one status. With neither, "1=0" matches no header, so both queries below come
            ' back empty.
            If chkActivas.Checked And chkPagadas.Checked Then
                Condicion = "dbo.CABEZAS.STATUS  IN('A','P')"
            Else
                If GloActivos Then
                    Condicion = "dbo.CABEZAS.STATUS ='A'"
                ElseIf GloPagados Then
                    Condicion = "dbo.CABEZAS.STATUS ='P'"
                Else
                    Condicion = "1=0"
                End If
            End If
            ' Dates go in as yyyyMMdd literals and are compared with BETWEEN, so both the start
            ' and end days are included.
            FechaIni = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
            FechaFin = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
            ' The date boxes are locked once the load starts, so the range behind the loaded lines
            ' cannot be changed afterwards.
            txtFechaFactIni.Enabled = False
            txtFechaFactFin.Enabled = False
            Dim dtFacts As New DataTable
            Dim sSql, Excluye As String
            Excluye = ""
            ' The NF exclusion is a WHERE clause, so those items are dropped before grouping and
            ' never reach the sums.
            If chkNF.Checked Then
                Excluye = " WHERE dbo.INVENTARIO.LINEA <> 'NF' "
            End If
            ' Grouping by register, date, status and VAT rate means one day with two registers,
            ' each selling at 0 and 16 percent, gives four rows. The date and status filters sit
            ' in HAVING, which works because all those columns are grouped.
            sSql = "SELECT dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, " & _
                    "SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, " & _
                    "dbo.PARTIDAS.IVA_PORC " & _
                    "FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                    "dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & Excluye & _
                    " GROUP BY dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.PARTIDAS.IVA_PORC " & _
                    " HAVING dbo.CABEZAS.FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "' " & _
                    " AND " & Condicion & " ORDER BY dbo.CABEZAS.FECHA, dbo.CABEZAS.CAJA"


            dtFacts = cls.LeerSQL(sSql, cnx)

            ' The flag is set whether or not the query found rows.
            FactDiaAccess = True

            Dim Caja As Integer
            Dim k As Integer

            If dtFacts.Rows.Count = 0 Then
            Else
                ' All summary rows are added in one batch the size of the result, and Renglon then
                ' walks them from 0.
                Grid.Rows.Add(dtFacts.Rows.Count)
                For Each g As Object In dtFacts.Rows
                    Grid.Item("UMED", Renglon).Value = "NA"
                    Grid.Item("RENGLON", Renglon).Value = Renglon + 1
                    Grid.Item("CANTIDAD", Renglon).Value = 1

                    ' The code and description carry the VAT rate. For example, rate 16 on
                    ' register 2 gives code VTAS_T16 and a description ending with the date as
                    ' dd/MMM/yy.
                    Grid.Item("CODIGO", Renglon).Value = "VTAS_T" & g("IVA_PORC")
                    Caja = k.ToString
                    If Len(Caja) = 1 Then Caja = "0" & CStr(Caja)
                    Fecha = g("FECHA")
                    Grid.Item("DESCRIPCION", Renglon).Value = "VENTAS T" & g("IVA_PORC") & ", CAJA " & g("CAJA") & " DEL DIA " & Format(Fecha, "dd/MMM/yy")
                    ' Each summary line has quantity 1 and the group's summed TOTAL as price.
                    ' Price and rates are written before the row index goes to Calculos.
                    Grid.Item("PRECIO", Renglon).Value = g("TOTAL")
                    Grid.Item("%IVA", Renglon).Value = g("IVA_PORC")
                    Grid.Item("%IEPS", Renglon).Value = 0
                    Grid.Item("%DESCTO", Renglon).Value = 0

                    Calculos(Renglon)
                    Renglon = Renglon + 1
                Next
            End If

            Grid.Refresh()
            Dim Bety As Boolean
            Dim DevolBoni As String
            Bety = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False)
            ' Bonus lines are built only when Conf.ini holds a non-empty BONIFICACIONES value. An
            ' empty value skips the whole block.
            DevolBoni = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")

            Dim Boni0, Boni16 As Double
            Boni0 = 0
            Boni16 = 0
            If Len(DevolBoni) > 0 Then
                ' This reuses the same status condition and date range as the summary query, so
                ' the bonus covers the same headers ticket by ticket.
                sSql = "SELECT dbo.CABEZAS.ID, dbo.CABEZAS.FECHA FROM  dbo.CABEZAS  WHERE " & Condicion & _
                       " AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "' " & _
                       " ORDER BY CABEZAS.FECHA"
                Boni0 = 0
                Boni16 = 0
                dtFacts = cls.LeerSQL(sSql, cnx)
                Dim T As T016
                For Each W As Object In dtFacts.Rows
                    ID = W("ID")
                    Fecha = W("FECHA")
                    ' BonificaTicket returns negated amounts, so Math.Abs turns them back to
                    ' positive before they are totalled per rate.
                    T = BonificaTicket(ID, cls, cnx)
                    Boni0 += Math.Abs(T.Tasa0)
                    Boni16 += Math.Abs(T.Tasa16)

                Next
                ' Each non-zero total becomes one line with a negated price. For example, Boni16
                ' totalling 58 gives a BONIF_T16 line priced -58 at 16 percent VAT, and Boni0
                ' gives a BONIF_T0 line at 0 percent.
                If Boni0 > 0 Then

                    Boni0 = Boni0 * -1
                    ' Bonus rows are added one at a time because Renglon carries on after the
                    ' summary rows.
                    Grid.Rows.Add(1)

                    Grid.Item("UMED", Renglon).Value = "NA"
                    Grid.Item("RENGLON", Renglon).Value = Renglon + 1
                    Grid.Item("CANTIDAD", Renglon).Value = 1
                    Grid.Item("CODIGO", Renglon).Value = "BONIF_T0"
                    Caja = k.ToString
                    If Len(Caja) = 1 Then Caja = "0" & CStr(Caja)


                    Grid.Item("DESCRIPCION", Renglon).Value = "BONIFICACIONES DEL PERIODO "
                    Grid.Item("PRECIO", Renglon).Value = Boni0
                    Grid.Item("%IVA", Renglon).Value = 0
                    Grid.Item("%IEPS", Renglon).Value = 0
                    Grid.Item("%DESCTO", Renglon).Value = 0
                    Calculos(Renglon)
                    Renglon = Renglon + 1
                End If
                If Boni16 > 0 Then

                    Boni16 = Boni16 * -1
                    Grid.Rows.Add(1)

                    Grid.Item("UMED", Renglon).Value = "NA"
                    Grid.Item("RENGLON", Renglon).Value = Renglon + 1
                    Grid.Item("CANTIDAD", Renglon).Value = 1
                    Grid.Item("CODIGO", Renglon).Value = "BONIF_T16"
                    Caja = k.ToString
                    If Len(Caja) = 1 Then Caja = "0" & CStr(Caja)


                    Grid.Item("DESCRIPCION", Renglon).Value = "BONIFICACIONES DEL PERIODO "
                    Grid.Item("PRECIO", Renglon).Value = Boni16
                    Grid.Item("%IVA", Renglon).Value = 16
                    Grid.Item("%IEPS", Renglon).Value = 0
                    Grid.Item("%DESCTO", Renglon).Value = 0
                    Calculos(Renglon)
                    Renglon = Renglon + 1
                End If
            End If
            ' The connection stays open through both queries and every BonificaTicket call, and
            ' closes only here.
            cnx.Close()
            Me.Cursor = Cursors.Default

            ' The grid is switched to programmatic editing and full-row selection. One blank row
            ' is appended after the loaded lines.
            With Grid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .Rows.Add()
            End With

            groupDia.Visible = False
            ' Renglon now counts the lines written. When there are any, the document and
            ' price-list combos are locked so they stay as they were when the lines were built.
            If Renglon > 0 Then
                cboDocumento.Enabled = False
                cboPrecio.Enabled = False
            Else
                cboDocumento.Enabled = True
                cboPrecio.Enabled = True
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnCloseFactDia.Click
        groupDia.Visible = False
    End Sub
    ''' <summary>
    ''' For one date, reads cash movements whose concept matches the configured BONIFICACIONES
    ''' value. Each amount is split between 0 and 16 percent VAT in proportion to that sale's item
    ''' totals. For example, item totals of 40 at 0% and 60 at 16% split an amount of 10 into 4 and
    ''' 6. At the end both are negated and only the 16% part is divided by 1.16, so 6 becomes about
    ''' -5.17.
    ''' </summary>
    Private Function Bonificaciones(Fecha As Date,
                                ByVal cls As clsConexiones.clsConexiones,
                                ByVal cnx As SqlClient.SqlConnection) As T016

        Dim dtBoni, dtParti As DataTable

        Dim Dr, Dp As DataRow
        Dim IDVenta As Long
        Dim Importe As Double
        Dim sBoni, sSql, sFecha As String
        Dim Tasa0, TasaIVA16, TotaliBoni, Porcentaje0, Porcentaje16 As Double

        Dim tabla As String

        If TIPOCAJA = "COBROS" Then tabla = "PARTIDAS_PAGOS" Else tabla = "PARTIDAS"

        Dim T As T016

        T.Tasa0 = 0
        T.Tasa16 = 0
        dtBoni = New DataTable
        sFecha = Format(Fecha, "yyyyMMdd")
        sBoni = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        ' The configured value is placed inside IN (' '), so it alone decides which concepts count
        ' as bonuses.
        sSql = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA " & _
                " FROM dbo.INGRESOS_EGRESOS " & _
                " GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA  " & _
                " HAVING CONCEPTO IN ('" & sBoni & "') AND FECHA = '" & sFecha & "'"

        dtBoni = cls.LeerSQL(sSql, cnx)


        dtParti = New DataTable
        For Each Dr In dtBoni.Rows
            Porcentaje0 = 0
            Porcentaje16 = 0
            IDVenta = Dr("IDVENTA")
            Importe = Dr("IMPORTE")


            sSql = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " & _
                    " FROM " & tabla & " WHERE IDVENTA = " & IDVenta & _
                    " GROUP BY IVA_PORC"

            dtParti = cls.LeerSQL(sSql, cnx)

            For Each Dp In dtParti.Rows

                ' Items are grouped by IVA_PORC, so there is one row per rate. Rates other than 0
                ' and 16 add nothing to either share.
                If Dp("IVA_PORC") = 0 Then
                    Porcentaje0 = Dp("TOTAL")
                ElseIf Dp("IVA_PORC") = 16 Then
                    Porcentaje16 = Dp("TOTAL")
                End If

            Next

            TotaliBoni = Porcentaje0 + Porcentaje16
            ' A sale with no 0 or 16 percent totals is skipped, which also avoids dividing by zero
            ' below.
            If TotaliBoni = 0 Then Continue For

            Tasa0 = Porcentaje0 * 100 / TotaliBoni
            TasaIVA16 = Porcentaje16 * 100 / TotaliBoni

            T.Tasa0 = T.Tasa0 + (Importe * Tasa0 / 100)
            T.Tasa16 = T.Tasa16 + (Importe * TasaIVA16 / 100)

        Next
        T.Tasa0 = T.Tasa0 * -1
        ' Only the 16% share is divided by 1.16 here; BonificaTicket negates both shares without
        ' this division.
        T.Tasa16 = (T.Tasa16 / 1.16) * -1
        Return T
    End Function

    ''' <summary>
    ''' Works out one ticket's bonus split by VAT rate. In VENTAS mode it first finds the payment
    ''' header whose comma-separated REFERENCIA lists the ticket, and returns zeros if there is
    ''' none. Otherwise the ID is used directly. It returns negated amounts.
    ''' </summary>
    Private Function BonificaTicket(ByVal ID As Long,
                                    ByVal cls As clsConexiones.clsConexiones,
                                    ByVal cnx As SqlClient.SqlConnection) As T016

        Dim T As T016
        T.Tasa0 = 0
        T.Tasa16 = 0
        Dim dtBoni, dtParti As DataTable
        Dim Dr, Dp As DataRow
        Dim IDVenta As Long
        Dim Importe As Double
        Dim sBoni, sSql As String
        Dim Tasa0, Tasa16, TotaliBoni, Porcentaje0, Porcentaje16 As Double

        Dim tabla As String


        '' *******************SE AGREGO ESTE FIX PUES GRIDTOT NO ESTA REPORTANDO ***LOS HISTORICOS EN COBROS. 23-Ene-2017
        If TIPOCAJA = "VENTAS" Then
            dtBoni = New DataTable
            ' Commas are added around both REFERENCIA and the ID, so ID 12 matches "5,12,30" but
            ' not "112". When several payment headers match, only the first row is used.
            dtBoni = frmFacturaRemisiones.LeerSQLParametros("SELECT ID FROM CABEZAS_PAGOS WHERE ',' + REFERENCIA + ',' LIKE @P0", cnx, "%," & ID & ",%")
            If dtBoni.Rows.Count = 0 Then
                Return T
            Else
                IDVenta = dtBoni(0)("ID")
            End If
        Else
            IDVenta = ID
        End If
        '''' *******************EN COBROS.================***
        If TIPOCAJA = "COBROS" Then tabla = "PARTIDAS_PAGOS" Else tabla = "PARTIDAS"

        T.Tasa0 = 0
        T.Tasa16 = 0
        dtBoni = New DataTable
        sBoni = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        ' Movements are looked up by IDVenta, which is the payment header in VENTAS mode and the
        ' ticket itself otherwise.
        sSql = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA " & _
                " FROM dbo.INGRESOS_EGRESOS " & _
                " GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA  " & _
                " HAVING CONCEPTO IN ('" & sBoni & "') AND IDVENTA= " & IDVenta

        dtBoni = cls.LeerSQL(sSql, cnx)

        If dtBoni.Rows.Count > 0 Then
            dtParti = New DataTable
            For Each Dr In dtBoni.Rows
                Porcentaje0 = 0
                Porcentaje16 = 0

                ' Items are read by the ticket's own ID, not IDVenta, so the rate split follows
                ' this ticket's items even when the payment covers several tickets.
                sSql = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " & _
                        " FROM " & tabla & " WHERE IDVENTA = " & ID & _
                        " GROUP BY IVA_PORC"

                dtParti = cls.LeerSQL(sSql, cnx)

                For Each Dp In dtParti.Rows

                    If Dp("IVA_PORC") = 0 Then
                        Porcentaje0 = Dp("TOTAL")
                    ElseIf Dp("IVA_PORC") = 16 Then
                        Porcentaje16 = Dp("TOTAL")
                    End If

                Next

                TotaliBoni = Porcentaje0 + Porcentaje16
                If TotaliBoni = 0 Then Continue For

                Tasa0 = Porcentaje0 * 100 / TotaliBoni
                Tasa16 = Porcentaje16 * 100 / TotaliBoni


                Importe = Dr("IMPORTE")
                'VAMOS A PASAR A BONIFICACION EL IMPORTE DEL PAGOS QUE SOLO CUBRIO PARCIALMENTE LAS PARTIDAS DE VENTA
                'Y NO SUMA EL IMPORTE DE VENTA.
                Dim tVenta As Double = TotalTicket(IDVenta, cls, cnx)
                ' This scales the movement by this ticket's share of the payment's total. For
                ' example, tickets totalling 500, this ticket's items at 200 and a bonus of 50
                ' give 20. With items at 50 at 0% and 150 at 16%, that 20 splits into 5 and 15.
                Importe = TotaliBoni * Importe / tVenta


                T.Tasa0 += (Importe * Tasa0 / 100)
                T.Tasa16 += (Importe * Tasa16 / 100)

            Next
        End If
        ' Both shares are negated; btnDia_Click applies Math.Abs to them again.
        T.Tasa0 = T.Tasa0 * -1
        T.Tasa16 = T.Tasa16 * -1

        Return T
    End Function
    ''' <summary>
    ''' Reads the Total column of one header: from CABEZAS_PAGOS in VENTAS mode, otherwise from
    ''' CABEZAS. It returns the first column of the first row, so a header row for IDTicket must
    ''' exist.
    ''' </summary>
    Private Function TotalTicket(ByVal IDTicket As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Double

        Dim tabla As String
        If TIPOCAJA = "VENTAS" Then tabla = "CABEZAS_PAGOS" Else tabla = "CABEZAS"
        Dim dr As DataRow
        Dim dt As DataTable = cls.LeerSQL("Select Total from " & tabla & " WHERE ID= " & IDTicket, cnx)
        dr = dt(0)
        Return dr(0)
    End Function

    ''' <summary>
    ''' Looks up the row's CODIGO and asks for one extra column named by cboPrecio's text, so the
    ''' selected price list picks which price column fills PRECIO. A DBNull first field counts as an
    ''' unknown code and clears the description. When BuscaPrecio is False, the price already in the
    ''' row is kept.
    ''' </summary>
    Public Sub LLenaRenglon(Renglon As Integer, BuscaPrecio As Boolean)
        Dim Codigo As String
        Dim drID As DataRow
        Codigo = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If Not cls.Conexion(cnx) Then Exit Sub
        drID = cls.BuscaCodigo(Codigo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text, cnx)
        cnx.Close()

        If drID(0) Is DBNull.Value Then
            MsgBox("Código desconocido")
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = drID("DESCRIPCION")
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = drID("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = drID("P_IEPS")
            Grid(Grid.Columns("TIPO").Index, Renglon).Value = "I"
            Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            If BuscaPrecio Then
                Grid(Grid.Columns("PRECIO").Index, Renglon).Value = drID(cboPrecio.Text)
            End If
            Grid(Grid.Columns("UMED").Index, Renglon).Value = drID("UMEDIDA").ToString

            Calculos(Renglon)

        End If
        ' This check runs on both branches, so a negative price already in the row also triggers
        ' the discount message.
        If Grid(Grid.Columns("PRECIO").Index, Renglon).Value < 0 Then MsgBox("Hay un descuento en este ticket")

    End Sub

    Private Sub Grid_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every width change is written to FACTURA.ini under the column's name, and AjustaGrid
        ' reads it back on the next load.
        EscribirDatosIni(AppPath() & "\FACTURA.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub
    Private Sub AjustaGrid()
        Dim Name As String
        Dim width, i, Decimales As Integer
        For i = 0 To Grid.Columns.Count - 1
            Name = Grid.Columns.Item(i).Name
            ' The default of -1 marks a column with no saved width, which keeps its designer
            ' width.
            width = Val(ObtenerDatosIni(AppPath() & "\FACTURA.ini", "DATOS", Name, "-1"))
            If width <> -1 Then

                Grid.Columns.Item(i).Width = width
            End If
        Next
        ' Only 2, 3 or 4 decimals get their own pattern; any other setting falls back to two
        ' decimals.
        Decimales = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        Dim FormatoCantidad As String
        If Decimales = 2 Then
            FormatoCantidad = "#,##0.00"
        ElseIf Decimales = 3 Then
            FormatoCantidad = "#,##0.000"
        ElseIf Decimales = 4 Then
            FormatoCantidad = "#,##0.0000"
        Else
            FormatoCantidad = "#,##0.00"
        End If
        With Grid

            .Columns.Item("PRECIO").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("PREC_DESC").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("SUB_DESC").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("SUBTOTAL").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("DESCUENTO").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("IVA").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("IEPS").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("TOTAL").DefaultCellStyle.Format = FormatoCantidad
            .Columns.Item("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Programmatic sort mode stops header clicks from reordering the invoice lines.
            For Each cc As DataGridViewColumn In .Columns
                cc.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False
            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
            If ExisteColumna("PRECIO_LISTA") Then .Columns.Item("PRECIO_LISTA").Visible = False

            ' Only %DESCTO2 is checked for existence; %DESCTO3 is expected to exist alongside it.
            ' The TIPO check below likewise covers POLITICA, CP, CUANTOS and PP.
            If VariosDescuentos Then
                If ExisteColumna("%DESCTO2") Then
                    .Columns.Item("%DESCTO2").Visible = True
                    .Columns.Item("%DESCTO3").Visible = True
                End If
            End If
            If ExisteColumna("TIPO") Then
                .Columns.Item("TIPO").Visible = False
                .Columns.Item("POLITICA").Visible = False
                .Columns.Item("CP").Visible = False
                .Columns.Item("CUANTOS").Visible = False
                .Columns.Item("PP").Visible = False
            End If

            ' Paper reveals SUBTOTAL and SUB_DESC again after they were hidden above, and makes
            ' sure TOTAL is visible.
            If Paper = True Then
                .Columns.Item("SUBTOTAL").Visible = True
                .Columns.Item("TOTAL").Visible = True
                .Columns.Item("SUB_DESC").Visible = True
            End If


        End With

    End Sub

    Private Sub btnHistory_Click(sender As Object, e As EventArgs) Handles btnHistory.Click
        Dim cls As Object = Tardio("clsCxC.clsCxC")
        ' The movement key is series and folio joined by a hyphen. For example, series A with
        ' folio 125 gives "A-125".
        cls.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto)
        cls = Nothing
    End Sub


    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza

        ' The form-level row and column are set to the first row's quantity cell before the grid
        ' gets focus and the timer is started.
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()

        tmrPosicionar.Enabled = True


    End Sub

    Private Sub txtVendedor_btnClick() Handles txtVendedor.btnClick
        Dim Vend As Object = Tardio("clsClientes.clsVendedores")
        Vend.AyudaVendedores()
        ' The vendor key is copied only when the lookup reports Ok, but focus returns to the
        ' vendor box either way.
        If Vend.Ok Then
            txtVendedor.Texto = Vend.Clave
        End If
        Vend = Nothing
        txtVendedor.Enfoca()
    End Sub

    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus

        ' Vendor data is refreshed whenever the vendor box loses focus, whether the key was typed
        ' or picked from the help.
        DatosVendedor()

    End Sub


    Private Sub Grid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid.KeyPress

    End Sub

    Private Sub txtDiasCredito_Load(sender As Object, e As EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load

    End Sub
End Class

' Fills the invoice grid with summary lines for a date range so a whole period can be invoiced at
' once, instead of item by item. btnDia_Click is the entry point. When CFDI33 is set, it hands off
' to CargaNotasXDia or CargaRemisionesXDia, depending on radNotas. Otherwise it builds one line
' per till, day and VAT rate from the sale tickets, and can add negative BONIFICACIONES lines.
' Every path reads SQL Server through clsConexiones, disables the date pickers and leaves one
' blank trailing row. It locks the document and price combos once any line has been written.
' Bonificaciones splits one day's paid BONIFICACIONES amounts between the 0% and 16% rates in
' proportion to each sale's totals.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ReportesImpresiones
Imports clsReportes
Imports clsConexiones.clsConexiones


Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one grid line per REMISIONES_CAB row in the range, each with quantity 1 and code ACT,
    ''' and sets the observations text.
    ''' </summary>
    Private Sub CargaRemisionesXDia()
        EsFacturaMostrCFDI33 = True
        FactDiaAccess = True
        Dim Fi As Integer = 0
        Dim datFecha As Date = txtFechaFactIni.Fecha
        ' The grid is cleared before Fi starts at 0, so each result row maps to grid row Fi and no
        ' lines are left over from an earlier load.
        Grid.Rows.Clear()
        Dim cnn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        ' On a failed connection the sub exits with the grid already cleared but the date pickers
        ' still enabled and the cursor unchanged.
        If cls.Conexion(cnn) = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor


        ' The BELMELIA setting picks which of the two ways of filling lines below is used.
        Dim DescontarHuevo As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BELMELIA", False))

        ' The yyyyMMdd form is an eight-digit string that SQL Server reads as a date whatever its
        ' language settings are, and BETWEEN includes both ends.
        Dim fechafin As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        Dim fechaini As String = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        ' The range is frozen so the loaded lines cannot drift from the dates shown.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dts As New DataTable
        Dim strsql As String = "SELECT dbo.REMISIONES_CAB.FOLIO, " & _
                        " dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.STATUS, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC AS SUB_ANTES, REMISIONES_CAB.DESCUENTO_MONTO, REMISIONES_CAB.SUBTOTAL_DESP_DESC AS SUB_DESP, REMISIONES_CAB.IVA, REMISIONES_CAB.TOTAL FROM " & _
                        " REMISIONES_CAB WHERE REMISIONES_CAB.FECHA BETWEEN '" & fechaini & "' AND '" & fechafin & "' " & _
                        " ORDER BY dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.FOLIO"


        dts = cls.LeerSQL(strsql, cnn)

        FactDiaAccess = True
        ' With no rows, Totales and the observations are skipped, but the grid is still locked,
        ' gets its blank row, and the combos are re-enabled because Fi stays 0.
        If dts.Rows.Count = 0 Then
        Else
            Dim mfecha As Date
            ' All rows are added up front so Grid.Item(column, Fi) can address each one by index
            ' inside the loop.
            Grid.Rows.Add(dts.Rows.Count)
            If DescontarHuevo = True Then

                ' In this branch the price is always SUB_ANTES, and ALTO, ANCHO and MTS are not
                ' written.
                For Each fila As Object In dts.Rows()

                    Grid.Item("UMED", Fi).Value = "NA"
                    Grid.Item("RENGLON", Fi).Value = Fi + 1
                    Grid.Item("CANTIDAD", Fi).Value = 1
                    Grid.Item("CODIGO", Fi).Value = "ACT"
                    Dim Velem As Integer = ID.ToString

                    If Len(Velem) = 1 Then Velem = ("0" & Velem)


                    mfecha = fila("FECHA")
                    Grid.Item("DESCRIPCION", Fi).Value = "VENTAS FOLIO" & "[" & fila("FOLIO") & "]"

                    Dim PUnitario As Double = fila("SUB_ANTES")
                    Grid.Item("PRECIO", Fi).Value = PUnitario
                    Grid.Item("SUBTOTAL", Fi).Value = fila("SUB_ANTES")
                    Grid.Item("%DESCTO", Fi).Value = 0
                    Grid.Item("DESCUENTO", Fi).Value = fila("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", Fi).Value = fila("SUB_DESP")
                    Grid.Item("SUB_DESC", Fi).Value = fila("SUB_DESP")

                    ' In this branch the rate is always 16 and VAT is taken as TOTAL minus
                    ' SUB_DESP. Example: SUB_DESP 100 and TOTAL 116 give IVA 16.
                    Grid.Item("%IVA", Fi).Value = 16
                    Grid.Item("IVA", Fi).Value = fila("TOTAL") - fila("SUB_DESP")
                    Grid.Item("TOTAL", Fi).Value = fila("TOTAL")
                    Grid.Item("IEPS", Fi).Value = 0
                    Fi += 1

                Next
            Else
                For Each fila As Object In dts.Rows()
                    Grid.Item("UMED", Fi).Value = "NA"
                    Grid.Item("RENGLON", Fi).Value = Fi + 1
                    Grid.Item("CANTIDAD", Fi).Value = 1
                    Grid.Item("CODIGO", Fi).Value = "ACT"
                    Dim Velem As Integer = ID.ToString

                    If Len(Velem) = 1 Then Velem = ("0" & Velem)
                    Dim Unitario As Double
                    mfecha = fila("FECHA")
                    Grid.Item("DESCRIPCION", Fi).Value = "VENTAS FOLIO" & "[" & fila("FOLIO") & "]"

                    ' The price defaults to the VAT-inclusive TOTAL but switches to SUB_ANTES
                    ' while chkIVA is shown. Example: SUB_ANTES 100 and TOTAL 116 give a price of
                    ' 116, or 100 when chkIVA is visible.
                    Unitario = fila("TOTAL")
                    If chkIVA.Visible = True Then Unitario = fila("SUB_ANTES")

                    Grid.Item("PRECIO", Fi).Value = Unitario
                    Grid.Item("SUBTOTAL", Fi).Value = fila("SUB_ANTES")
                    Grid.Item("%DESCTO", Fi).Value = 0
                    Grid.Item("DESCUENTO", Fi).Value = fila("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", Fi).Value = fila("SUB_DESP")
                    Grid.Item("SUB_DESC", Fi).Value = fila("SUB_DESP")
                    ' The rate is only 16 or 0: any positive IVA marks the line as 16%, and the
                    ' stored IVA amount is copied unchanged.
                    If fila("IVA") > 0 Then Grid.Item("%IVA", Fi).Value = 16 Else Grid.Item("%IVA", Fi).Value = 0

                    Grid.Item("IVA", Fi).Value = fila("IVA")
                    Grid.Item("TOTAL", Fi).Value = fila("TOTAL")
                    ' Summary lines carry no dimensions, so they are zeroed.
                    Grid.Item("ALTO", Fi).Value = 0
                    Grid.Item("ANCHO", Fi).Value = 0
                    Grid.Item("MTS", Fi).Value = 0
                    Grid.Item("IEPS", Fi).Value = 0
                    Fi += 1
                Next
            End If

            txtObservaciones.Text = "REMISIONES DEL PERIODO " & Format(txtFechaFactIni.Fecha, "dd/MMM/yy") & " AL " & Format(txtFechaFactFin.Fecha, "dd/MMM/yy")
            ' Totales runs once, after every line is written, so it sees the whole period.
            Totales()
        End If
        Grid.Refresh()
        cnn.Close()
        Me.Cursor = Cursors.Default

        ' The grid is made read-only to the user, and the added row becomes the trailing blank
        ' line.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False

        ' Once lines exist, the document type and price list cannot be changed under them.
        If Fi > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the period into the grid. The CFDI33 path delegates and then sets the customer to
    ''' MOSTR; otherwise the ticket summary is built below.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        If CFDI33 = True Then

            If radNotas.Checked = True Then
                CargaNotasXDia()
                Me.txtCliente.Texto = "MOSTR"
                Me.txtCliente.Enfoca()
            Else
                CargaRemisionesXDia()
                Me.txtCliente.Texto = "MOSTR"
                Me.txtCliente.Enfoca()
            End If
            Exit Sub
        End If


        Dim Fi As Integer = 0
        Dim datFecha As Date = txtFechaFactIni.Fecha
        Grid.Rows.Clear()

        Dim cnn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones


        If cls.Conexion(cnn) = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim txtStatus As String
        ' Both boxes checked give A and P. Otherwise the globals GloActivos or GloPagados choose
        ' one status, and with neither set, "1=0" makes the query return nothing.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            txtStatus = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf GloActivos = True Then
            txtStatus = "dbo.CABEZAS.STATUS ='A'"
        ElseIf GloPagados = True Then
            txtStatus = "dbo.CABEZAS.STATUS ='P'"
        Else
            txtStatus = "1=0"
        End If
        Dim fechafin As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        Dim fechaini As String = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dts As New DataTable
        Dim cWhere As String = ""
        ' With chkNF checked, items whose inventory line is NF are left out of the sums.
        If chkNF.Checked = True Then cWhere = " WHERE dbo.INVENTARIO.LINEA <> 'NF' "
        ' Ticket lines are grouped by till, day, status and VAT rate, and the date and status
        ' tests sit in HAVING after grouping. Example: one till selling at 0% and 16% on the same
        ' day yields two rows, coded VTAS_T0 and VTAS_T16.
        Dim strsql As String = "SELECT dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA, "
        strsql = strsql & " SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, dbo.PARTIDAS.IVA_PORC  FROM " & _
                         " dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN dbo.INVENTARIO ON " & _
                         " dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & cWhere & _
                         " GROUP BY dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.PARTIDAS.IVA_PORC " & _
                         " HAVING dbo.CABEZAS.FECHA BETWEEN '" & fechaini & "' AND '" & fechafin & "' " & _
                         " AND " & txtStatus & _
                         " ORDER BY dbo.CABEZAS.FECHA, dbo.CABEZAS.CAJA"
        dts = cls.LeerSQL(strsql, cnn)

        FactDiaAccess = True
        If dts.Rows.Count = 0 Then
        Else
            Dim mfecha As Date
            Grid.Rows.Add(dts.Rows.Count)
            For Each fila As Object In dts.Rows()
                Grid.Item("UMED", Fi).Value = "NA"
                Grid.Item("RENGLON", Fi).Value = Fi + 1
                Grid.Item("CANTIDAD", Fi).Value = 1
                Grid.Item("CODIGO", Fi).Value = "VTAS_T" & fila("IVA_PORC")



                Dim Velem As Integer = ID.ToString

                If Len(Velem) = 1 Then Velem = ("0" & Velem)

                mfecha = fila("FECHA")
                Grid.Item("DESCRIPCION", Fi).Value = "VENTAS T" & fila("IVA_PORC") & ", CAJA " & fila("CAJA") & " DEL DIA " & Format(mfecha, "dd/MMM/yy")

                ' Only the price, rates and discount are set; Calculos(Fi) then works on that row,
                ' so these cells must be filled first.
                Grid.Item("PRECIO", Fi).Value = fila("TOTAL")
                Grid.Item("%IVA", Fi).Value = fila("IVA_PORC")
                Grid.Item("%IEPS", Fi).Value = 0
                Grid.Item("%DESCTO", Fi).Value = 0

                Calculos(Fi)
                Fi += 1
            Next
        End If
        Grid.Refresh()
        Dim Unitario As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DALVENIA", False))
        ' A non-empty BONIFICACIONES setting is the switch for adding the bonus lines.
        Dim TxtBoni As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        Dim Boni0 As Double = 0
        Dim Boni16 As Double = 0

        If Len(TxtBoni) > 0 Then
            ' Lists every ticket in the range with the same status filter, so bonuses are looked
            ' up per ticket.
            Dim cSQL2 As String = "SELECT dbo.CABEZAS.ID, dbo.CABEZAS.FECHA FROM  dbo.CABEZAS  WHERE " & txtStatus & " AND FECHA BETWEEN '" & fechaini & "' AND '" & fechafin & "' " & _
                                 " ORDER BY CABEZAS.FECHA"

            Boni0 = 0
            Boni16 = 0
            dts = cls.LeerSQL(cSQL2, cnn)
            Dim BONI As T016

            For Each fila As Object In dts.Rows()
                ' The form-level ID is overwritten with each ticket before BonificaTicket is
                ' called for it.
                ID = fila("ID")
                datFecha = fila("FECHA")
                BONI = BonificaTicket(ID, cls, cnn)
                ' Absolute values are summed, so the sign BonificaTicket returns does not matter;
                ' the sign is applied below.
                Boni0 = Boni0 + Math.Abs(BONI.Tasa0)
                Boni16 = Boni16 + Math.Abs(BONI.Tasa16)
            Next
            ' A 0% line is added only when the sum is positive, and its price is the negated sum.
            ' Example: tickets with 30 and 20 give one BONIF_T0 line priced -50.
            If Boni0 > 0 Then
                Boni0 = Boni0 * -1
                ' Rows.Add(1) appends exactly the row at index Fi, because earlier rows fill
                ' indexes 0 to Fi-1.
                Grid.Rows.Add(1)
                Grid.Item("UMED", Fi).Value = "NA"
                Grid.Item("RENGLON", Fi).Value = Fi + 1
                Grid.Item("CANTIDAD", Fi).Value = 1
                Grid.Item("CODIGO", Fi).Value = "BONIF_T0"
                Dim Velem As Integer = ID.ToString

                If Len(Velem) = 1 Then Velem = ("0" & Velem)

                Grid.Item("DESCRIPCION", Fi).Value = "BONIFICACIONES DEL PERIODO "

                Grid.Item("PRECIO", Fi).Value = Boni0
                Grid.Item("%IVA", Fi).Value = 0
                Grid.Item("%IEPS", Fi).Value = 0
                Grid.Item("%DESCTO", Fi).Value = 0
                Calculos(Fi)
                Fi += 1

            End If
            ' Same as the 0% line, but coded BONIF_T16 and taxed at 16%.
            If Boni16 > 0 Then
                Boni16 = Boni16 * -1
                Grid.Rows.Add(1)
                Grid.Item("UMED", Fi).Value = "NA"
                Grid.Item("RENGLON", Fi).Value = Fi + 1
                Grid.Item("CANTIDAD", Fi).Value = 1
                Grid.Item("CODIGO", Fi).Value = "BONIF_T16"
                Dim Velem As Integer = ID.ToString

                If Len(Velem) = 1 Then Velem = ("0" & Velem)

                Grid.Item("DESCRIPCION", Fi).Value = "BONIFICACIONES DEL PERIODO "

                Grid.Item("PRECIO", Fi).Value = Boni16
                Grid.Item("%IVA", Fi).Value = 16
                Grid.Item("%IEPS", Fi).Value = 0
                Grid.Item("%DESCTO", Fi).Value = 0
                Calculos(Fi)
                Fi += 1

            End If
        End If
        cnn.Close()
        Me.Cursor = Cursors.Default

        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False

        If Fi > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Hides the period panel without loading anything.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseFactDia.Click
        groupDia.Visible = False
    End Sub
    ''' <summary>
    ''' Returns, for one day, the negated BONIFICACIONES amounts split into 0% and 16% parts. The
    ''' 16% part is reduced to its pre-VAT value.
    ''' </summary>
    Private Function Bonificaciones(ByVal Fecha As Date, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As T016

        Dim Boni As T016

        Dim NTabla As String
        ' Ticket lines come from PARTIDAS_PAGOS when TIPOCAJA is COBROS, and from PARTIDAS
        ' otherwise.
        If TIPOCAJA = "COBROS" Then
            NTabla = "PARTIDAS_PAGOS"
        Else
            NTabla = "PARTIDAS"
        End If

        Boni.Tasa0 = 0
        Boni.Tasa16 = 0
        Dim dtsBoni As New DataTable

        Dim dtsCalculo As New DataTable
        Dim DATBONIFI As DataRow
        Dim DATCALCULO As DataRow
        Dim IdVenta As Long
        Dim cFechos As String = Format(Fecha, "yyyyMMdd")

        Dim Bonifica As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        Dim Tasa16 As Double = 0
        Dim Tasa0 As Double = 0
        ' The configured concept text goes between the quotes of the IN list. Grouping on every
        ' selected column makes identical payment rows count once.
        Dim SqlBonifica As String = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA  FROM dbo.INGRESOS_EGRESOS  GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA   HAVING CONCEPTO IN ('" & Bonifica & "') AND FECHA = '" & cFechos & "'"
        dtsBoni = cls.LeerSQL(SqlBonifica, cnx)
        Dim cSQL As String
        Dim Pagado As Double
        For Each DATBONIFI In dtsBoni.Rows()
            Tasa0 = 0
            Tasa16 = 0
            IdVenta = DATBONIFI("IDVENTA")
            Pagado = DATBONIFI("IMPORTE")

            cSQL = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " & _
                    " FROM " & NTabla & " WHERE IDVENTA = " & IdVenta & " GROUP BY IVA_PORC"
            dtsCalculo = cls.LeerSQL(cSQL, cnx)
            For Each DATCALCULO In dtsCalculo.Rows

                ' Rows at rates other than 0 and 16 are ignored, so they add nothing to either
                ' share.
                If DATCALCULO("IVA_PORC") = 0 Then
                    Tasa0 = DATCALCULO("TOTAL")
                ElseIf DATCALCULO("IVA_PORC") = 16 Then
                    Tasa16 = DATCALCULO("TOTAL")
                End If
            Next
            Dim TotalTs As Double = Tasa0 + Tasa16
            ' A sale with no 0% or 16% total is skipped, which avoids dividing by zero.
            If TotalTs = 0 Then Continue For
            Dim cTasa0 As Double = Tasa0 * 100 / TotalTs
            Dim cTasa16 As Double = Tasa16 * 100 / TotalTs
            ' The payment is split by each rate's share of the sale. Example: totals of 40 at 0%
            ' and 60 at 16% with 10 paid add 4 to Tasa0 and 6 to Tasa16.
            Boni.Tasa0 = Boni.Tasa0 + (Pagado * cTasa0) / 100
            Boni.Tasa16 = Boni.Tasa16 + (Pagado * cTasa16) / 100
        Next
        Boni.Tasa0 = Boni.Tasa0 * -1
        ' Both sums become negative, and Tasa16 is divided by 1.16 to remove VAT. Example: 6
        ' becomes about -5.17.
        Boni.Tasa16 = Boni.Tasa16 / 1.16 * -1

        Return Boni
    End Function

End Class

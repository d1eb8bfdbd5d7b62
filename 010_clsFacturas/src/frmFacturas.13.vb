' Fills the invoice grid with one summary line per sales record dated between the two date
' pickers, so a single period invoice can cover counter sales. btnDia_Click is the entry point:
' under CFDI33 it hands off to CargaNotasXDia or CargaRemisionesXDia and sets the client to MOSTR.
' Otherwise it builds lines from sale headers grouped by register, day, status and tax rate, then
' appends negative rebate lines. CargaRemisionesXDia and the non-CFDI33 path both open a
' connection through clsConexiones, read rows with LeerSQL and lock the date pickers. They finish
' by making the grid read-only with full-row selection and lock the document and price combos once
' any line was written. Bonificaciones splits a day's rebate entries across the 0% and 16% tax
' bases of the sales they belong to.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one grid line per delivery-note header in the date range. Each line is a quantity-1
    ''' "ACT" item whose amounts are copied from the header columns rather than computed by
    ''' Calculos.
    ''' </summary>
    Private Sub CargaRemisionesXDia()
        ' Both flags are set before the connection is tried, so they stay set even when the method
        ' exits early below.
        EsFacturaMostrCFDI33 = True
        FactDiaAccess = True
        Dim Consec As Integer
        Dim RENGLON As Integer = 0, numfact As Integer, FECHA As Date = txtFechaFactIni.Fecha
        Grid.Rows.Clear()
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        ' On a failed connection it returns with the grid already cleared and the cursor
        ' unchanged.
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' BELMELIA in Conf.ini picks the branch that sets the tax from a fixed 16% rate rather
        ' than from each note's IVA.
        Dim BelmeLia As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BELMELIA", False))
        ' The yyyyMMdd form gives SQL Server a locale-independent date literal. BETWEEN includes
        ' both end dates.
        Dim Fecha1 As String = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        Dim Fecha2 As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        ' The pickers are disabled once a load starts; neither load path turns them back on.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dt As New DataTable, STR As String, w As String
        STR = "SELECT dbo.REMISIONES_CAB.FOLIO,  dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.STATUS, dbo.REMISIONES_CAB.SUBTOTAL_ANTES_DESC AS SUB_ANTES, REMISIONES_CAB.DESCUENTO_MONTO, REMISIONES_CAB.SUBTOTAL_DESP_DESC AS SUB_DESP, REMISIONES_CAB.IVA, REMISIONES_CAB.TOTAL FROM  REMISIONES_CAB WHERE REMISIONES_CAB.FECHA BETWEEN '" & _
            Fecha1 & "' AND '" & Fecha2 & "'  ORDER BY dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.FOLIO"
        dt = cls.LeerSQL(STR, cnx)
        FactDiaAccess = True
        If dt.Rows.Count <> 0 Then
            ' All rows are added in one call, so RENGLON can index rows 0 to Count-1 directly as
            ' the loop advances.
            Grid.Rows.Add(dt.Rows.Count)
            If BelmeLia Then
                For Each row In dt.Rows
                    Grid.Item("UMED", RENGLON).Value = "NA"
                    Grid.Item("RENGLON", RENGLON).Value = RENGLON + 1
                    Grid.Item("CANTIDAD", RENGLON).Value = 1
                    Grid.Item("CODIGO", RENGLON).Value = "ACT"
                    numfact = CInt(Consec.ToString)
                    If Len(numfact) = 1 Then
                        numfact = "0" & numfact
                    End If
                    FECHA = row("FECHA")
                    Grid.Item("DESCRIPCION", RENGLON).Value = "VENTAS FOLIO [" & row("FOLIO") & "]"
                    ' Worked example: SUB_ANTES 116 gives PREC 100. With TOTAL 116, the IVA column
                    ' below becomes 116 - 100 = 16.
                    Dim PREC As Double = CDbl(row("SUB_ANTES") / 1.16)
                    Grid.Item("PRECIO", RENGLON).Value = PREC
                    Grid.Item("SUBTOTAL", RENGLON).Value = row("SUB_ANTES")
                    Grid.Item("%DESCTO", RENGLON).Value = 0
                    Grid.Item("DESCUENTO", RENGLON).Value = row("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", RENGLON).Value = row("SUB_DESP")
                    Grid.Item("SUB_DESC", RENGLON).Value = row("SUB_DESP")
                    Grid.Item("%IVA", RENGLON).Value = 16
                    Grid.Item("IVA", RENGLON).Value = row("TOTAL") - PREC
                    Grid.Item("TOTAL", RENGLON).Value = row("TOTAL")
                    Grid.Item("IEPS", RENGLON).Value = 0
                    RENGLON += 1

                Next
            Else
                For Each row In dt.Rows


                    Grid.Item("UMED", RENGLON).Value = "NA"
                    Grid.Item("RENGLON", RENGLON).Value = RENGLON + 1
                    Grid.Item("CANTIDAD", RENGLON).Value = 1
                    Grid.Item("CODIGO", RENGLON).Value = "ACT"
                    numfact = CInt(Consec.ToString)
                    If Len(numfact) = 1 Then
                        numfact = "0" & numfact
                    End If
                    FECHA = row("FECHA")
                    Grid.Item("DESCRIPCION", RENGLON).Value = "VENTAS FOLIO [" & row("FOLIO") & "]"
                    ' The price defaults to the note's total. When chkIVA is visible, the
                    ' pre-discount subtotal is used instead.
                    Dim PREC As Double = CDbl(row("TOTAL"))
                    If chkIVA.Visible Then
                        PREC = CDbl(row("SUB_ANTES"))
                    End If
                    Grid.Item("PRECIO", RENGLON).Value = PREC
                    Grid.Item("SUBTOTAL", RENGLON).Value = row("SUB_ANTES")
                    Grid.Item("%DESCTO", RENGLON).Value = 0
                    Grid.Item("DESCUENTO", RENGLON).Value = row("DESCUENTO_MONTO")
                    Grid.Item("PREC_DESC", RENGLON).Value = row("SUB_DESP")
                    Grid.Item("SUB_DESC", RENGLON).Value = row("SUB_DESP")
                    ' %IVA only records whether the note carried tax (16 or 0). The IVA amount
                    ' itself is copied unchanged from the header.
                    If row("IVA") > 0 Then
                        Grid.Item("%IVA", RENGLON).Value = 16
                    Else
                        Grid.Item("%IVA", RENGLON).Value = 0
                    End If
                    Grid.Item("IVA", RENGLON).Value = row("IVA")
                    Grid.Item("TOTAL", RENGLON).Value = row("TOTAL")
                    Grid.Item("IEPS", RENGLON).Value = 0
                    RENGLON += 1


                Next
            End If

            ' Totales runs only when rows were loaded, since no per-line Calculos call is made on
            ' this path.
            Totales()
        End If
        Grid.Refresh()
        cnx.Close()
        Me.Cursor = Cursors.Default
        ' After these settings the user can neither edit nor add rows. The extra Rows.Add leaves
        ' one blank row after the data lines.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False
        ' RENGLON equals the number of lines written. Once any exist, the document and price
        ' combos are locked so they can't change under the loaded amounts.
        If RENGLON > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub

    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        ' Under CFDI33, radNotas chooses between notes and delivery notes and the client is forced
        ' to MOSTR. All the code below is skipped.
        If CFDI33 Then
            If radNotas.Checked Then
                CargaNotasXDia()
            Else
                CargaRemisionesXDia()
            End If
            txtCliente.Texto = "MOSTR"
            txtCliente.Enfoca()
            Exit Sub
        End If
        Dim BETY As Boolean, Bonif0 As Double, BonifTasa16 As Double
        Dim Consec As Integer

        Dim RENGLON As Integer = 0, numfact As Integer, FECHA As Date = txtFechaFactIni.Fecha
        Grid.Rows.Clear()
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim STATUSVENTA As String
        ' Both boxes checked selects status A and P. Otherwise GloActivos or GloPagados picks a
        ' single status. With neither, it cleans up and returns without querying, leaving the grid
        ' cleared.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            STATUSVENTA = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf GloActivos Then
            STATUSVENTA = "dbo.CABEZAS.STATUS ='A'"
        ElseIf GloPagados Then
            STATUSVENTA = "dbo.CABEZAS.STATUS ='P'"
        Else
            cnx.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim Fecha1 As String = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        Dim Fecha2 As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dt As New DataTable, STR As String, w As String
        w = ""
        ' When chkNF is checked, items whose inventory line is NF are left out of the sums.
        If chkNF.Checked Then
            w = " WHERE dbo.INVENTARIO.LINEA <> 'NF' "
        End If
        ' Grouping by CAJA, FECHA, STATUS and IVA_PORC gives one row per register, day, status and
        ' tax rate. For example, a register with both 0% and 16% sales on one day yields two
        ' lines. The date and status filters can sit in HAVING because they are grouping columns.
        STR = "SELECT dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, dbo.PARTIDAS.IVA_PORC FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & w & " GROUP BY dbo.CABEZAS.CAJA, dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.PARTIDAS.IVA_PORC  HAVING dbo.CABEZAS.FECHA BETWEEN '" & _
            Fecha1 & "' AND '" & Fecha2 & "'  AND " & STATUSVENTA & " ORDER BY dbo.CABEZAS.FECHA, dbo.CABEZAS.CAJA"
        dt = cls.LeerSQL(STR, cnx)
        FactDiaAccess = True
        If dt.Rows.Count <> 0 Then
            Grid.Rows.Add(dt.Rows.Count)
            For Each row In dt.Rows
                Grid.Item("UMED", RENGLON).Value = "NA"
                Grid.Item("RENGLON", RENGLON).Value = RENGLON + 1
                Grid.Item("CANTIDAD", RENGLON).Value = 1
                ' The code carries the rate; for example, IVA_PORC 16 gives VTAS_T16.
                Grid.Item("CODIGO", RENGLON).Value = "VTAS_T" & row("IVA_PORC")
                numfact = CInt(Consec.ToString)
                If Len(numfact) = 1 Then
                    numfact = "0" & numfact
                End If
                FECHA = row("FECHA")
                Grid.Item("DESCRIPCION", RENGLON).Value = "VENTAS T" & row("IVA_PORC") & ", CAJA " & row("CAJA") & " DEL DIA " & Format(FECHA, "dd/MMM/yy")
                ' The summed TOTAL becomes the unit price with quantity 1. Calculos is then called
                ' once the price and percentages of this line are set.
                Grid.Item("PRECIO", RENGLON).Value = row("TOTAL")
                Grid.Item("%IVA", RENGLON).Value = row("IVA_PORC")
                Grid.Item("%IEPS", RENGLON).Value = 0
                Grid.Item("%DESCTO", RENGLON).Value = 0
                Calculos(RENGLON)
                RENGLON += 1
            Next
        End If
        Grid.Refresh()
        BETY = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BETY", False))
        ' Rebate lines are added only when Conf.ini names a BONIFICACIONES concept. An empty value
        ' leaves just the sales lines.
        Dim Concepto As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        Bonif0 = 0
        BonifTasa16 = 0
        If Len(Concepto) > 0 Then
            STR = "SELECT dbo.CABEZAS.ID, dbo.CABEZAS.FECHA FROM  dbo.CABEZAS  WHERE " & STATUSVENTA & " AND FECHA BETWEEN '" & Fecha1 & "' AND '" & _
                Fecha2 & "'  ORDER BY CABEZAS.FECHA"
            Bonif0 = 0
            BonifTasa16 = 0
            dt = cls.LeerSQL(STR, cnx)
            ' For each sale header matching the status and dates, BonificaTicket returns amounts
            ' per tax rate. Absolute values are summed, so the sign of the returned amounts
            ' doesn't matter.
            For Each row In dt.Rows
                ID = row("ID")
                FECHA = row("FECHA")
                Dim BOB As T016 = BonificaTicket(ID, cls, cnx)
                Bonif0 += Abs(BOB.Tasa0)
                BonifTasa16 += Abs(BOB.Tasa16)
            Next row
            ' Each rate total becomes a negative-price line, added only when nonzero; for example,
            ' 50 at 0% gives PRECIO -50 with %IVA 0. The trailing blank row is added only after
            ' this block, so Rows.Add(1) places the new row at index RENGLON.
            If Bonif0 > 0 Then
                Bonif0 = Bonif0 * -1
                Grid.Rows.Add(1)
                Grid.Item("UMED", RENGLON).Value = "NA"
                Grid.Item("RENGLON", RENGLON).Value = RENGLON + 1
                Grid.Item("CANTIDAD", RENGLON).Value = 1
                Grid.Item("CODIGO", RENGLON).Value = "BONIF_T0"
                numfact = CInt(Consec.ToString)
                If Len(numfact) = 1 Then
                    numfact = "0" & numfact
                End If
                Grid.Item("DESCRIPCION", RENGLON).Value = "BONIFICACIONES DEL PERIODO "
                Grid.Item("PRECIO", RENGLON).Value = Bonif0
                Grid.Item("%IVA", RENGLON).Value = 0
                Grid.Item("%IEPS", RENGLON).Value = 0
                Grid.Item("%DESCTO", RENGLON).Value = 0
                Calculos(RENGLON)
                RENGLON += 1
            End If
            If BonifTasa16 > 0 Then
                BonifTasa16 = BonifTasa16 * -1
                Grid.Rows.Add(1)
                Grid.Item("UMED", RENGLON).Value = "NA"
                Grid.Item("RENGLON", RENGLON).Value = RENGLON + 1
                Grid.Item("CANTIDAD", RENGLON).Value = 1
                Grid.Item("CODIGO", RENGLON).Value = "BONIF_T16"
                numfact = CInt(Consec.ToString)
                If Len(numfact) = 1 Then
                    numfact = "0" & numfact
                End If
                Grid.Item("DESCRIPCION", RENGLON).Value = "BONIFICACIONES DEL PERIODO "
                Grid.Item("PRECIO", RENGLON).Value = BonifTasa16
                Grid.Item("%IVA", RENGLON).Value = 16
                Grid.Item("%IEPS", RENGLON).Value = 0
                Grid.Item("%DESCTO", RENGLON).Value = 0
                Calculos(RENGLON)
                RENGLON += 1
            End If

        End If

        ' The finishing steps match CargaRemisionesXDia, including locking the combos when RENGLON
        ' is above zero.
        cnx.Close()
        Me.Cursor = Cursors.Default
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
        groupDia.Visible = False
        If RENGLON > 0 Then
            cboDocumento.Enabled = False
            cboPrecio.Enabled = False
        Else
            cboDocumento.Enabled = True
            cboPrecio.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the day panel without loading anything.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseFactDia.Click
        groupDia.Visible = False
    End Sub

    ''' <summary>
    ''' For each INGRESOS_EGRESOS entry with the configured concept on the given date, splits its
    ''' IMPORTE across 0% and 16% in proportion to that sale's line totals per rate. The result is
    ''' negated, and the 16% part is also divided by 1.16.
    ''' </summary>
    Private Function Bonificaciones(ByVal Fecha As Date, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As T016
        Dim STR1 As String, DOCTO As String
        ' With TIPOCAJA COBROS, sale lines are read from PARTIDAS_PAGOS instead of PARTIDAS.
        If TIPOCAJA = "COBROS" Then
            DOCTO = "PARTIDAS_PAGOS"
        Else
            DOCTO = "PARTIDAS"
        End If
        Bonificaciones.Tasa0 = 0.0
        Bonificaciones.Tasa16 = 0.0
        Dim dt1 As New DataTable
        Dim dr1 As DataRow, dr As DataRow, STR As String


        Dim IDVENTA As Long
        Dim baseIVA0 As Double, baseIVA16 As Double
        Dim BASEIMPORTE As Double
        Dim strFecha As String = Format(Fecha, "yyyyMMdd")
        Dim Concepto As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        ' The concept is placed inside IN('...'). Grouping on every selected column collapses
        ' identical entries into a single row.
        STR = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA  FROM dbo.INGRESOS_EGRESOS " & _
            " GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA  " & _
            " HAVING CONCEPTO IN ('" & Concepto & "') AND FECHA = '" & strFecha & "'"
        dt1 = cls.LeerSQL(STR, cnx)
        Dim dt As New DataTable
        For Each dr1 In dt1.Rows
            baseIVA0 = 0
            baseIVA16 = 0
            IDVENTA = dr1("IDVENTA")
            BASEIMPORTE = dr1("IMPORTE")
            STR1 = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " & _
                " FROM " & DOCTO & " WHERE IDVENTA = " & IDVENTA & " GROUP BY IVA_PORC"
            dt = cls.LeerSQL(STR1, cnx)
            For Each dr In dt.Rows
                ' Only the 0 and 16 rates are taken. Lines at other rates are ignored and left out
                ' of BaseTotal.
                If dr("IVA_PORC") = 0 Then
                    baseIVA0 = dr("TOTAL")
                ElseIf dr("IVA_PORC") = 16 Then
                    baseIVA16 = dr("TOTAL")
                End If
            Next
            Dim BaseTotal As Double = baseIVA0 + baseIVA16
            ' A sale with no 0% or 16% lines is skipped, which also avoids dividing by zero.
            If BaseTotal = 0 Then Continue For
            ' Worked example: baseIVA0 30, baseIVA16 70 and IMPORTE 20 give factors 30 and 70,
            ' adding 6 to Tasa0 and 14 to Tasa16.
            Dim FactIVA0 As Double = baseIVA0 * 100 / BaseTotal
            Dim FactIVA16 As Double = baseIVA16 * 100 / BaseTotal
            Bonificaciones.Tasa0 += BASEIMPORTE * FactIVA0 / 100
            Bonificaciones.Tasa16 += BASEIMPORTE * FactIVA16 / 100
        Next
        Bonificaciones.Tasa0 = Bonificaciones.Tasa0 * -1
        ' Continuing the example, Tasa0 ends at -6 and Tasa16 at 14 / 1.16, about -12.07, which is
        ' the 16% share without its tax.
        Bonificaciones.Tasa16 = Bonificaciones.Tasa16 / 1.16 * -1
    End Function
End Class

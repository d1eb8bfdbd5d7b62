Imports System.Data.SqlClient
Public Class frmCedulaCompras
    ''' <summary>
    ''' Connection helper whose Conexion opens cnx and whose LeerSQL returns a DataTable. DTK,
    ''' DameBaseIEPS2 and Devolucion all read through it, and they are only called from btnDia_Click
    ''' after cls.Conexion(cnx) succeeds and before cnx.Close.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    Dim cnx As New SqlConnection
    ''' <summary>
    ''' Holds the TicK that DTK returned for the purchase being processed. btnDia_Click reads its
    ''' fields to build the day's IVA and the other running sums.
    ''' </summary>
    Dim Aux As TicK
    ''' <summary>
    ''' Per-purchase totals split into the 0% and 16% IVA groups, with amounts before discount and
    ''' discounts kept apart. IVA and IEPS are computed from the rates in DTK, not read from stored
    ''' columns.
    ''' </summary>
    Private Structure TicK
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim DesctoT0 As Double
        Dim DesctoT16 As Double
        Dim IVA As Double
        Dim IEPS As Double
    End Structure
    ''' <summary>
    ''' Per-purchase bases after discount for each IVA/IEPS rate pair, plus the stored IEPS amounts
    ''' at 6% and 8%. It is filled by DameBaseIEPS2 and summed per day in btnDia_Click.
    ''' </summary>
    Private Structure sBaseIEPS
        Dim BaseT8 As Double
        Dim BaseT6 As Double
        Dim BaseT0 As Double
        Dim BaseT16 As Double
        Dim IEPS6 As Double
        Dim IEPS8 As Double
    End Structure
    ''' <summary>
    ''' btnDia_Click sets every field to zero before each use, so the two Tasa fields add nothing to
    ''' Desctos.
    ''' </summary>
    Private Structure T016
        Dim Tasa0 As Double
        Dim Tasa16 As Double
        Dim IVA As Double
    End Structure
    Private Sub frmCedulaCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both ends of the range start on the same day, so the default query covers that single
        ' day, because the SQL BETWEEN includes both ends.
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid's columns on each run of btnDia_Click. The code later writes cells by
    ''' these column names, so a renamed column must be renamed in both places.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("DIA", "DIA")
            .Columns.Add("MES", "MES")
            .Columns.Add("AÑO", "AÑO")
            ' The amount columns are typed Double and show "0.00" for empty cells. The numeric
            ' format for all seven amount columns is set further down.
            Dim Col0 As New DataGridViewTextBoxColumn
            With Col0
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "BASET0"
                .Name = "BASET0"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Col0)

            Dim Col16 As New DataGridViewTextBoxColumn
            With Col16
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "BASET16"
                .Name = "BASET16"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Col16)

            Dim ColI8 As New DataGridViewTextBoxColumn
            With ColI8
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "BASEIEPS8"
                .Name = "BASEIEPS8"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(ColI8)

            Dim ColI6 As New DataGridViewTextBoxColumn
            With ColI6
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "BASEIEPS6"
                .Name = "BASEIEPS6"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(ColI6)

            Dim Col16I As New DataGridViewTextBoxColumn
            With Col16I
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "IVA16"
                .Name = "IVA16"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(Col16I)

            Dim ColIEPS8 As New DataGridViewTextBoxColumn
            With ColIEPS8
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "IEPS8"
                .Name = "IEPS8"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(ColIEPS8)

            Dim ColIEPS6 As New DataGridViewTextBoxColumn
            With ColIEPS6
                .DefaultCellStyle.Format = "N2"
                .DefaultCellStyle.NullValue = "0.00"
                .HeaderText = "IEPS6"
                .Name = "IEPS6"
                .ValueType = System.Type.GetType("System.Double")
            End With
            .Columns.Add(ColIEPS6)

            ' Setting the format here replaces the "N2" given to IVA16, IEPS8 and IEPS6 above. For
            ' example, 12345.6 displays as "12,345.60".
            .Columns("BASET0").DefaultCellStyle.Format = "#,##0.00"
            .Columns("BASET0").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("BASET16").DefaultCellStyle.Format = "#,##0.00"
            .Columns("BASET16").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("BASEIEPS8").DefaultCellStyle.Format = "#,##0.00"
            .Columns("BASEIEPS8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("BASEIEPS6").DefaultCellStyle.Format = "#,##0.00"
            .Columns("BASEIEPS6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA16").DefaultCellStyle.Format = "#,##0.00"
            .Columns("IVA16").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS8").DefaultCellStyle.Format = "#,##0.00"
            .Columns("IEPS8").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS6").DefaultCellStyle.Format = "#,##0.00"
            .Columns("IEPS6").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Programmatic sort means a header click does not reorder rows, so the grid keeps the
            ' order in which days were added.
            For Each _column As DataGridViewColumn In .Columns
                _column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Groups one purchase's lines by the (IVA_PORC, IEPS_PORC) pair and handles four pairs: 0/0,
    ''' 16/0, 0/8 and 16/6. Lines with any other pair add nothing. For example, a 16/0 group with
    ''' SUBTOTAL 100 and DESCUENTO 10 gives SubTotalT16 100, DesctoT16 10 and IVA (100-10)*0.16 =
    ''' 14.4.
    ''' </summary>
    Private Function DTK(ByVal ID As Long) As TicK
        Dim dTable As New DataTable
        Dim selectSql As String
        selectSql = "SELECT        TOP (100) PERCENT dbo.COMPRAS_CAB.ID, dbo.COMPRAS_PART.IVA_PORC, dbo.COMPRAS_PART.IEPS_PORC, SUM(dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, SUM(dbo.COMPRAS_PART.DESCUENTO) AS DESCUENTO, SUM(dbo.COMPRAS_PART.SUBTOTAL_DESP_DESC) AS SUB_DESCTO, SUM(dbo.COMPRAS_PART.IEPS) AS IEPS, SUM(dbo.COMPRAS_PART.IVA) AS IVA, SUM(dbo.COMPRAS_PART.TOTAL) AS TOTAL  FROM  dbo.COMPRAS_CAB INNER JOIN dbo.COMPRAS_PART ON dbo.COMPRAS_CAB.ID = dbo.COMPRAS_PART.IDDOCTO  WHERE dbo.COMPRAS_CAB.ID = " & ID & " GROUP BY dbo.COMPRAS_PART.IVA_PORC, dbo.COMPRAS_PART.IEPS_PORC, dbo.COMPRAS_CAB.ID ORDER BY dbo.COMPRAS_CAB.ID"
        dTable = cls.LeerSQL(selectSql, cnx)
        For Each dRow As DataRow In dTable.Rows
            If dRow("IVA_PORC") = 0 And dRow("IEPS_PORC") = 0 Then
                DTK.SubTotalT0 += dRow("SUBTOTAL")
                DTK.DesctoT0 += dRow("DESCUENTO")
            ElseIf dRow("IVA_PORC") = 16 And dRow("IEPS_PORC") = 0 Then
                DTK.SubTotalT16 += dRow("SUBTOTAL")
                DTK.DesctoT16 += dRow("DESCUENTO")
                DTK.IVA += (dRow("SUBTOTAL") - dRow("DESCUENTO")) * 0.16
            ElseIf dRow("IVA_PORC") = 0 And dRow("IEPS_PORC") = 8 Then
                DTK.SubTotalT0 += dRow("SUBTOTAL")
                DTK.DesctoT0 += dRow("DESCUENTO")
                DTK.IEPS += (dRow("SUBTOTAL") - dRow("DESCUENTO")) * 0.08
            ElseIf dRow("IVA_PORC") = 16 And dRow("IEPS_PORC") = 6 Then
                DTK.SubTotalT16 += dRow("SUBTOTAL")
                DTK.DesctoT16 += dRow("DESCUENTO")
                DTK.IEPS += (dRow("SUBTOTAL") - dRow("DESCUENTO")) * 0.06
                DTK.IVA += ((dRow("SUBTOTAL") - dRow("DESCUENTO")) + DTK.IEPS) * 0.16
            End If
        Next
        ' Sums keep full precision across groups and are rounded to cents only here, once per
        ' field.
        DTK.SubTotalT0 = Math.Round(DTK.SubTotalT0, 2)
        DTK.SubTotalT16 = Math.Round(DTK.SubTotalT16, 2)
        DTK.DesctoT0 = Math.Round(DTK.DesctoT0, 2)
        DTK.DesctoT16 = Math.Round(DTK.DesctoT16, 2)
        DTK.IVA = Math.Round(DTK.IVA, 2)
        DTK.IEPS = Math.Round(DTK.IEPS, 2)
    End Function
    ''' <summary>
    ''' Bases after discount and IEPS amounts as stored in COMPRAS_PART, for one purchase ID, each
    ''' rounded to cents before return.
    ''' </summary>
    Private Function DameBaseIEPS2(ByVal ID As Long) As sBaseIEPS
        ' Unlike DTK, this function uses the stored SUBTOTAL_DESP_DESC and IEPS columns rather
        ' than recomputing from rates.
        DameBaseIEPS2.BaseT0 = 0.0
        DameBaseIEPS2.BaseT16 = 0.0
        DameBaseIEPS2.BaseT6 = 0.0
        DameBaseIEPS2.BaseT8 = 0.0
        Dim dTable As New DataTable
        Dim selectSql As String
        selectSql = ("SELECT SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, IEPS_PORC, IVA_PORC, SUM(IEPS) AS IEPS " & _
                    " FROM COMPRAS_PART WHERE  IDDOCTO =" & ID & " GROUP BY IVA_PORC, IEPS_PORC")
        dTable = cls.LeerSQL(selectSql, cnx)
        For Each dRow As DataRow In dTable.Rows
            ' The GROUP BY returns at most one 16/6 row per purchase, so assigning BaseT6 here
            ' gives the same result as adding to it. The same base is also added to BaseT16, so
            ' BaseT16 includes IEPS-6 goods.
            If dRow("IEPS_PORC") = 6 And dRow("IVA_PORC") = 16 Then
                DameBaseIEPS2.BaseT6 = dRow("SUBTOTAL")
                DameBaseIEPS2.BaseT16 += dRow("SUBTOTAL")
                DameBaseIEPS2.IEPS6 += dRow("IEPS")
            ElseIf dRow("IEPS_PORC") = 8 And dRow("IVA_PORC") = 0 Then
                DameBaseIEPS2.BaseT8 += dRow("SUBTOTAL")
                DameBaseIEPS2.IEPS8 += dRow("IEPS")
            ElseIf dRow("IEPS_PORC") = 0 And dRow("IVA_PORC") = 16 Then
                DameBaseIEPS2.BaseT16 += dRow("SUBTOTAL")
            ElseIf dRow("IEPS_PORC") = 0 And dRow("IVA_PORC") = 0 Then
                DameBaseIEPS2.BaseT0 += dRow("SUBTOTAL")
            End If
        Next
        DameBaseIEPS2.BaseT0 = Math.Round(DameBaseIEPS2.BaseT0, 2)
        DameBaseIEPS2.BaseT16 = Math.Round(DameBaseIEPS2.BaseT16, 2)
        DameBaseIEPS2.BaseT8 = Math.Round(DameBaseIEPS2.BaseT8, 2)
        DameBaseIEPS2.BaseT6 = Math.Round(DameBaseIEPS2.BaseT6, 2)
        DameBaseIEPS2.IEPS6 = Math.Round(DameBaseIEPS2.IEPS6, 2)
        DameBaseIEPS2.IEPS8 = Math.Round(DameBaseIEPS2.IEPS8, 2)
    End Function
    ''' <summary>
    ''' Finds the INGRESOS_EGRESOS row whose IDVENTA is this ID and whose OBSERVACIONES is
    ''' 'DEVOLUCION'. It takes that row's REFERENCIA and returns the CABEZAS ID with the same
    ''' reference. It returns 0 when there is no such movement, and only the first row of each query
    ''' is used.
    ''' </summary>
    Private Function Devolucion(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection) As Long
        Devolucion = 0
        Dim TablaDev As New DataTable
        TablaDev = cls.LeerSQL("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID _
                               & " AND OBSERVACIONES='DEVOLUCION'", cnx)
        If TablaDev.Rows.Count > 0 Then
            ' Single quotes are doubled so the reference can sit inside the SQL string literal.
            TablaDev = cls.LeerSQL("SELECT ID FROM CABEZAS WHERE REFERENCIA='" & Replace(TablaDev(0)(0).ToString(), "'", "''") & "'", cnx)
            Devolucion = TablaDev(0)(0)
        End If
    End Function
    ''' <summary>
    ''' Reads purchases in the date range whose STATUS is not 'C', ordered by ID, and writes one
    ''' grid row for each run of consecutive purchases sharing a FECHA. Because the order is by ID,
    ''' a date that returns later starts a new row: IDs 1 and 2 on the 5th, 3 on the 6th and 4 on
    ''' the 5th give three rows dated 05, 06 and 05.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        Dim Actual As Date
        Me.Cursor = Cursors.WaitCursor
        Dim Base16 As Double
        Dim Iva16 As Double
        Dim Base8 As Double
        Dim BaseT6 As Double
        Dim Ieps6 As Double
        Dim Ieps8 As Double
        Dim DesctoBase16 As Double
        Dim Iva As Double
        Dim Ieps As Double
        Dim IVA8 As Double
        Dim Iva6 As Double
        Dim Desctos As Double
        Dim SubTotales As Double
        Dim Totales As Double
        Dim gtotal As Double
        Dim totalesr(9) As eDevoluciones
        ColumnasGrid()
        Dim FechaI As String
        Dim FechaF As String
        ' yyyyMMdd strings are placed straight into the SQL literals of the BETWEEN filter.
        FechaI = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaF = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        ' When the connection fails, the method leaves with the freshly rebuilt columns and the
        ' cursor restored.
        If Not cls.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim Articulos As New DataTable
        Dim Junta As New DataTable
        Dim mArticulos(1) As eArticulos
        Dim SQLTotalT As String

        Dim acumFac As Double = 0.0
        Dim Impte As Double = 0.0
        Dim Desc As Double = 0.0
        Dim Imptes As Double = 0.0
        Dim Iva1 As Double = 0.0
        Dim Iva2 As Double = 0.0
        Dim Tasa0 As Double = 0.0
        Dim RetsIva As Double = 0.0
        Dim RetsIsr As Double = 0.0
        Dim Retsies1 As Double = 0.0
        Dim Retsies2 As Double = 0.0
        Dim TotDlls As Double = 0.0
        Dim cont As Long = 0
        Dim FVnet As Double = 0.0
        Dim Fila As Integer
        Dim varImpt_Base20 As Double = 0.0
        Dim T12 As T016
        Dim BaseIeps As sBaseIEPS

        btnExportar.Enabled = True
        Dim TasaCero As Double = 0.0
        Dim Total16 As Double = 0.0
        Dim IdConAntR As Long = 0
        Dim dTable As New DataTable
        Dim selectSql As String
        selectSql = "SELECT FECHA, ID, TOTAL FROM COMPRAS_CAB  WHERE FECHA BETWEEN '" & FechaI & _
                "' AND '" & FechaF & "'  AND STATUS <> 'C' ORDER BY ID"
        dTable = cls.LeerSQL(selectSql, cnx)
        ' Seeding Actual from the first row sends the first purchase into the same-day branch.
        ' With no rows, the loop does not run and the block after it adds one row with Date's
        ' default value (formatted 01/01/01) and zero amounts.
        If dTable.Rows.Count > 0 Then
            Actual = dTable(0)("FECHA")
        End If
        For Each dRow As DataRow In dTable.Rows ' Bucamos los números de factura leidos arriba
            ' This compares full Date values, so a FECHA that carries a time of day differs from
            ' the same day at another time.
            If Actual = dRow("FECHA") Then
                Aux = DTK(dRow("ID")) 'Sacamos las bases, IEPS, Iva'
                BaseIeps = DameBaseIEPS2(dRow("ID"))
                IdConAntR = dRow("ID")
                'Cada que halla cambio.. hacemos la operación sobre esta
                Total16 += BaseIeps.BaseT16
                ' The BASE and IEPS grid cells come from the stored amounts summed by
                ' DameBaseIEPS2. IVA16 comes from DTK's recomputed IVA.
                TasaCero += BaseIeps.BaseT0
                BaseT6 += BaseIeps.BaseT6
                Base8 += BaseIeps.BaseT8
                Ieps6 += BaseIeps.IEPS6
                Ieps8 += BaseIeps.IEPS8
                T12.IVA = 0.0
                T12.Tasa0 = 0.0
                T12.Tasa16 = 0.0
                ' Totales and gtotal add the running SubTotales each time. Two purchases with
                ' subtotals 100 and 50 and no discounts give SubTotales 100 then 150, and Totales
                ' 100 then 250.
                SubTotales = SubTotales + Aux.SubTotalT0 + Aux.SubTotalT16
                Desctos = Desctos + Aux.DesctoT0 + Aux.DesctoT16 + T12.Tasa0 + T12.Tasa16
                Totales = Totales + SubTotales - Desctos
                Ieps = Ieps + Aux.IEPS
                Iva = Iva + Aux.IVA
                gtotal = gtotal + SubTotales + Ieps + Iva
                FVnet = 0.0
            Else
                ' On a date change, the finished day is written first, then the accumulators are
                ' reset, and then this purchase is counted as the first of the new day. Writing
                ' after the reset would lose that day's totals.
                Grid.Rows.Add()  'Sinó es la misma, entonces cargamso los datos del grid con lo que hicimos
                Fila = Grid.Rows.Count - 1
                Grid.Item("DIA", Fila).Value = Format(Actual, "dd")
                Grid.Item("MES", Fila).Value = Format(Actual, "MM")
                Grid.Item("AÑO", Fila).Value = Format(Actual, "yy")
                Grid.Item("BASET0", Fila).Value = TasaCero
                Grid.Item("BASET16", Fila).Value = Total16
                Grid.Item("BASEIEPS8", Fila).Value = Base8
                Grid.Item("BASEIEPS6", Fila).Value = BaseT6
                Grid.Item("IVA16", Fila).Value = Iva
                Grid.Item("IEPS6", Fila).Value = Ieps6
                Grid.Item("IEPS8", Fila).Value = Ieps8


                TasaCero = 0.0 ' Limpiamos la variables que se leen y actualizan.
                Total16 = 0.0
                BaseT6 = 0.0
                Base8 = 0.0
                Ieps6 = 0.0
                Ieps8 = 0.0
                Iva16 = 0.0
                DesctoBase16 = 0.0
                Iva = 0.0
                Iva6 = 0.0
                Desctos = 0.0
                SubTotales = 0.0
                Totales = 0.0
                Ieps = 0.0
                gtotal = 0.0
                ' Actual moves to the new date before this purchase is counted, so later rows on
                ' the same date fall into the branch above.
                Actual = dRow("FECHA")
                ' Limpamia los acumuladores para que no se acumulen  tanto con el control de subtotales.

                Aux = DTK(dRow("ID")) 'Sacamos las bases, IEPS, Iva
                ' In this branch IdConAntR gets Devolucion's result, which is 0 when there is no
                ' return. The same-day branch stores the purchase ID instead.
                IdConAntR = Devolucion(dRow("ID"), cls, cnx)

                BaseIeps = DameBaseIEPS2(dRow("ID"))   'Sacamos las bases, IEPS, Iva


                'Cada que halla cambio.. hacemos la operación sobre esta
                Total16 += BaseIeps.BaseT16
                TasaCero += BaseIeps.BaseT0
                BaseT6 += BaseIeps.BaseT6
                Base8 += BaseIeps.BaseT8
                Ieps6 += BaseIeps.IEPS6
                Ieps8 += BaseIeps.IEPS8
                T12.IVA = 0.0
                T12.Tasa0 = 0.0
                T12.Tasa16 = 0.0
                SubTotales = SubTotales + Aux.SubTotalT0 + Aux.SubTotalT16
                Desctos = Desctos + Aux.DesctoT0 + Aux.DesctoT16 + T12.Tasa0 + T12.Tasa16
                Totales = Totales + SubTotales - Desctos
                Ieps = Ieps + Aux.IEPS
                Iva = Iva + Aux.IVA
                gtotal = gtotal + SubTotales + Ieps + Iva
                FVnet = 0.0
                ' Holds TOTAL of the first purchase of each new day. The same-day branch sets it
                ' back to 0.
                FVnet = dRow("TOTAL")
            End If


        Next
        ' No date change follows the last purchase, so the final day's sums are written here after
        ' the loop.
        Grid.Rows.Add() 'Sinó es la misma, entonces cargamso los datos del grid con lo que hicimos
        Fila = Grid.Rows.Count - 1
        Grid.Item("DIA", Fila).Value = Format(Actual, "dd")
        Grid.Item("MES", Fila).Value = Format(Actual, "MM")
        Grid.Item("AÑO", Fila).Value = Format(Actual, "yy")
        Grid.Item("BASET0", Fila).Value = TasaCero
        Grid.Item("BASET16", Fila).Value = Total16
        Grid.Item("BASEIEPS8", Fila).Value = Base8
        Grid.Item("BASEIEPS6", Fila).Value = BaseT6
        Grid.Item("IVA16", Fila).Value = Iva
        Grid.Item("IEPS6", Fila).Value = Ieps6
        Grid.Item("IEPS8", Fila).Value = Ieps8

        ' This is the only place the method closes cnx. The early exit above never reached an open
        ' connection.
        cnx.Close()
        Me.Cursor = Cursors.Default
        btnExportar.Enabled = True
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ' Exp Excel: the days shown, headers on row 1, as 018 frmUtilidades exports its listing.
    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        ' Starts Excel through late-bound COM. Excel must be installed on the machine for
        ' CreateObject to succeed.
        Dim App As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        App.Workbooks.Add()
        ' Excel cells are 1-based, and row 1 holds the headers. Grid column col goes to Excel
        ' column col+1, and grid row ren goes to Excel row ren+2.
        For col As Integer = 0 To Grid.ColumnCount - 1
            App.Cells(1, col + 1) = Grid.Columns(col).HeaderText
            For ren As Integer = 0 To Grid.RowCount - 1
                ' The grid indexer takes (column, row). Grid row 0 of BASET0, column index 3,
                ' lands in cell D2. Raw Double values are sent, so Excel applies its own number
                ' format, not the grid's.
                App.Cells(ren + 2, col + 1) = Grid(col, ren).Value
            Next
        Next
        ' Excel is shown only after every cell is written, one COM call per cell.
        App.Visible = True
    End Sub
End Class

' btnDia rebuilds the columns, then reads the headers of invoices that are not cancelled in the
' date range, ordered by date and ID. For each header it calls DameBaseIEPS2 and adds the result
' into Suma. When the date changes, Renglon writes the finished day as one grid row. The
' form-level connection cnx is opened in btnDia and reused by every DameBaseIEPS2 call, so those
' calls run only while it is open, and it is closed at the end. Days with no invoices get no row.
Imports System.Data.SqlClient
''' <summary>
''' Sales tax ledger (cédula fiscal de ventas): one grid row per day of the period with the bases
''' after discount, VAT and IEPS of the invoices not cancelled, read from FACTURAS_CAB and
''' FACTURAS_PART, as its purchases twin 006 frmCedulaCompras does.
''' </summary>
Public Class frmCedulaFiscal
    ''' <summary>
    ''' Shared by btnDia, which opens cnx, and DameBaseIEPS2, which queries through the same open
    ''' cnx.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    Dim cnx As New SqlConnection
    ''' <summary>
    ''' Every field is a Double that starts at 0, so a New sBaseIEPS is a zeroed accumulator for one
    ''' invoice or one day.
    ''' </summary>
    Private Structure sBaseIEPS
        Dim BaseT8 As Double
        Dim BaseT6 As Double
        Dim BaseT0 As Double
        Dim BaseT16 As Double
        Dim IEPS6 As Double
        Dim IEPS8 As Double
        Dim IVA As Double
    End Structure
    Private Sub frmCedulaFiscal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The columns are rebuilt on every run. Each run therefore starts from the same fixed set of
    ''' columns.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("DIA", "DIA")
            .Columns.Add("MES", "MES")
            .Columns.Add("AÑO", "AÑO")
            For Each Nombre As String In {"BASET0", "BASET16", "BASEIEPS8", "BASEIEPS6", "IVA16", "IEPS8", "IEPS6"}
                Dim Col As New DataGridViewTextBoxColumn
                With Col
                    .DefaultCellStyle.Format = "#,##0.00"
                    .DefaultCellStyle.NullValue = "0.00"
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .HeaderText = Nombre
                    .Name = Nombre
                    ' A Double value type lets the "#,##0.00" format apply to the rounded numbers
                    ' written by Renglon.
                    .ValueType = System.Type.GetType("System.Double")
                End With
                .Columns.Add(Col)
            Next
            For Each _column As DataGridViewColumn In .Columns
                ' Programmatic sorting keeps a header click from reordering the day rows.
                _column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Bases after discount, IEPS and VAT as stored in FACTURAS_PART for one invoice ID; the 6% IEPS
    ''' base also counts in BaseT16 and the 8% base stays out of BaseT0, as in the purchases ledger.
    ''' </summary>
    Private Function DameBaseIEPS2(ByVal ID As Long) As sBaseIEPS
        Dim dTable As DataTable
        ' Grouping by the two rates gives one row per rate pair of the invoice, with subtotal,
        ' IEPS and IVA summed inside it.
        dTable = frmFacturaRemisiones.LeerSQLParametros("SELECT SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, IEPS_PORC, IVA_PORC, SUM(IEPS) AS IEPS, SUM(IVA) AS IVA " & _
                    " FROM FACTURAS_PART WHERE IDDOCTO = @P0 GROUP BY IVA_PORC, IEPS_PORC", cnx, ID)
        For Each dRow As DataRow In dTable.Rows
            ' The rate pair picks the buckets. For example, a group at IEPS 6 and IVA 16 with
            ' subtotal 100 adds 100 to BaseT6 and 100 to BaseT16. A pair matching none of the four
            ' cases adds nothing.
            If dRow("IEPS_PORC") = 6 And dRow("IVA_PORC") = 16 Then
                DameBaseIEPS2.BaseT6 += dRow("SUBTOTAL")
                DameBaseIEPS2.BaseT16 += dRow("SUBTOTAL")
                DameBaseIEPS2.IEPS6 += dRow("IEPS")
                DameBaseIEPS2.IVA += dRow("IVA")
            ElseIf dRow("IEPS_PORC") = 8 And dRow("IVA_PORC") = 0 Then
                DameBaseIEPS2.BaseT8 += dRow("SUBTOTAL")
                DameBaseIEPS2.IEPS8 += dRow("IEPS")
            ElseIf dRow("IEPS_PORC") = 0 And dRow("IVA_PORC") = 16 Then
                DameBaseIEPS2.BaseT16 += dRow("SUBTOTAL")
                DameBaseIEPS2.IVA += dRow("IVA")
            ElseIf dRow("IEPS_PORC") = 0 And dRow("IVA_PORC") = 0 Then
                DameBaseIEPS2.BaseT0 += dRow("SUBTOTAL")
            End If
        Next
    End Function
    ''' <summary>
    ''' Appends one row and fills it by column name. The day, month and year are two-digit text, and
    ''' every amount is rounded to 2 decimals.
    ''' </summary>
    Private Sub Renglon(ByVal Actual As Date, ByVal Suma As sBaseIEPS)
        Grid.Rows.Add()
        Dim Fila As Integer = Grid.Rows.Count - 1
        Grid.Item("DIA", Fila).Value = Format(Actual, "dd")
        Grid.Item("MES", Fila).Value = Format(Actual, "MM")
        Grid.Item("AÑO", Fila).Value = Format(Actual, "yy")
        Grid.Item("BASET0", Fila).Value = Math.Round(Suma.BaseT0, 2)
        Grid.Item("BASET16", Fila).Value = Math.Round(Suma.BaseT16, 2)
        Grid.Item("BASEIEPS8", Fila).Value = Math.Round(Suma.BaseT8, 2)
        Grid.Item("BASEIEPS6", Fila).Value = Math.Round(Suma.BaseT6, 2)
        Grid.Item("IVA16", Fila).Value = Math.Round(Suma.IVA, 2)
        Grid.Item("IEPS6", Fila).Value = Math.Round(Suma.IEPS6, 2)
        Grid.Item("IEPS8", Fila).Value = Math.Round(Suma.IEPS8, 2)
    End Sub
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        Me.Cursor = Cursors.WaitCursor
        ColumnasGrid()
        If Not cls.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Status 'C' marks cancelled invoices, which are left out; the end day is taken whole.
        Dim dTable As DataTable
        ' The end day plus one, compared with <, takes the whole last day. For example, a range
        ' from the 1st to the 31st keeps every FECHA before the 1st of the next month.
        dTable = frmFacturaRemisiones.LeerSQLParametros("SELECT FECHA, ID FROM FACTURAS_CAB WHERE FECHA >= @P0 AND FECHA < @P1 AND STATUS <> 'C' ORDER BY FECHA, ID", cnx, _
                                   txtFechaFactIni.Fecha.Date, txtFechaFactFin.Fecha.Date.AddDays(1))
        Dim Actual As Date
        Dim Suma As sBaseIEPS
        For Each dRow As DataRow In dTable.Rows
            ' Actual starts at Date.MinValue, so the first invoice writes nothing. Each later
            ' change of date writes the day just finished and zeroes Suma.
            If Actual <> Date.MinValue And CDate(dRow("FECHA")).Date <> Actual Then
                Renglon(Actual, Suma)
                Suma = New sBaseIEPS
            End If
            ' The time part is dropped, so invoices at different hours of one day fall into the
            ' same row.
            Actual = CDate(dRow("FECHA")).Date
            Dim BaseIeps As sBaseIEPS = DameBaseIEPS2(dRow("ID"))
            Suma.BaseT0 += BaseIeps.BaseT0
            Suma.BaseT16 += BaseIeps.BaseT16
            Suma.BaseT8 += BaseIeps.BaseT8
            Suma.BaseT6 += BaseIeps.BaseT6
            Suma.IEPS6 += BaseIeps.IEPS6
            Suma.IEPS8 += BaseIeps.IEPS8
            Suma.IVA += BaseIeps.IVA
        Next
        ' The last day is still pending after the loop and is written here. An empty result writes
        ' no row.
        If dTable.Rows.Count > 0 Then Renglon(Actual, Suma)
        ' This counts invoices read, not day rows written.
        lblCuantos.Text = dTable.Rows.Count
        cnx.Close()
        Me.Cursor = Cursors.Default
        btnExportar.Enabled = True
    End Sub
End Class

''' <summary>
''' Shows sales totals grouped by TIPO for one register over a date range, and prints them as a
''' ticket. Load fills the filters from global settings. btnRefresh_Click builds and runs a grouped
''' query, binds it to the grid and sums its TOTAL column into txtTotal. Imprimir then lays out the
''' grid rows and that sum on a fixed-width ticket. Printing is enabled only after a refresh,
''' because Imprimir reads the grid and txtTotal that the refresh fills.
''' </summary>
Public Class frmAgrupado
    Structure Montos
        Dim T0 As Double
        Dim T16 As Double
        Dim IVA As Double

    End Structure
    '==================================================================
    Private Sub frmRepIngresosEgresos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both dates start at the value from DameFechaPOS, so the first query covers a single day.
        txtFechaIni.Fecha = DameFechaPOS()
        txtFechaFin.Fecha = DameFechaPOS()

        txtCaja.Texto = GlobalCaja
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        ' In cashier mode the user filter is locked to the current user. In day mode it is hidden
        ' and cleared, so the query covers every user. With neither flag the box keeps its
        ' designer state.
        If GloCortexCajero Then
            lblUsuario.Visible = True
            txtUsuario.Visible = True
            txtUsuario.Texto = GlobalUsuario
            txtUsuario.Enabled = False
        ElseIf GloCortexDia Then
            lblUsuario.Visible = False
            txtUsuario.Visible = False
            txtUsuario.Texto = ""

        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim WHERE, SQL, TABLA As String
        Dim FechaIni, FechaFin As String
        Dim dt As DataTable
        Dim f As clsNotas
        Dim total As Double

        ' In COBROS mode the checkboxes are ignored and only status 'A' rows from CABEZAS_PAGOS
        ' are read. Otherwise TABLA stays Nothing, which concatenates as an empty string, so the
        ' table read is dbo.CABEZAS.
        If TIPOCAJA = "COBROS" Then
            WHERE = " ='A'"
            TABLA = "_PAGOS"
        ElseIf chkActivos.Checked Then
            WHERE = " IN ('A','F')"
        ElseIf chkPagados.Checked Then
            WHERE = " IN ('P','F')"
        Else
            WHERE = " ='F'"
        End If

        ' Dates are sent as eight-digit yyyyMMdd literals, and BETWEEN includes both end values.
        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")
        ' The register filter uses GlobalCaja directly, not the text shown in txtCaja.
        SQL = _
        "SELECT     TIPO, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL" & _
        "    FROM  dbo.CABEZAS" & TABLA & " WHERE FECHA  BETWEEN '" & FechaIni & "' AND '" & FechaFin & _
        "' AND CAJA = " & GlobalCaja & " AND STATUS  " & WHERE
        If Len(txtUsuario.Texto) > 0 Then
            ' Single quotes are doubled so that a name containing an apostrophe stays inside the
            ' SQL string literal.
            SQL += " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        SQL += " GROUP BY TIPO"
        f = New clsNotas
        dt = New DataTable
        dt = f.LeerSQL(SQL)
        f = Nothing
        Me.Grid.DataSource = dt
        Me.Grid.Refresh()

        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' total is a local, so it restarts at zero on each refresh. Rows with a null TOTAL add
        ' nothing.
        For a As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("TOTAL").Index, a).Value Is DBNull.Value Then
                total += Val(Grid.Item(Grid.Columns("TOTAL").Index, a).Value)
            End If
        Next
        txtTotal.Valor = total
        btnImprimir.Enabled = True

    End Sub

    Private Sub Imprimir()
        Dim Ticket As New clsImpimir
        Dim xtext, T0 As String
        Dim numlinea As Integer
        Dim num, IMPORTE, IVA, SUBT, TOTAL, TIPOCAMBIO As Double
        numlinea = 20
        '==========================================
        xtext = "### VENTAS AGRUPADA POR TIPO ###"
        Ticket.TextoCentro(xtext)
        '==========================================
        xtext = gloEMPRESA
        Ticket.TextoCentro(xtext)
        xtext = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Ticket.TextoCentro(xtext)
        xtext = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Ticket.TextoCentro(xtext)
        xtext = gloLOCALIDAD & ", " & gloESTADO
        Ticket.TextoCentro(xtext)
        xtext = "FECHA: " & System.DateTime.Now.ToString
        Ticket.TextoCentro(xtext)
        xtext = "CAJA NUM: " & txtCaja.Texto
        Ticket.TextoCentro(xtext)
        xtext = "##### DESGLOCE #####"
        Ticket.TextoCentro(xtext)


        ' When neither box is checked, the header stays "NOTAS FACTURADAS Y " with nothing added.
        ' COBROS mode is not shown in this header.
        xtext = "NOTAS FACTURADAS Y "
        If chkActivos.Checked Then
            xtext += "ACTIVAS"
        ElseIf chkPagados.Checked Then
            xtext += "PAGADAS"
        End If
        Ticket.TextoCentro(xtext)

        xtext = "TIPO     SUBTOTAL     IVA      TOTAL "
        Ticket.TextoIzquierda(xtext)

        For a As Integer = 0 To Grid.Rows.Count - 1
            ' Rows whose TOTAL is null or zero are skipped, and the loop goes on with the next
            ' row. The TOTAL line below uses the sum of all rows.
            If Grid.Item(Grid.Columns("TOTAL").Index, a).Value Is DBNull.Value Then Continue For
            ' Each row is built in a 39-space buffer. Mid overwrites characters without changing
            ' the length, so text longer than the room left is cut off.
            T0 = Space(39)

            IMPORTE = Val(Grid.Item(Grid.Columns("TOTAL").Index, a).Value)
            If IMPORTE = 0 Then Continue For
            xtext = Grid.Item(Grid.Columns("TIPO").Index, a).Value
            Mid(T0, 1) = xtext

            IMPORTE = Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, a).Value)

            xtext = Format(IMPORTE, "#,##0.00")
            ' Right-aligns the subtotal to end at column 18. For example, "1,234.50" has 8
            ' characters, so it starts at 19 − 8 = 11 and fills columns 11 to 18.
            Mid(T0, 19 - xtext.Length) = xtext

            IMPORTE = Val(Grid.Item(Grid.Columns("IVA").Index, a).Value)
            xtext = Format(IMPORTE, "#,##0.00")
            ' Same right alignment: IVA ends at column 28, and TOTAL ends at column 38 below.
            Mid(T0, 29 - xtext.Length) = xtext

            IMPORTE = Val(Grid.Item(Grid.Columns("TOTAL").Index, a).Value)
            xtext = Format(IMPORTE, "#,##0.00")
            Mid(T0, 39 - xtext.Length) = xtext


            Ticket.TextoIzquierda(T0)
        Next
SALIR:
        T0 = "----------------------------------------"
        Ticket.TextoIzquierda(T0)

        ' The total line is 40 characters wide with the label at column 20. The amount from
        ' txtTotal ends at column 38, lining up with the TOTAL column above.
        T0 = Space(40)
        Mid(T0, 20) = "TOTAL"

        num = Me.txtTotal.Valor
        xtext = num.ToString("#,##0.00")
        Mid(T0, 39 - Len(xtext)) = xtext
        Ticket.TextoIzquierda(T0)


        T0 = "----------------------------------------"
        Ticket.TextoCentro(T0)
        '==========================================
        xtext = "."
        Ticket.TextoIzquierda(xtext)
        '******************************************

        Ticket.Imprimir()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Imprimir()
    End Sub

    Private Sub txtFechaIni_Avanza() Handles txtFechaIni.Avanza
        ' Moves focus to the next control when the start date raises Avanza.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaIni.Load

    End Sub

    Private Sub txtFechaFin_Avanza() Handles txtFechaFin.Avanza
        ' Same focus move for the end date.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaFin.Load

    End Sub
End Class

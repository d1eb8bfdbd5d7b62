' Lists the INGRESOS_EGRESOS rows dated between the two pickers in a grid and sums them into
' incomes, withdrawals and net on lblTotal. Load runs the query for today, and Aceptar runs it
' again for the picked range. Each query opens its own connection and closes it once the table is
' filled.
Imports System.Data.SqlClient

''' <summary>
''' The cash movements (INGRESOS_EGRESOS other than the sales' own EFECT rows) between two dates, with the
''' incomes, withdrawals and their difference. Cancelled movements (STATUS 'C') are left out.
''' </summary>
Public Class frmRepIngresosEgresos

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        ' Without a connection the method leaves, and the grid and totals keep their previous
        ' contents.
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Da As New SqlDataAdapter("SELECT ID, FECHA, HORA, TIPO, CONCEPTO, IMPORTE, OBSERVACIONES, USUARIO, CAJA, IDCORTEZ FROM INGRESOS_EGRESOS " &
                                     "WHERE CONCEPTO<>'EFECT' AND STATUS<>'C' AND FECHA BETWEEN @Desde AND @Hasta ORDER BY FECHA, ID", Cnn)
        ' Both dates go in as yyyyMMdd strings, and BETWEEN includes both ends, so a single day
        ' works when Desde equals Hasta.
        Da.SelectCommand.Parameters.AddWithValue("@Desde", Format(dtpDesde.Value, "yyyyMMdd"))
        Da.SelectCommand.Parameters.AddWithValue("@Hasta", Format(dtpHasta.Value, "yyyyMMdd"))
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Cnn.Close()
        Grid.DataSource = Dt
        Dim Ingresos As Double, Egresos As Double
        For Each R As DataRow In Dt.Rows
            ' TIPO "E" adds the absolute amount to withdrawals; any other TIPO adds the amount
            ' with its sign to incomes. Example: 500 income and an E row of -200 give Ingresos
            ' 500, Retiros 200, Neto 300.
            If R("TIPO").ToString = "E" Then Egresos += Math.Abs(CDbl(R("IMPORTE"))) Else Ingresos += CDbl(R("IMPORTE"))
        Next
        lblTotal.Text = "Ingresos " & Format(Ingresos, "#,##0.00") & "  Retiros " & Format(Egresos, "#,##0.00") & "  Neto " & Format(Ingresos - Egresos, "#,##0.00")
    End Sub

    Private Sub frmRepIngresosEgresos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        dtpDesde.Value = Date.Today
        dtpHasta.Value = Date.Today
        Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Consultar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class

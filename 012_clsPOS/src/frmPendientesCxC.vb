''' <summary>
''' Form that lists receivable entries dated between two chosen days; loading sets both date fields
''' to today, and the refresh button queries CXC joined to CLIENTES, binds the rows to the grid and
''' formats the SALDO column.
''' </summary>
Public Class frmPendientesCxC

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmPendientesCxC_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtFechaIni.Fecha = Date.Now
        txtFechaFin.Fecha = Date.Now
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' Dates are sent as eight-digit year-month-day text, a literal form SQL Server reads the
        ' same way under any language setting.
        Dim fini As String = txtFechaIni.Fecha.ToString("yyyyMMdd")
        Dim ffin As String = txtFechaFin.Fecha.ToString("yyyyMMdd")
        ' BETWEEN includes both ends; if FECHA holds a time of day, entries after midnight on the
        ' end date fall outside, and a start later than the end returns no rows.
        Dim sql As String = "SELECT        dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.FECHA, dbo.CXC.REFERENCIA, dbo.CXC.SALDO " & _
                            "FROM  dbo.CXC INNER JOIN  dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE WHERE CXC.FECHA BETWEEN '" & fini & "' AND '" & ffin & "' " & _
                            "AND IDASIGNACION=0 AND CXC.CABEZA=1"
        Dim cnn As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim dta As New DataTable
        Try
            cnn.Conexion(Conn)
            dta = cnn.LeerSQL(sql, Conn)
        Finally
            ' The connection closes even when reading throws; the exception then propagates and
            ' the grid keeps its old data.
            Conn.Close()
        End Try
        Grid.DataSource = dta
        Grid.Refresh()
        ' This lookup depends on the query returning a column named SALDO.
        Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        'pinta las columnasde color blanco y gris
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")
    End Sub

 
End Class

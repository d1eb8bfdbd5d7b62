''' <summary>
''' Lists ABONOS rows for a chosen date range and optional zone, newest ID first, in a grid. Load
''' fills the zone combo and the parallel Clave array that the refresh handler reads.
''' Double-clicking a row opens a detail form for that row.
''' </summary>
Public Class frmHistoricoSoldelin
    ''' <summary>
    ''' Zone IDs indexed to match cboZona positions; index 0 stays empty, matching the blank "all
    ''' zones" entry.
    ''' </summary>
    Dim Clave() As String

    Private Sub frmHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cnn As New clsConexiones.clsConexiones
        Dim ConexionSQL As New SqlClient.SqlConnection
        cnn.Conexion(ConexionSQL)

        Dim Tabla As New DataTable
        Dim RegistrosTotales As Integer
        Tabla = cnn.LeerSQL("SELECT ZONA, ID FROM ZONA ORDER BY ZONA", ConexionSQL)
        ConexionSQL.Close()

        RegistrosTotales = 0
        cboZona.Items.Add("")
        cboZona.SelectedIndex = 0
        For Each RegX As DataRow In Tabla.Rows
            cboZona.Items.Add(RegX("ZONA"))
            RegistrosTotales = RegistrosTotales + 1
            ' ReDim Preserve keeps earlier IDs, so after three zones Clave holds indexes 0 to 3
            ' with 1 to 3 filled.
            ReDim Preserve Clave(RegistrosTotales)

            Clave(RegistrosTotales) = RegX("ID")
        Next
        txtFechaIni.Fecha = Date.Now
        txtFechaFin.Fecha = Date.Now
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Dim Tabla As New DataTable

        Dim Consulta As String = "SELECT * FROM ABONOS "
        ' The end date is moved one day later and compared with "<", so rows from the whole end
        ' day are included. For example, an end date of the 15th becomes FECHA < the 16th.
        Consulta = Consulta & " WHERE FECHA >= '" & Format(CDate(txtFechaIni.Fecha), "yyyyMMdd") & "' AND FECHA < '" & Format(DateAdd(DateInterval.Day, 1, CDate(txtFechaFin.Fecha)), "yyyyMMdd") & "'"
        ' Index 0 is the blank entry and applies no zone filter. Any other index picks its ID from
        ' Clave, and that ID is compared with VENDEDOR.
        If cboZona.SelectedIndex > 0 Then
            Consulta = Consulta & " AND VENDEDOR='" & Replace(Clave(cboZona.SelectedIndex), "'", "''") & "'"
        End If

        Consulta = Consulta & " ORDER BY ID DESC"
        Dim cnn As New clsConexiones.clsConexiones
        Dim ConexionSQL As New SqlClient.SqlConnection
        cnn.Conexion(ConexionSQL)

        Tabla = cnn.LeerSQL(Consulta, ConexionSQL)
        ConexionSQL.Close()


        Me.Grid.DataSource = Tabla
        Me.Grid.Refresh()

        ' These formats are set after binding and need the query to return ABONOS and SALDO
        ' columns.
        Grid.Columns.Item("ABONOS").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns.Item("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns.Item("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns.Item("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick

        ' Reads from the current row, which the double-click has normally just selected.
        Dim ID As String = Grid.Item("ID", Grid.CurrentRow.Index).Value
        Dim fr As New frmVerDetalle
        fr.ID = ID
        fr.StrFecha = Format(Grid.Item("FECHA", Grid.CurrentRow.Index).Value, "dd/MM/yyyy")
        fr.ShowDialog()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

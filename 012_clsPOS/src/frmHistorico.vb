''' <summary>
''' Lists payment records from ABONOS for a date range, optionally narrowed to one seller, and opens
''' a detail dialog for a chosen row. Loading fills the seller combo and the Clave array side by
''' side, so a combo index doubles as an index into Clave. The refresh button builds the query from
''' both date boxes and that index. Double-clicking a row passes its ID and formatted date to
''' frmVerDetalle.
''' </summary>
Public Class frmHistorico

    ''' <summary>
    ''' Indexed from 1 to match the combo, whose item 0 is the blank all-sellers entry; Clave(0)
    ''' stays unused.
    ''' </summary>
    Dim Clave() As String
    Private Sub frmHistorico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim clsCon As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        clsCon.Conexion(cnn)

        Dim TablaVendedores As New DataTable
        TablaVendedores = clsCon.LeerSQL("SELECT CLAVE, NOMBRE FROM VENDEDORES ORDER BY NOMBRE", cnn)

        cnn.Close()
        Dim cont As Integer = 0
        cboCobrador.Items.Add("")
        cboCobrador.SelectedIndex = 0
        For Each row As DataRow In TablaVendedores.Rows
            cboCobrador.Items.Add(row("NOMBRE"))
            cont = cont + 1
            ' Growing by one per row keeps the third seller at combo index 3 and Clave(3).
            ReDim Preserve Clave(cont)
            Clave(cont) = row("CLAVE")
        Next

        txtFechaIni.Fecha = Date.Now
        txtFechaFin.Fecha = Date.Now

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Tabla As New DataTable
        ' Adding a day with a strict less-than keeps the whole end day, so an end of 5 March gives
        ' FECHA < 6 March.
        Dim Sql As String = "SELECT * FROM ABONOS WHERE FECHA >= '" & Format(CDate(txtFechaIni.Fecha).Date, "yyyyMMdd") & "' AND FECHA < '" & Format(CDate(txtFechaFin.Fecha).Date.AddDays(1), "yyyyMMdd") & "'"

        ' Index 0 means no seller filter.
        If cboCobrador.SelectedIndex > 0 Then Sql += " AND VENDEDOR='" & Replace(Clave(cboCobrador.SelectedIndex), "'", "''") & "'"

        Sql += " ORDER BY ID DESC"
        Dim cc As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        cc.Conexion(cnn)
        Tabla = cc.LeerSQL(Sql, cnn)
        cnn.Close()

        Me.Grid.DataSource = Tabla
        Me.Grid.Refresh()
        ' Both the ABONOS and SALDO columns must come back in the result for these lookups to
        ' succeed.
        Me.Grid.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
        Me.Grid.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Me.Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

  
    Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Dim StrID As String = Grid.Item("ID", Grid.CurrentRow.Index).Value

        Dim frmDetalle As New frmVerDetalle
        frmDetalle.ID = StrID
        ' The date reaches the detail form as day/month/year text.
        frmDetalle.StrFecha = Format(Grid.Item("FECHA", Grid.CurrentRow.Index).Value, "dd/MM/yyyy")
        frmDetalle.ShowDialog()

    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

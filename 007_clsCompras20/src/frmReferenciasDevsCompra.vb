''' <summary>
''' Dialog that lists one supplier's active purchase documents that still have returnable quantity,
''' and hands back the one the user picks. The caller sets Proveedor before showing it, then reads
''' Ok and Documento, Serie and Folio after it closes. Loading shows the supplier and runs the
''' query. Refresh re-runs it. Accept or a double-click copies the current row and closes.
''' </summary>
Public Class frmReferenciasDevsCompra
    Public Proveedor, Referencia, Documento, Serie, Folio As String
    Public Ok As Boolean = False

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Call Refrescada()
    End Sub

    Private Sub Refrescada()
        Dim CADENASEEK As String
        ' When the box is unchecked, settled documents are excluded. When it is checked,
        ' CADENASEEK stays Nothing and concatenates as an empty string, so settled ones are
        ' included too.
        If chkSaldadas.Checked = False Then
            CADENASEEK = " AND dbo.COMPRAS_CAB.SALDADO = 0 "
        End If

        ' The join gives one row per line item, and GROUP BY collapses them so that each header
        ' with at least one line where DEVOLUCIONES < CANTIDAD appears once. Single quotes in the
        ' supplier are doubled before embedding.
        Dim cadSQL As String = "SELECT     TOP (100) PERCENT dbo.COMPRAS_CAB.DOCUMENTO, dbo.COMPRAS_CAB.SERIE, dbo.COMPRAS_CAB.FOLIO, dbo.COMPRAS_CAB.FECHA, " & _
                        " dbo.COMPRAS_CAB.TOTAL  FROM dbo.COMPRAS_CAB INNER JOIN  dbo.COMPRAS_PART ON dbo.COMPRAS_CAB.ID = dbo.COMPRAS_PART.IDDOCTO " & _
                        " WHERE  dbo.COMPRAS_PART.DEVOLUCIONES <  dbo.COMPRAS_PART.CANTIDAD " & _
                        " AND dbo.COMPRAS_CAB.Proveedor = '" & Replace(Proveedor, "'", "''") & "' AND dbo.COMPRAS_CAB.STATUS='A' " & CADENASEEK & " GROUP BY " & _
"dbo.COMPRAS_CAB.DOCUMENTO, dbo.COMPRAS_CAB.SERIE, dbo.COMPRAS_CAB.FOLIO, dbo.COMPRAS_CAB.FECHA, " & _
                        "  dbo.COMPRAS_CAB.SUBTOTAL_DESP_DESC, dbo.COMPRAS_CAB.IVA, dbo.COMPRAS_CAB.TOTAL, dbo.COMPRAS_CAB.ID  ORDER BY dbo.COMPRAS_CAB.ID"

        Dim Tabla As New DataTable
        Dim objConn As New clsConexiones.clsConexiones
        Dim oconn As New SqlClient.SqlConnection
        ' If the connection fails, the grid keeps whatever it showed before.
        If objConn.Conexion(oconn) = False Then Exit Sub

        Tabla = objConn.LeerSQL(cadSQL, oconn)
        oconn.Close()

        Grid.DataSource = Nothing
        Grid.Refresh()
        Grid.DataSource = Tabla
        With Grid
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        End With
    End Sub

    Private Sub Regresar()

        ' With no current row, nothing is returned and Ok stays False.
        If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index = -1 Then Exit Sub
        Documento = Grid.Item(Grid.Columns("DOCUMENTO").Index, Grid.CurrentRow.Index).Value
        Serie = Grid.Item(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
        Folio = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value
        ' Ok is set only here, so closing through btnCerrar leaves Ok False and the reference
        ' fields untouched.
        Ok = True
        Me.Close()

    End Sub


    Private Sub frmReferencias_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtProveedor.Texto = Proveedor
        Refrescada()
    End Sub


    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Call Regresar()
    End Sub

    Private Sub Grid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Regresar()
    End Sub

End Class

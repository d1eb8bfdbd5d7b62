Imports System.Data

'Escrita desde su llamador (frmMenuSincronizacionSAPy): baja de la nube los movimientos de CxP de la sucursal
'y los salda allá, como frmSincronizarCxCSAPy con los de CxC.
Public Class frmSincronizarCxPSAPy
    Dim ds As DataSet

    Private Sub btnObtener_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObtener.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim cnnSS As New clsSyncRenreRo.clsSyncRenreRo
            ds = cnnSS.DescargaMovsCxP(txtSucursal.Text)
            grid.DataSource = ds.Tables(0)
            btnProcesar.Enabled = grid.Rows.Count > 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnProcesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcesar.Click
        Dim cnnSS As New clsSyncRenreRo.clsSyncRenreRo
        cnnSS.SaldaDetallesCxP(ds)
        btnProcesar.Enabled = False
        Mensaje.Mensaje("Movimientos de CxP saldados en la nube.", "", True, False, True)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub frmSincronizarCxPSAPy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSucursal.Text = SUCURSAL
    End Sub
End Class

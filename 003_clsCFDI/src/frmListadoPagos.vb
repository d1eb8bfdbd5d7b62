' Lists each payment-receipt CFDI with its PAGOS rows, newest first. The chosen row's ID, series
' and folio go to a new frmComplementosPagos opened in edit mode.
Imports System.Data.SqlClient

''' <summary>
''' List of the payment receipts issued (CFDI of type "pagos") with their payments; Aceptar opens the
''' chosen one in the payments form.
''' </summary>
Public Class frmListadoPagos

    Private Sub frmListadoPagos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conn.Conexion(Cnn) Then Exit Sub
        ' The inner join gives one grid row per payment row, so a receipt with two payments is
        ' listed twice and one with none is not listed.
        Grid.DataSource = Conn.LeerSQL("SELECT C.ID, C.SERIE, C.FOLIO, C.FECHAHORA, C.RECEPNOMBRE, P.FECHAPAGO, P.MONTO, C.UUID FROM CFDI C INNER JOIN PAGOS P ON P.IDCFDI = C.ID WHERE C.TIPOCOMPROBANTE = 'pagos' ORDER BY C.ID DESC", Cnn)
        Cnn.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click, Grid.DoubleClick
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Dim f As New frmComplementosPagos
        f.IDPago = Grid.CurrentRow.Cells("ID").Value
        f.Editar = True
        f.Serie = Grid.CurrentRow.Cells("SERIE").Value.ToString
        f.Folio = Grid.CurrentRow.Cells("FOLIO").Value
        ' Show is non-modal, so this list stays usable while the payment form is open.
        f.Show()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

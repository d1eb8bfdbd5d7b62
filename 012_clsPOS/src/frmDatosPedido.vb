''' <summary>
''' Delivery data of an order: address, notes and note type.
''' Aceptar sets Ok and the order's payment row (dtIng); Cancelar leaves Ok False.
''' </summary>
Public Class frmDatosPedido

    Public Ok As Boolean
    Public TotalaPagar As Double
    Public Referencia As String
    Public Direccion As String
    Public Observaciones As String
    Public TipoNota As String
    Public dtIng As DataTable

    Private Sub frmDatosPedido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtDireccion.Text = Direccion
        txtObservaciones.Text = Observaciones
        txtTipoNota.Text = TipoNota
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Direccion = txtDireccion.Text
        Observaciones = txtObservaciones.Text
        TipoNota = txtTipoNota.Text
        ' The order's payment row, shaped as the screens' own (frmSysalor2.btnCobrar_Click).
        dtIng = New DataTable("INGRESOS")
        dtIng.Columns.Add("TIPO")
        dtIng.Columns.Add("CONCEPTO")
        dtIng.Columns.Add("REFERENCIA")
        dtIng.Columns.Add("CANTIDAD", Type.GetType("System.Double"))
        dtIng.Columns.Add("IMPORTE", Type.GetType("System.Double"))
        dtIng.Columns.Add("STATUS")
        dtIng.Rows.Add("I", "EFECT", Referencia, TotalaPagar, TotalaPagar, "A")
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class

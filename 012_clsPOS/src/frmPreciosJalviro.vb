''' <summary>
''' Picks quantity and unit (one of U1..U3) of a product.
''' Aceptar sets Ok; Cancelar leaves it False.
''' </summary>
Public Class frmPreciosJalviro

    Public Ok As Boolean
    Public Codigo As String
    Public Descripcion As String
    Public Imagen As String
    Public U1 As String
    Public U2 As String
    Public U3 As String
    Public UMed As String
    Public Cantidad As Double
    Public Quitar As Boolean
    Public Ver As Boolean

    ''' <summary>
    ''' The caller sets Cantidad, UMed and Quitar before showing the form; Load copies them into the
    ''' boxes, so values set after it opens are not shown.
    ''' </summary>
    Private Sub frmPreciosJalviro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtCantidad.Text = Cantidad.ToString()
        txtUMed.Text = UMed
        chkQuitar.Checked = Quitar
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Val reads only the leading number of the text: "2.5 kg" gives 2.5, and text that starts
        ' with no number gives 0.
        Cantidad = Val(txtCantidad.Text)
        UMed = txtUMed.Text
        Quitar = chkQuitar.Checked
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class

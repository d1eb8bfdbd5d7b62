''' <summary>
''' Lets the user choose between consulting and creating, and each radio button copies its checked
''' state into its own public flag; the caller reads those flags and Ok once the form closes.
''' </summary>
Public Class frmConsultaCompPago

    Public Consultar As Boolean = True
    Public Nuevo As Boolean = False
    Public Ok As Boolean

    Private Sub frmConsultaCompPago_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub radConsultar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radConsultar.CheckedChanged
        Consultar = radConsultar.Checked
    End Sub

    Private Sub radCrear_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCrear.CheckedChanged
        Nuevo = radCrear.Checked
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Ok = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without setting Ok, so Ok stays False, unlike with Aceptar.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

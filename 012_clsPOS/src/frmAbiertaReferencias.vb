''' <summary>
''' Dialog for editing three text values: the caller fills Mesa, Atiende and Cliente, and Load
''' copies them into the matching text controls. Aceptar copies the three texts back and sets Ok to
''' True. A form-level Enter key press is marked handled and replaced with a Tab, moving focus to
''' the next control. Cerrar closes without touching the fields, so Ok keeps whatever value it last
''' had.
''' </summary>
Public Class frmAbiertaReferencias
    Public Mesa As String
    Public Atiende As String
    Public Cliente As String
    Public Ok As Boolean = False

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Mesa = txtMesa.Texto
        Atiende = txtAtiende.Texto
        Cliente = txtCliente.Texto
        Ok = True
    End Sub

    Private Sub frmAbiertaReferencias_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmAbiertasReferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtMesa.Texto = Mesa
        txtAtiende.Texto = Atiende
        txtCliente.Texto = Cliente
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class

''' <summary>
''' Tells that the typed code is in neither INVENTARIO nor ALTERNOS (frmESAlmacen20.txtCodigo_Avanza).
''' </summary>
Public Class frmDesconocido
    Inherits System.Windows.Forms.Form
    Friend WithEvents lblMensaje As New System.Windows.Forms.Label
    Friend WithEvents btnAceptar As New System.Windows.Forms.Button

    Public Sub New()
        ' The 40-pixel height gives the message room for a second line in the 296-pixel width.
        lblMensaje.SetBounds(12, 12, 296, 40)
        lblMensaje.Text = "Código desconocido: no está en el catálogo de inventario ni en sus códigos alternos."
        btnAceptar.SetBounds(118, 60, 80, 26)
        btnAceptar.Text = "Aceptar"
        ' The button's DialogResult ends a modal ShowDialog with OK, so no Click handler is
        ' needed.
        btnAceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Enter presses Aceptar, so the message can be dismissed without leaving the keyboard.
        Me.AcceptButton = btnAceptar
        Me.ClientSize = New System.Drawing.Size(320, 96)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lblMensaje, btnAceptar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Código desconocido"
    End Sub
End Class

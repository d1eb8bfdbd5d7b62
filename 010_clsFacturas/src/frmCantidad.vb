' Edits the quantity and unit price for one described item and shows a running total. The caller
' sets Descripcion, Precio and Cantidad before showing the form, and Load copies them into the
' controls. Accepting a positive quantity writes the edited values back and sets Ok to True, so
' the caller reads Ok to tell acceptance from closing.
Imports clsConexiones.clsConexiones
Imports BigText
Public Class frmCantidad
    Public Descripcion As String
    Public Precio As Double
    Public Cantidad As Double
    Public Ok As Boolean = False

    Private Sub frmCantidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDescripcion.Text = Descripcion
        txtPrecio.Valor = Precio
        txtCantidad.Text = Cantidad
        txtCantidad.BackColor = Color.FromArgb(153, 204, 203)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Val reads the leading number, so empty text gives 0; quantities above 999999 need
        ' confirmation, with No as the default button.
        If Val(txtCantidad.Text) > 999999 Then
            If MsgBox("La cantidad es mayor a 999999" & vbCrLf & _
                      "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then

                Exit Sub
            End If
        End If
        ' A zero or empty quantity leaves the form open with Ok still False.
        If Val(txtCantidad.Text) > 0 Then
            Cantidad = Val(txtCantidad.Text)
            Precio = txtPrecio.Valor
            Ok = True
            Me.Close()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub Calculos()
        ' Runs on each quantity change; price 2.5 with quantity "4" gives 10.
        txtTotal.Valor = txtPrecio.Valor * Val(txtCantidad.Text)
    End Sub

    Private Sub txtCantidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtCantidad_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCantidad.KeyPress
        Dim caracter As Char = e.KeyChar
        Dim txt As System.Windows.Forms.TextBox
        ' Once the text holds seven characters, only Backspace gets through.
        If Len(txtCantidad.Text) > 6 And caracter <> ChrW(Keys.Back) Then
            e.Handled = True
        Else
            txt = CType(sender, System.Windows.Forms.TextBox)
            ' Digits, Backspace and a single decimal point pass; any other key is swallowed.
            If Char.IsNumber(caracter) Or caracter = ChrW(Keys.Back) Or (caracter = "." And Not txt.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtCantidad_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.TextChanged
        Calculos()
    End Sub
End Class

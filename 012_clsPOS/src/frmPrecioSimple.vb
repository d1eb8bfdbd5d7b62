''' <summary>
''' A numeric keypad dialog for entering a quantity and choosing one of up to five unit prices. The
''' caller sets the public price, description and image fields before showing it, and Load copies
''' them to the labels and buttons. Digit and decimal keys append to txtNumeros, whose TextChanged
''' handler keeps lblTotal equal to quantity times Precio; each key press also enlarges and tints
''' its button until the next tmrColor tick restores it. A price button accepts only a non-zero
''' quantity, stores Ok, ValorNuero and Precio, and closes the form, so the caller reads those
''' fields once the dialog has closed.
''' </summary>
Public Class frmPrecioSimple
    ''' <summary>
    ''' The button Colorea last enlarged; tmrColor_Tick shrinks this same button, so each key
    ''' handler sets it before calling Colorea.
    ''' </summary>
    Dim Boton As Button
    ''' <summary>
    ''' False until the first digit or decimal key, which then replaces the preset "1" instead of
    ''' appending: pressing 5 first gives "5", not "15". Delete never resets it.
    ''' </summary>
    Dim Pres As Boolean = False
    ''' <summary>
    ''' A key pressed again right after itself is ignored until tmrColor_Tick clears this; delete
    ''' leaves it as it is.
    ''' </summary>
    Dim Ultimo As String
    ''' <summary>
    ''' Set by the caller before showing; Precio2 to Precio5 hide their buttons when zero, while
    ''' btnPrecio1 is never hidden.
    ''' </summary>
    Public Precio1 As Double
    Public Precio2 As Double
    Public Precio3 As Double
    Public Precio4 As Double
    Public Precio5 As Double
    Public Descripcion As String
    Public Imagen As String
    Public Modificar As Boolean
    Public Codigo As String
    ''' <summary>
    ''' Unit price used for lblTotal while typing; Load sets it to Precio1, and it changes only when
    ''' a price button closes the form.
    ''' </summary>
    Public Precio As Double
    ''' <summary>
    ''' True only after a price button accepted a non-zero quantity; closing any other way leaves it
    ''' False.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Quantity as parsed by Val when a price button is pressed.
    ''' </summary>
    Public ValorNuero As Double

    Private Sub frmPrecioSimple_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDescripcion.Text = Descripcion
        ' This assignment fires TextChanged while Precio still holds its earlier value, which is
        ' why lblTotal is written again at the end of Load.
        txtNumeros.Text = "1"
        ' The file is loaded only if it exists; backslashes in the path are turned into the
        ' platform's separator before loading.
        If System.IO.File.Exists(Imagen) Then Me.picImagen.Image = Image.FromFile(Imagen.Replace("\", IO.Path.DirectorySeparatorChar))
        Precio = Precio1
        btnPrecio1.Text = Format(Precio1, "#,##0.00")
        btnPrecio2.Text = Format(Precio2, "#,##0.00")
        btnPrecio3.Text = Format(Precio3, "#,##0.00")
        btnPrecio4.Text = Format(Precio4, "#,##0.00")
        btnPrecio5.Text = Format(Precio5, "#,##0.00")
        If Precio2 = 0 Then Me.btnPrecio2.Visible = False
        If Precio3 = 0 Then Me.btnPrecio3.Visible = False
        If Precio4 = 0 Then Me.btnPrecio4.Visible = False
        If Precio5 = 0 Then Me.btnPrecio5.Visible = False
        lblPrecio.Text = Format(Precio1, "#,##0.00")
        ' Overwrites the total computed by TextChanged earlier in Load, now that Precio is set:
        ' quantity 1 gives Precio1 itself.
        lblTotal.Text = Format(Precio, "#,##0.00")
    End Sub
    ''' <summary>
    ''' Grows the button by 2 pixels on every side so it stays centred; tmrColor_Tick subtracts
    ''' exactly these amounts.
    ''' </summary>
    Private Sub Colorea()
        Boton.Left -= 2
        Boton.Top -= 2
        Boton.Width += 4
        Boton.Height += 4
        Boton.BackColor = Color.LightGreen
        Me.tmrColor.Enabled = True
    End Sub
    Private Sub tmrColor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrColor.Tick
        ' Undoes Colorea's grow and colour; clearing Ultimo lets the same key be pressed again.
        Boton.Left += 2
        Boton.Top += 2
        Boton.Width -= 4
        Boton.Height -= 4
        Boton.BackColor = Button.DefaultBackColor
        Me.tmrColor.Enabled = False
        Ultimo = ""
    End Sub
    ''' <summary>
    ''' Each digit handler down to btn0 follows the same steps: ignore an immediate repeat of the
    ''' same key, drop the preset "1" on the first press, append the digit, then flash the key.
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        If Ultimo = "1" Then Exit Sub
        Ultimo = "1"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "1"
        Boton = Me.btn1
        Colorea()
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If Ultimo = "2" Then Exit Sub
        Ultimo = "2"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "2"
        Boton = Me.btn2
        Colorea()
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        If Ultimo = "3" Then Exit Sub
        Ultimo = "3"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "3"
        Boton = Me.btn3
        Colorea()
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        If Ultimo = "4" Then Exit Sub
        Ultimo = "4"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "4"
        Boton = Me.btn4
        Colorea()
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        If Ultimo = "5" Then Exit Sub
        Ultimo = "5"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "5"
        Boton = Me.btn5
        Colorea()
    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        If Ultimo = "6" Then Exit Sub
        Ultimo = "6"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "6"
        Boton = Me.btn6
        Colorea()
    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        If Ultimo = "7" Then Exit Sub
        Ultimo = "7"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "7"
        Boton = Me.btn7
        Colorea()
    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        If Ultimo = "8" Then Exit Sub
        Ultimo = "8"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "8"
        Boton = Me.btn8
        Colorea()
    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        If Ultimo = "9" Then Exit Sub
        Ultimo = "9"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "9"
        Boton = Me.btn9
        Colorea()
    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        If Ultimo = "0" Then Exit Sub
        Ultimo = "0"
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        txtNumeros.Text += "0"
        Boton = Me.btn0
        Colorea()
    End Sub

    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click
        If Ultimo = "." Then Exit Sub
        Ultimo = "."
        If Pres = False Then
            txtNumeros.Text = ""
            Pres = True
        End If
        ' InStr returns the position, and any non-zero value counts as True, so a second point is
        ' refused; Ultimo and Pres are already set by then, and no flash happens.
        If InStr(txtNumeros.Text, ".") Then Exit Sub
        ' An empty text gets a leading zero: "" becomes "0.", while "12" becomes "12.".
        If Len(txtNumeros.Text) = 0 Then
            txtNumeros.Text += "0."
        Else
            txtNumeros.Text += "."
        End If
        Pres = True
        Boton = Me.btnD
        Colorea()
    End Sub

    ''' <summary>
    ''' Removes only the last character and leaves empty text empty; it neither flashes a key nor
    ''' changes Ultimo or Pres.
    ''' </summary>
    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Dim Cadena As String
        Cadena = txtNumeros.Text
        If Len(Cadena) > 0 Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        txtNumeros.Text = Cadena
    End Sub

    Private Sub btnPrecio1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio1.Click
        ' Val reads the leading number, so "", "0" and "0." all give 0 and keep the dialog open,
        ' while "2.5" gives 2.5.
        If Val(txtNumeros.Text) = 0 Then Exit Sub
        Ok = True
        ValorNuero = Val(txtNumeros.Text)
        Precio = Precio1
        lblPrecio.Text = Precio
        Me.Close()
    End Sub

    Private Sub btnPrecio2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio2.Click
        If Val(txtNumeros.Text) = 0 Then Exit Sub
        Ok = True
        ValorNuero = Val(txtNumeros.Text)
        Precio = Precio2
        lblPrecio.Text = Precio
        Me.Close()
    End Sub

    Private Sub btnPrecio3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio3.Click
        If Val(txtNumeros.Text) = 0 Then Exit Sub
        Ok = True
        ValorNuero = Val(txtNumeros.Text)
        ' Same as btnPrecio1, except that lblPrecio is not updated before the form closes.
        Precio = Precio3
        Me.Close()

    End Sub

    Private Sub btnPrecio4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio4.Click
        If Val(txtNumeros.Text) = 0 Then Exit Sub
        Ok = True
        ValorNuero = Val(txtNumeros.Text)
        Precio = Precio4
        Me.Close()

    End Sub

    Private Sub btnPrecio5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio5.Click
        If Val(txtNumeros.Text) = 0 Then Exit Sub
        Ok = True
        ValorNuero = Val(txtNumeros.Text)
        Precio = Precio5
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing here leaves Ok False, so the caller can tell that no price was chosen.
        Me.Close()
    End Sub

    Private Sub txtNumeros_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumeros.TextChanged
        ' Example: text "3" with Precio 12.5 shows "37.50"; empty text gives Val 0 and "0.00".
        ' Thousands are grouped in the current culture's format.
        lblTotal.Text = Format(Val(txtNumeros.Text) * Precio, "#,##0.00")
    End Sub
End Class

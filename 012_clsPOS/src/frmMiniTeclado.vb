''' <summary>
''' Provides an on-screen numeric keypad that builds a number in txtPago one key at a time and
''' briefly enlarges and greens the pressed key until tmrColor ticks. Ultimo, shared by the key
''' handlers and the timer, ignores repeat presses of the same key until that tick. btnOkis parses
''' the text into ValorNuero, sets Ok and closes the form. Closing through btnClose leaves Ok False,
''' so the caller can tell an accepted entry from a cancelled one by reading Ok after the form
''' closes.
''' </summary>
Public Class frmMiniTeclado

    Public Total As Double
    Public Cambio As Double
    Public Pago As Double
    Public Password As Boolean = False
    Public Observaciones As String
    Public ValorNuero As Double
    Public ValorPassword As String
    Public Ok As Boolean = False
    Public Imprimir As Boolean = False
    ''' <summary>
    ''' Boton is the key currently highlighted. Anterior is the key highlighted by the previous call
    ''' to Colorea, kept so it can be shrunk back if a new press comes before the timer ticks.
    ''' </summary>
    Private Boton As Button
    Private Anterior As Button
    ''' <summary>
    ''' Grows Boton by 2 pixels on every side so it stays centred: a 50x40 key at (10,10) becomes
    ''' 54x44 at (8,8). If the timer is still running, the earlier key is restored first so it does
    ''' not stay enlarged.
    ''' </summary>
    Private Sub Colorea()

        If tmrColor.Enabled AndAlso Anterior IsNot Nothing Then
            Anterior.Left = (Anterior.Left + 2)
            Anterior.Top = (Anterior.Top + 2)
            Anterior.Width = (Anterior.Width - 4)
            Anterior.Height = (Anterior.Height - 4)
            Anterior.BackColor = Control.DefaultBackColor
        End If
        ' Anterior must be set before Boton is enlarged so the next call knows which key to shrink
        ' back.
        Anterior = Boton
        Boton.Left = (Boton.Left - 2)
        Boton.Top = (Boton.Top - 2)
        Boton.Width = (Boton.Width + 4)
        Boton.Height = (Boton.Height + 4)
        Boton.BackColor = System.Drawing.Color.LightGreen
        tmrColor.Enabled = True
    End Sub
    ''' <summary>
    ''' Pres is False until the first key press. That first press clears whatever text the box
    ''' started with, so the entry replaces it rather than adding to it.
    ''' </summary>
    Private Pres As Boolean = False
    ''' <summary>
    ''' Ultimo holds the last key pressed. The tick handler clears it, so typing "11" works only if
    ''' the timer fires between the two presses.
    ''' </summary>
    Private Ultimo As String
    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        ' Every digit handler follows the same steps: ignore a repeat of the same key, clear the
        ' box on the first press, append the digit, then highlight the key.
        If Ultimo = "1" Then
            Exit Sub
        Else
            Ultimo = "1"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "1"
        Boton = btn1
        Colorea()
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        If Ultimo = "2" Then
            Exit Sub
        Else
            Ultimo = "2"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "2"
        Boton = btn2
        Colorea()
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        If Ultimo = "3" Then
            Exit Sub
        Else
            Ultimo = "3"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "3"
        Boton = btn3
        Colorea()
    End Sub

    Private Sub btn4_Click(sender As Object, e As EventArgs) Handles btn4.Click
        If Ultimo = "4" Then
            Exit Sub
        Else
            Ultimo = "4"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "4"
        Boton = btn4
        Colorea()
    End Sub

    Private Sub btn5_Click(sender As Object, e As EventArgs) Handles btn5.Click
        If Ultimo = "5" Then
            Exit Sub
        Else
            Ultimo = "5"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "5"
        Boton = btn5
        Colorea()
    End Sub

    Private Sub btn6_Click(sender As Object, e As EventArgs) Handles btn6.Click
        If Ultimo = "6" Then
            Exit Sub
        Else
            Ultimo = "6"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "6"
        Boton = btn6
        Colorea()
    End Sub

    Private Sub btn7_Click(sender As Object, e As EventArgs) Handles btn7.Click
        If Ultimo = "7" Then
            Exit Sub
        Else
            Ultimo = "7"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "7"
        Boton = btn7
        Colorea()
    End Sub

    Private Sub btn8_Click(sender As Object, e As EventArgs) Handles btn8.Click
        If Ultimo = "8" Then
            Exit Sub
        Else
            Ultimo = "8"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "8"
        Boton = btn8
        Colorea()
    End Sub

    Private Sub btn9_Click(sender As Object, e As EventArgs) Handles btn9.Click
        If Ultimo = "9" Then
            Exit Sub
        Else
            Ultimo = "9"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "9"
        Boton = btn9
        Colorea()
    End Sub

    Private Sub btn0_Click(sender As Object, e As EventArgs) Handles btn0.Click
        If Ultimo = "0" Then
            Exit Sub
        Else
            Ultimo = "0"
        End If
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text = txtPago.Text & "0"
        Boton = btn0
        Colorea()
    End Sub

    Private Sub btnD_Click(sender As Object, e As EventArgs) Handles btnD.Click
        If Ultimo = "." Then
            Exit Sub
        Else
            Ultimo = "."
        End If
        ' Allows only one decimal point. Like a digit, the first key press clears the box and sets Pres.
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        ' If a point is already present, the handler exits before Colorea, so the key is not
        ' highlighted. Ultimo still becomes ".".
        If InStr(txtPago.Text, ".") <> 0 Then
            Exit Sub
        End If
        txtPago.Text = txtPago.Text & "."
        Boton = btnD
        Colorea()
    End Sub

    Private Sub btndel_Click(sender As Object, e As EventArgs) Handles btndel.Click
        ' Removes the last character, so "12.5" becomes "12.". An empty box stays empty. Pres,
        ' Ultimo and the highlight are left unchanged.
        Dim res As String
        res = txtPago.Text
        If Len(res) > 0 Then
            res = Mid(res, 1, Len(res) - 1)
        End If
        txtPago.Text = res
    End Sub

    Private Sub frmMiniTeclado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label is filled on Load, so Observaciones must be set before the form is shown.
        lblObservaciones.Text = Observaciones
    End Sub

    ''' <summary>
    ''' Undoes the resize and colour that Colorea applied to Boton. Turning the timer off means the
    ''' next Colorea call will not shrink the key a second time.
    ''' </summary>
    Private Sub tmrColor_Tick(sender As Object, e As EventArgs) Handles tmrColor.Tick
        Boton.Left = (Boton.Left + 2)
        Boton.Top = (Boton.Top + 2)
        Boton.Width = (Boton.Width - 4)
        Boton.Height = (Boton.Height - 4)
        tmrColor.Enabled = False
        Boton.BackColor = Control.DefaultBackColor
        Ultimo = ""
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOkis_Click(sender As Object, e As EventArgs) Handles btnOkis.Click
        ' Val reads only the leading numeric part and always uses "." as the decimal separator.
        ' For example, "12.5" gives 12.5, while "" and "." both give 0.
        ValorNuero = Val(txtPago.Text)
        Ok = True
        Me.Close()
    End Sub
End Class

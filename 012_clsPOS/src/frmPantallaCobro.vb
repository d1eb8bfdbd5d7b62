' Runs a payment screen. The caller sets Total, shows the form, and after it closes reads Ok,
' Pago, Cambio and Imprimir. Keypad and bill buttons write the tendered amount into txtPago. Each
' text change runs Calculos, which shows the change or the shortfall and enables the accept
' buttons only when the payment covers Total. Digit keys share the Ultimo and Pres state, and
' Colorea with tmrColor briefly enlarges and greens the pressed key as feedback.
Option Strict Off
Option Explicit On
Public Class frmPantallaCobro
    ''' <summary>
    ''' Rounded to one decimal on load and compared against the entered payment on every text
    ''' change.
    ''' </summary>
    Public Total As Double
    ''' <summary>
    ''' Set only by the accept handlers; Calculos works on its own local Cambio.
    ''' </summary>
    Public Cambio As Double
    Public Pago As Double
    Public Password As Boolean = False
    Public ValorNuero As Double
    Public ValorPassword As String
    ''' <summary>
    ''' True only when one of the two accept buttons closes the form; btnClose leaves it False.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Tells the caller which accept button was used: True for btnOkisPrint, False for btnOkis.
    ''' </summary>
    Public Imprimir As Boolean = False

    Dim Boton As Button
    ''' <summary>
    ''' False until the first keypad press, which clears the total preloaded into txtPago so typed
    ''' digits replace it instead of appending to it.
    ''' </summary>
    Dim Pres As Boolean = False
    ''' <summary>
    ''' Last key taken; a repeat of the same key is dropped until tmrColor ticks and clears this, so
    ''' pressing 5 twice quickly yields "5", not "55".
    ''' </summary>
    Dim Ultimo As String
    ''' <summary>
    ''' Button left enlarged by the previous press, so it can be shrunk back if a new key arrives
    ''' before the timer fires.
    ''' </summary>
    Dim Anterior As Button
    ''' <summary>
    ''' Boton must be set first. Restoring the pending button before growing the new one keeps
    ''' enlargements from piling up; each press grows the key 2 pixels per side, and the timer tick
    ''' reverses it.
    ''' </summary>
    Private Sub Colorea()
        If tmrColor.Enabled AndAlso Anterior IsNot Nothing Then
            Anterior.Left = Anterior.Left + 2
            Anterior.Top = Anterior.Top + 2
            Anterior.Width = Anterior.Width - 4
            Anterior.Height = Anterior.Height - 4
            Anterior.BackColor = Control.DefaultBackColor
            tmrColor.Enabled = False
        End If
        Anterior = Boton
        Boton.Left = Boton.Left - 2
        Boton.Top = Boton.Top - 2
        Boton.Width = Boton.Width + 4
        Boton.Height = Boton.Height + 4
        Boton.BackColor = Color.LightGreen
        tmrColor.Enabled = True
    End Sub
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        If Ultimo = "1" Then Exit Sub
        Ultimo = "1"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "1"
        Boton = btn1
        Colorea()
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If Ultimo = "2" Then Exit Sub
        Ultimo = "2"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "2"
        Boton = btn2
        Colorea()
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        If Ultimo = "3" Then Exit Sub
        Ultimo = "3"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "3"
        Boton = btn3
        Colorea()
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        If Ultimo = "4" Then Exit Sub
        Ultimo = "4"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "4"
        Boton = btn4
        Colorea()
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        If Ultimo = "5" Then Exit Sub
        Ultimo = "5"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "5"
        Boton = btn5
        Colorea()
    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        If Ultimo = "6" Then Exit Sub
        Ultimo = "6"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "6"
        Boton = btn6
        Colorea()
    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        If Ultimo = "7" Then Exit Sub
        Ultimo = "7"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "7"
        Boton = btn7
        Colorea()
    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        If Ultimo = "8" Then Exit Sub
        Ultimo = "8"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "8"
        Boton = btn8
        Colorea()
    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        If Ultimo = "9" Then Exit Sub
        Ultimo = "9"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "9"
        Boton = btn9
        Colorea()
    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        If Ultimo = "0" Then Exit Sub
        Ultimo = "0"
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text &= "0"
        Boton = btn0
        Colorea()
    End Sub

    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click
        If Ultimo = "." Then Exit Sub
        Ultimo = "."
        ' A second decimal point is refused. Like a digit, the first key press clears the
        ' preloaded total and sets Pres.
        If Not Pres Then
            txtPago.Text = ""
            Pres = True
        End If
        ' InStr returns the position of an existing point, and a nonzero position counts as True,
        ' so the append is skipped.
        If InStr(txtPago.Text, ".") Then Exit Sub
        txtPago.Text &= "."
        Boton = btnD
        Colorea()
    End Sub

    ''' <summary>
    ''' Removes the last character, and an empty box stays empty. Pres and Ultimo are untouched, so
    ''' deleting before any key press edits the preloaded total, e.g. "123.5" becomes "123.".
    ''' </summary>
    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Dim P As String
        P = txtPago.Text
        If Len(P) > 0 Then P = Mid(P, 1, Len(P) - 1)
        txtPago.Text = P
    End Sub

    Private Sub frmMontoPago_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Math.Round defaults to rounding midpoints to even, so 57.26 becomes 57.3 and 57.25
        ' becomes 57.2.
        Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        ' Preloading the total fires TextChanged, so Calculos starts with zero change and enabled
        ' buttons, and an exact payment needs no typing.
        txtPago.Text = Total
        ' The print-and-accept button is shown according to the DATOS/TOUCHPOS entry read from
        ' Conf.ini in the application folder.
        btnOkisPrint.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOUCHPOS", False)
    End Sub

    ''' <summary>
    ''' Restores the latest pressed key and clears Ultimo, so the same key is accepted again.
    ''' </summary>
    Private Sub tmrColor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrColor.Tick
        Boton.Left = Boton.Left + 2
        Boton.Top = Boton.Top + 2
        Boton.Width = Boton.Width - 4
        Boton.Height = Boton.Height - 4
        tmrColor.Enabled = False
        Boton.BackColor = Control.DefaultBackColor
        Ultimo = ""
    End Sub
    Private Sub Calculos()

        Dim CantidadPago As Double
        Dim CantidadFaltante As Double
        Dim Cambio As Double

        ' Val reads only the leading numeric part, so an empty box or a lone "." counts as 0.
        CantidadPago = Val(Format(txtPago.Text, ""))
        Cambio = CantidadPago - Total

        ' With Total 57.3 and 50 entered, the raw change is -7.3, so it is clamped to 0, lblFalta
        ' shows 7.30 and both accept buttons are disabled; entering 100 shows 42.70 change.
        If Cambio < 0 Then
            Cambio = 0
            lblFalta.Text = Format(Total - CantidadPago, "#,##0.00")
            btnOkis.Enabled = False
            btnOkisPrint.Enabled = False
        Else
            lblFalta.Text = Format(0, "#,##0.00")
            btnOkis.Enabled = True
            btnOkisPrint.Enabled = True
        End If

        txtCambio.Text = Format(Cambio, "#,##0.00")


    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Ok = False
        Me.Close()
    End Sub

    Private Sub btnOkis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkis.Click
        ' A negative entered amount is refused without closing.
        If Val(Format(txtPago.Text, "###0.00")) < 0 Then Exit Sub
        Ok = True
        ' Change is read back from the displayed two-decimal text; commas are removed because Val
        ' stops at the first one, so "1,234.50" becomes 1234.5.
        Cambio = Val(Replace(Format(txtCambio.Text, ""), ",", ""))
        Pago = Val(Format(txtPago.Text, ""))
        Imprimir = False
        Me.Close()
    End Sub

    Private Sub txtPago_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPago.TextChanged
        Calculos()
    End Sub

    ''' <summary>
    ''' Bill buttons replace the whole entry without setting Pres. If no digit was pressed yet, a
    ''' following 5 clears "50" to "5"; otherwise it gives "505".
    ''' </summary>
    Private Sub btn20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn20.Click
        txtPago.Text = "20"
    End Sub

    Private Sub btn50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn50.Click
        txtPago.Text = "50"
    End Sub

    Private Sub btn100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn100.Click
        txtPago.Text = "100"
    End Sub

    Private Sub btn200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn200.Click
        txtPago.Text = "200"
    End Sub

    Private Sub btn500_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn500.Click
        txtPago.Text = "500"
    End Sub

    Private Sub btn1000_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1000.Click
        txtPago.Text = "1000"
    End Sub

    Private Sub btnOkisPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkisPrint.Click
        If Val(Format(txtPago.Text, "###0.00")) < 0 Then Exit Sub
        Ok = True
        Cambio = Val(Replace(Format(txtCambio.Text, ""), ",", ""))
        Pago = Val(Format(txtPago.Text, ""))
        Imprimir = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens frmQWERTY modally and disposes it afterwards; nothing from it is read here.
    ''' </summary>
    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCredito.Click
        Dim Ayuda As New frmQWERTY
        Ayuda.ShowDialog()
        Ayuda.Dispose()
    End Sub
End Class

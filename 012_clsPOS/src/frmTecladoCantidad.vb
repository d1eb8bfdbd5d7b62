''' <summary>
''' Provides an on-screen numeric keypad that builds a number as text in txtPago and hands it back
''' through public fields. Each digit or decimal-point button appends its character, then calls
''' Colorea to enlarge and tint the pressed button, which starts tmrColor; the timer's tick restores
''' the button and clears the last-key memory. Pres makes the first key press replace any text the
''' box started with. Observaciones should be set before the form loads so the label shows it. After
''' the form closes, the caller reads Ok and ValorNuero.
''' </summary>
Public Class frmTecladoCantidad
    Public Total, Cambio, Pago As Double
    Public Password As Boolean = False
    Public Observaciones As String
    Public ValorNuero As Double
    Public ValorPassword As String
    ''' <summary>
    ''' Becomes True only through the OK button, so closing any other way leaves it False and
    ''' ValorNuero unchanged.
    ''' </summary>
    Public Ok As Boolean = False
    Public Imprimir As Boolean = False
    Private Boton As Button
    Private Anterior As Button
    ''' <summary>
    ''' False until the first digit or point key, so that key clears the starting text instead of
    ''' appending to it; the delete key does not set it.
    ''' </summary>
    Private Pres As Boolean = False
    ''' <summary>
    ''' Last key accepted while the highlight is showing; cleared by the timer tick, so a repeated
    ''' press of the same key before then is ignored (pressing 1 twice quickly gives "1", not "11").
    ''' </summary>
    Private Ultimo As String
    ''' <summary>
    ''' Grows Boton by 2 pixels on every side (width and height +4) and tints it green; if a
    ''' highlight is still active, the earlier button is shrunk back first so only one button stays
    ''' enlarged.
    ''' </summary>
    Private Sub Colorea()
        If tmrColor.Enabled AndAlso Anterior IsNot Nothing Then
            Anterior.Left += 2
            Anterior.Top += 2
            Anterior.Width -= 4
            Anterior.Height -= 4
            Anterior.BackColor = Button.DefaultBackColor
        End If
        ' Remembered so the next call can restore this button if it happens before the timer tick
        ' does.
        Anterior = Boton
        Boton.Left -= 2
        Boton.Top -= 2
        Boton.Width += 4
        Boton.Height += 4
        Boton.BackColor = Color.LightGreen
        tmrColor.Enabled = True
    End Sub
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        ' Same pattern in every digit handler: drop the repeat, clear the initial text on the
        ' first press, append, then highlight.
        If Ultimo = "1" Then Exit Sub
        Ultimo = "1"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "1"
        Boton = btn1
        Colorea()
    End Sub
    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        If Ultimo = "2" Then Exit Sub
        Ultimo = "2"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "2"
        Boton = btn2
        Colorea()
    End Sub
    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        If Ultimo = "3" Then Exit Sub
        Ultimo = "3"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "3"
        Boton = btn3
        Colorea()
    End Sub
    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        If Ultimo = "4" Then Exit Sub
        Ultimo = "4"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "4"
        Boton = btn4
        Colorea()
    End Sub
    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        If Ultimo = "5" Then Exit Sub
        Ultimo = "5"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "5"
        Boton = btn5
        Colorea()
    End Sub
    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        If Ultimo = "6" Then Exit Sub
        Ultimo = "6"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "6"
        Boton = btn6
        Colorea()
    End Sub
    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        If Ultimo = "7" Then Exit Sub
        Ultimo = "7"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "7"
        Boton = btn7
        Colorea()
    End Sub
    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        If Ultimo = "8" Then Exit Sub
        Ultimo = "8"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "8"
        Boton = btn8
        Colorea()
    End Sub
    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        If Ultimo = "9" Then Exit Sub
        Ultimo = "9"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "9"
        Boton = btn9
        Colorea()
    End Sub
    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        If Ultimo = "0" Then Exit Sub
        Ultimo = "0"
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        txtPago.Text += "0"
        Boton = btn0
        Colorea()
    End Sub
    Private Sub btnD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnD.Click
        ' Ultimo is set before the duplicate-point check below, so a rejected point still blocks a
        ' second point press until the tick.
        If Ultimo = "." Then Exit Sub

        Ultimo = "."
        If Pres = False Then
            txtPago.Text = ""
            Pres = True
        End If
        ' InStr returns the 1-based position or 0, so any existing point makes this True and the
        ' number keeps a single decimal point.
        If InStr(txtPago.Text, ".") Then Exit Sub
        txtPago.Text += "."
        Boton = btnD
        Colorea()
    End Sub

    ''' <summary>
    ''' Removes one trailing character; on empty text it leaves the text empty.
    ''' </summary>
    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Dim Cadena As String
        Cadena = txtPago.Text
        If Len(Cadena) > 0 Then
            Cadena = Mid(Cadena, 1, Len(Cadena) - 1)
        End If
        txtPago.Text = Cadena
    End Sub

    Private Sub frmMiniTeclado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblObservaciones.Text = Observaciones
    End Sub

    ''' <summary>
    ''' Undoes the size and colour change from Colorea, stops the timer and frees Ultimo so any key
    ''' is accepted again.
    ''' </summary>
    Private Sub tmrColor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrColor.Tick
        Boton.Left += 2
        Boton.Top += 2
        Boton.Width -= 4
        Boton.Height -= 4
        tmrColor.Enabled = False
        Boton.BackColor = Button.DefaultBackColor
        Ultimo = ""
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Val reads the leading numeric part, so "12.5" gives 12.5 and an empty box gives 0.
    ''' </summary>
    Private Sub btnOkis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkis.Click
        ValorNuero = Val(txtPago.Text)
        Ok = True
        Me.Close()
    End Sub
End Class

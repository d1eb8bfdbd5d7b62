''' <summary>
''' A message dialog whose caller sets the public fields before showing it. On load, it fills both
''' labels and picks an avatar image by the index stored in Sesion.ini. When Enter and YesNO are
''' both true, Close is swapped for Yes/No buttons, and the chosen answer is written back into YesNO
''' before closing. When Enter is false, focus goes to txtAux, and a one-shot timer sets it again.
''' Panel1 is painted with a horizontal gradient.
''' </summary>
Public Class frmMensaje

    Public Mensaje As String
    Public Mensaje2 As String
    Public YesNO As Boolean
    Public Enter As Boolean

    Private Sub btnCerrar_Click( _
      ByVal sender As System.Object, _
      ByVal e As System.EventArgs) _
      Handles btnCerrar.Click

        Me.Close()

    End Sub

    Private Sub frmMensaje_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        ' The avatar index read from the session file selects an entry in imgAvatar, so it must
        ' fall within that list's range.
        i = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "AVATAR", i)
        picAvatar.Image = imgAvatar.Images(i)

        lblMensaje.Text = Mensaje
        lblMensaje2.Text = Mensaje2
        lblMensaje2.Visible = True

        If Enter Then
            If YesNO Then
                btnCerrar.Visible = False
                btnSi.Visible = True
                btnNo.Visible = True
                Me.CancelButton = btnNo
                Me.AcceptButton = btnSi

            End If
        Else
            ' Focus set during Load may not take effect before the form is visible, so Timer1_Tick
            ' repeats it once and then disables itself.
            txtAux.Focus()
            Timer1.Enabled = True
        End If
    End Sub

    Private Shared Sub PintarFondo(ByVal e As PaintEventArgs)
        Dim StartColor As Color = Color.FromArgb(&H99, &HB3, &HCC)
        StartColor = Color.FromArgb(&H30, &H80, &HA5)
        Dim EndColor As Color = Color.Black

        Dim theRectangle As Rectangle = e.ClipRectangle

        ' LinearGradientBrush rejects an empty rectangle, so a zero-width or zero-height area is
        ' skipped.
        If theRectangle.Width <= 0 OrElse theRectangle.Height <= 0 Then Exit Sub
        Using TheBrush As New System.Drawing.Drawing2D.LinearGradientBrush(theRectangle, StartColor, EndColor, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(TheBrush, theRectangle)
        End Using
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Passing the whole client rectangle instead of the clip area makes the gradient span the
        ' full panel on every repaint.
        PintarFondo(New PaintEventArgs(e.Graphics, Panel1.ClientRectangle))
    End Sub

    Private Sub btnAux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtAux.Focus()
    End Sub

    Private Sub btnSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSi.Click

        ' YesNO doubles as the result, so the caller reads it after the dialog closes.
        YesNO = True
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        YesNO = False
        Me.Close()
    End Sub

    Private Sub tmrNo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrNo.Tick
        tmrNo.Enabled = False
        btnNo.Focus()
    End Sub

    Private Sub lblMensaje_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMensaje.Click

    End Sub
End Class

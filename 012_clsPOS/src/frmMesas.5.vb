' Handles clicks on the bar seat buttons 13 to 24, plus two buttons that open other forms behind
' an access check. Each seat handler reads and writes its own Barra entry (Ocupada, IDNota,
' Observaciones) and keeps that seat's button image and label in step with it. A seat with Ocupada
' False first asks for Observaciones text through a modal frmTecladoComanda. A seat with Ocupada
' True is checked with EstaOcupada on its IDNota and is cleared without further dialogs if that
' returns False. Otherwise a modal frmComanda receives the seat's values, and its Ok and Libre
' results decide whether the seat is stored with the returned IDNota or reset to IDNota 0.
Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler for seat 13; the same flow repeats below for seats 14 to 24. Each copy must keep the
    ''' Barra index, the button and label names, the keyboard text and o.Mesa on the same number, or
    ''' one button would change another seat's state or display.
    ''' </summary>
    Private Sub btnBarra13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra13.Click
        ' A seat with Ocupada False must get Observaciones text first, while one with Ocupada True
        ' skips the keyboard and goes to the EstaOcupada check.
        If Not Barra(13).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 13"
            T.ShowDialog()
            ' Cancelling the keyboard leaves Barra(13) and its display untouched and opens no
            ' frmComanda.
            If Not T.Ok Then Exit Sub
            ' The text is stored before frmComanda opens, so it stays in Observaciones even if
            ' that dialog is then cancelled, while Ocupada stays False.
            Barra(13).Observaciones = T.Texto
        Else
            ' IDNota goes through CInt. When EstaOcupada returns False for it, the seat is reset
            ' to IDNota 0, Ocupada False, the empty image and a blank label, and frmComanda is
            ' never created.
            If Not EstaOcupada(CInt(Barra(13).IDNota)) Then
                Barra(13).IDNota = 0
                Barra(13).Ocupada = False
                btnBarra13.Image = picBarraVacia.Image
                lblBarra13.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 13
        o.Tipo = "B"
        ' Editar is True only when the code reaches here from a seat with Ocupada True whose note
        ' EstaOcupada confirmed, and False for a seat that just went through the keyboard.
        o.Editar = Barra(13).Ocupada
        ' For a seat with Ocupada False this is the stored IDNota, which is 0 whenever this
        ' handler last cleared the seat.
        o.IDNota = Barra(13).IDNota
        o.Observaciones = Barra(13).Observaciones
        o.ShowDialog()
        ' And evaluates both properties. When Ok is False neither branch runs, so Barra(13) and
        ' its button and label stay as they were.
        If o.Ok And Not o.Libre Then
            ' The IDNota comes back from the dialog, so a seat that opened with Ocupada False
            ' keeps whatever ID frmComanda set, and the next click opens it with Editar True.
            Barra(13).IDNota = o.IDNota
            Barra(13).Ocupada = True
            btnBarra13.Image = picBarraOcupada.Image
            ' The label shows the Observaciones text taken from the keyboard on this click or an
            ' earlier one.
            lblBarra13.Text = Barra(13).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(13).IDNota = 0
            Barra(13).Ocupada = False
            btnBarra13.Image = picBarraVacia.Image
            lblBarra13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 14 repeats the seat 13 flow with index 14, btnBarra14, lblBarra14 and keyboard text
    ''' "Barra 14".
    ''' </summary>
    Private Sub btnBarra14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra14.Click
        If Not Barra(14).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 14"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(14).Observaciones = T.Texto
        Else
            ' Example: with Ocupada True and IDNota 57, EstaOcupada(57) is called, and a False
            ' result clears the seat and returns before frmComanda exists.
            If Not EstaOcupada(CInt(Barra(14).IDNota)) Then
                Barra(14).IDNota = 0
                Barra(14).Ocupada = False
                btnBarra14.Image = picBarraVacia.Image
                lblBarra14.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 14
        o.Tipo = "B"
        o.Editar = Barra(14).Ocupada
        o.IDNota = Barra(14).IDNota
        o.Observaciones = Barra(14).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(14).IDNota = o.IDNota
            Barra(14).Ocupada = True
            btnBarra14.Image = picBarraOcupada.Image
            lblBarra14.Text = Barra(14).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(14).IDNota = 0
            Barra(14).Ocupada = False
            btnBarra14.Image = picBarraVacia.Image
            lblBarra14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 15, same flow. Tipo is "B" for every seat in this file, so only Mesa tells frmComanda
    ''' which seat this is.
    ''' </summary>
    Private Sub btnBarra15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra15.Click
        If Not Barra(15).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 15"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(15).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(15).IDNota)) Then
                Barra(15).IDNota = 0
                Barra(15).Ocupada = False
                btnBarra15.Image = picBarraVacia.Image
                lblBarra15.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 15
        o.Tipo = "B"
        o.Editar = Barra(15).Ocupada
        o.IDNota = Barra(15).IDNota
        o.Observaciones = Barra(15).Observaciones
        o.ShowDialog()
        ' Example: if frmComanda returns Ok True, Libre False and IDNota 120 for a seat that had
        ' Ocupada False, the seat becomes Ocupada with IDNota 120 and shows the occupied image.
        If o.Ok And Not o.Libre Then
            Barra(15).IDNota = o.IDNota
            Barra(15).Ocupada = True
            btnBarra15.Image = picBarraOcupada.Image
            lblBarra15.Text = Barra(15).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(15).IDNota = 0
            Barra(15).Ocupada = False
            btnBarra15.Image = picBarraVacia.Image
            lblBarra15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 16, same flow with index 16 and its own button and label.
    ''' </summary>
    Private Sub btnBarra16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra16.Click
        If Not Barra(16).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 16"
            T.ShowDialog()
            ' Leaving here also skips frmComanda, so nothing stored for seat 16 changes.
            If Not T.Ok Then Exit Sub
            Barra(16).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(16).IDNota)) Then
                Barra(16).IDNota = 0
                Barra(16).Ocupada = False
                btnBarra16.Image = picBarraVacia.Image
                lblBarra16.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 16
        o.Tipo = "B"
        o.Editar = Barra(16).Ocupada
        o.IDNota = Barra(16).IDNota
        o.Observaciones = Barra(16).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(16).IDNota = o.IDNota
            Barra(16).Ocupada = True
            btnBarra16.Image = picBarraOcupada.Image
            lblBarra16.Text = Barra(16).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(16).IDNota = 0
            Barra(16).Ocupada = False
            btnBarra16.Image = picBarraVacia.Image
            lblBarra16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 17, same flow with index 17.
    ''' </summary>
    Private Sub btnBarra17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra17.Click
        If Not Barra(17).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 17"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(17).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(17).IDNota)) Then
                Barra(17).IDNota = 0
                Barra(17).Ocupada = False
                btnBarra17.Image = picBarraVacia.Image
                lblBarra17.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 17
        o.Tipo = "B"
        o.Editar = Barra(17).Ocupada
        o.IDNota = Barra(17).IDNota
        o.Observaciones = Barra(17).Observaciones
        ' ShowDialog blocks until the dialog closes, so Ok, Libre and IDNota are read only after
        ' the user has finished with it.
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(17).IDNota = o.IDNota
            Barra(17).Ocupada = True
            btnBarra17.Image = picBarraOcupada.Image
            lblBarra17.Text = Barra(17).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(17).IDNota = 0
            Barra(17).Ocupada = False
            btnBarra17.Image = picBarraVacia.Image
            lblBarra17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 18, same flow with index 18.
    ''' </summary>
    Private Sub btnBarra18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra18.Click
        If Not Barra(18).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 18"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(18).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(18).IDNota)) Then
                Barra(18).IDNota = 0
                Barra(18).Ocupada = False
                btnBarra18.Image = picBarraVacia.Image
                lblBarra18.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 18
        o.Tipo = "B"
        o.Editar = Barra(18).Ocupada
        o.IDNota = Barra(18).IDNota
        o.Observaciones = Barra(18).Observaciones
        o.ShowDialog()
        ' Example: Ok True with Libre True takes the next branch instead, and the seat ends with
        ' IDNota 0 and a blank label.
        If o.Ok And Not o.Libre Then
            Barra(18).IDNota = o.IDNota
            Barra(18).Ocupada = True
            btnBarra18.Image = picBarraOcupada.Image
            lblBarra18.Text = Barra(18).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(18).IDNota = 0
            Barra(18).Ocupada = False
            btnBarra18.Image = picBarraVacia.Image
            lblBarra18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 19, same flow with index 19.
    ''' </summary>
    Private Sub btnBarra19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra19.Click
        If Not Barra(19).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 19"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            ' Each time the seat opens with Ocupada False, any earlier Observaciones text is
            ' overwritten by the keyboard result.
            Barra(19).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(19).IDNota)) Then
                Barra(19).IDNota = 0
                Barra(19).Ocupada = False
                btnBarra19.Image = picBarraVacia.Image
                lblBarra19.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 19
        o.Tipo = "B"
        o.Editar = Barra(19).Ocupada
        o.IDNota = Barra(19).IDNota
        o.Observaciones = Barra(19).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(19).IDNota = o.IDNota
            Barra(19).Ocupada = True
            btnBarra19.Image = picBarraOcupada.Image
            lblBarra19.Text = Barra(19).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(19).IDNota = 0
            Barra(19).Ocupada = False
            btnBarra19.Image = picBarraVacia.Image
            lblBarra19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 20, same flow with index 20.
    ''' </summary>
    Private Sub btnBarra20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra20.Click
        If Not Barra(20).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 20"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(20).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(20).IDNota)) Then
                Barra(20).IDNota = 0
                Barra(20).Ocupada = False
                btnBarra20.Image = picBarraVacia.Image
                lblBarra20.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 20
        o.Tipo = "B"
        ' True here means the seat reached this line through the EstaOcupada check, not through
        ' the keyboard.
        o.Editar = Barra(20).Ocupada
        o.IDNota = Barra(20).IDNota
        o.Observaciones = Barra(20).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(20).IDNota = o.IDNota
            Barra(20).Ocupada = True
            btnBarra20.Image = picBarraOcupada.Image
            lblBarra20.Text = Barra(20).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(20).IDNota = 0
            Barra(20).Ocupada = False
            btnBarra20.Image = picBarraVacia.Image
            lblBarra20.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 21, same flow with index 21.
    ''' </summary>
    Private Sub btnBarra21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra21.Click
        If Not Barra(21).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 21"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(21).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(21).IDNota)) Then
                Barra(21).IDNota = 0
                Barra(21).Ocupada = False
                btnBarra21.Image = picBarraVacia.Image
                lblBarra21.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 21
        o.Tipo = "B"
        o.Editar = Barra(21).Ocupada
        ' The stored IDNota is handed over unchanged, and the seat keeps it only if the dialog
        ' returns Ok without Libre.
        o.IDNota = Barra(21).IDNota
        o.Observaciones = Barra(21).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(21).IDNota = o.IDNota
            Barra(21).Ocupada = True
            btnBarra21.Image = picBarraOcupada.Image
            lblBarra21.Text = Barra(21).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(21).IDNota = 0
            Barra(21).Ocupada = False
            btnBarra21.Image = picBarraVacia.Image
            lblBarra21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 22, same flow with index 22.
    ''' </summary>
    Private Sub btnBarra22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra22.Click
        If Not Barra(22).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 22"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(22).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(22).IDNota)) Then
                Barra(22).IDNota = 0
                Barra(22).Ocupada = False
                btnBarra22.Image = picBarraVacia.Image
                lblBarra22.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 22
        o.Tipo = "B"
        o.Editar = Barra(22).Ocupada
        o.IDNota = Barra(22).IDNota
        o.Observaciones = Barra(22).Observaciones
        o.ShowDialog()
        ' If Ok is False the stored values stay as they were, including any keyboard text saved
        ' just before.
        If o.Ok And Not o.Libre Then
            Barra(22).IDNota = o.IDNota
            Barra(22).Ocupada = True
            btnBarra22.Image = picBarraOcupada.Image
            lblBarra22.Text = Barra(22).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(22).IDNota = 0
            Barra(22).Ocupada = False
            btnBarra22.Image = picBarraVacia.Image
            lblBarra22.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 23, same flow with index 23.
    ''' </summary>
    Private Sub btnBarra23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra23.Click
        If Not Barra(23).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 23"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(23).Observaciones = T.Texto
        Else
            ' CInt throws if IDNota cannot be converted to an Integer, and then no state for this
            ' seat is changed.
            If Not EstaOcupada(CInt(Barra(23).IDNota)) Then
                Barra(23).IDNota = 0
                Barra(23).Ocupada = False
                btnBarra23.Image = picBarraVacia.Image
                lblBarra23.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 23
        o.Tipo = "B"
        o.Editar = Barra(23).Ocupada
        o.IDNota = Barra(23).IDNota
        o.Observaciones = Barra(23).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(23).IDNota = o.IDNota
            Barra(23).Ocupada = True
            btnBarra23.Image = picBarraOcupada.Image
            lblBarra23.Text = Barra(23).Observaciones
        ElseIf o.Ok And o.Libre Then
            Barra(23).IDNota = 0
            Barra(23).Ocupada = False
            btnBarra23.Image = picBarraVacia.Image
            lblBarra23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 24, the last seat handled here, same flow with index 24.
    ''' </summary>
    Private Sub btnBarra24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBarra24.Click
        If Not Barra(24).Ocupada Then
            Dim T As New frmTecladoComanda
            T.Texto = "Barra 24"
            T.ShowDialog()
            If Not T.Ok Then Exit Sub
            Barra(24).Observaciones = T.Texto
        Else
            If Not EstaOcupada(CInt(Barra(24).IDNota)) Then
                Barra(24).IDNota = 0
                Barra(24).Ocupada = False
                btnBarra24.Image = picBarraVacia.Image
                lblBarra24.Text = ""
                Exit Sub
            End If
        End If
        Dim o As New frmComanda
        o.Mesa = 24
        o.Tipo = "B"
        o.Editar = Barra(24).Ocupada
        o.IDNota = Barra(24).IDNota
        o.Observaciones = Barra(24).Observaciones
        o.ShowDialog()
        If o.Ok And Not o.Libre Then
            Barra(24).IDNota = o.IDNota
            Barra(24).Ocupada = True
            btnBarra24.Image = picBarraOcupada.Image
            lblBarra24.Text = Barra(24).Observaciones
        ElseIf o.Ok And o.Libre Then
            ' Both reset paths for seat 24 set the same four values, so any new per-seat state
            ' must be cleared in both places.
            Barra(24).IDNota = 0
            Barra(24).Ocupada = False
            btnBarra24.Image = picBarraVacia.Image
            lblBarra24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the CorteY form only after an access check.
    ''' </summary>
    Private Sub btnCorteY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorteY.Click
        ' When modPOS.Acceso.Acceso returns False for IDAcceso.CorteY, the handler ends before the
        ' form is created.
        If Not modPOS.Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub
        Dim Cor As New frmCorteY2020
        ' The form opens modally and its result is not read, so nothing on this form is refreshed
        ' afterwards.
        Cor.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the query window only after an access check.
    ''' </summary>
    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        ' Access is checked with the literal 655 and False, unlike the CorteY button, which uses a
        ' named IDAcceso value and True.
        If modPOS.Acceso.Acceso(655, False, "") Then
            Dim frm As New frmConsultas2
            ' Show is modeless, so the handler returns at once and each allowed click opens
            ' another frmConsultas2 window.
            frm.Show()
        End If
    End Sub

End Class

' Manages bar seats 13 through 24 and two toolbar actions on the seating screen. Each seat handler
' works on its own entry in the shared Barra array. A free seat first asks for a label through
' frmTecladoComanda. An occupied seat is checked with EstaOcupada and reset if that returns False.
' Otherwise frmComanda2 opens modally with the seat number, type "B", an edit flag, the note id
' and the label, and its Ok and Libre results decide whether Barra(n), the button image and the
' label end up occupied or free; these three must always be written together so the screen matches
' the array. The cut and query buttons call modPOS.Acceso.Acceso first and open their forms only
' when it returns True.
Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens or resumes the order for bar seat 13; the handlers for seats 14 to 24 below repeat
    ''' this flow line for line, with only the index, caption and control names changed.
    ''' </summary>
    Private Sub btnBarra13_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra13.Click

        ' Free seat path: the text typed in frmTecladoComanda, prefilled with "Barra 13", is
        ' copied into Observaciones before any order exists, and a cancelled keyboard (Ok False)
        ' exits with Barra(13) unchanged and no order dialog shown.
        If Barra(13).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 13"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(13).Observaciones = f.Texto
        Else
            ' Occupied path: if EstaOcupada returns False for the stored IDNota, the seat is reset
            ' locally to IDNota 0, not occupied, empty picture and blank label, and the handler
            ' stops, so the next tap takes the free-seat path and asks for a label again.
            If EstaOcupada(Barra(13).IDNota) = False Then
                Barra(13).IDNota = 0
                Barra(13).Ocupada = False
                btnBarra13.Image = picBarraVacia.Image
                lblBarra13.Text = ""
                Exit Sub
            End If
        End If


        ' Reached by a free seat that now has a label, or by an occupied seat whose note
        ' EstaOcupada returned True for.
        Dim f2 As New frmComanda2
        f2.Mesa = 13
        f2.Tipo = "B"
        ' Editar follows the current occupancy, so frmComanda2 gets True only when resuming an
        ' existing note; a new seat passes the IDNota it holds, which every reset in this handler
        ' sets to 0.
        f2.Editar = Barra(13).Ocupada
        f2.IDNota = Barra(13).IDNota
        f2.Observaciones = Barra(13).Observaciones
        ' ShowDialog blocks until frmComanda2 closes, so Ok, Libre and IDNota are read only after
        ' the user has finished with the order.
        f2.ShowDialog()
        ' Ok True with Libre not True marks the seat occupied; Ok True with Libre True frees it;
        ' Ok False changes nothing. A free seat therefore keeps the Observaciones just typed even
        ' when the order is cancelled, but stays shown as empty. For example, Ok True, Libre
        ' False, IDNota 57 stores 57 and shows the label on lblBarra13.
        If f2.Ok = True And f2.Libre <> True Then
            ' The id returned here is what the next tap on this seat passes to EstaOcupada and
            ' back into frmComanda2.
            Barra(13).IDNota = f2.IDNota
            Barra(13).Ocupada = True
            btnBarra13.Image = picBarraOcupada.Image
            ' The label shows Observaciones, the text typed when the seat was opened;
            ' Observaciones is not cleared on freeing, but the label is.
            lblBarra13.Text = Barra(13).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(13).IDNota = 0
            Barra(13).Ocupada = False
            btnBarra13.Image = picBarraVacia.Image
            lblBarra13.Text = ""
        End If


    End Sub

    ''' <summary>
    ''' Seat 14 copy of the seat 13 flow, hard-wired to Barra(14), btnBarra14 and lblBarra14; any
    ''' change to the flow has to be repeated in each seat handler, since every line carries its own
    ''' index.
    ''' </summary>
    Private Sub btnBarra14_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra14.Click

        If Barra(14).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 14"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(14).Observaciones = f.Texto
        Else
            ' Same reset rule: a stored note for which EstaOcupada returns False clears seat 14
            ' without opening the order form.
            If EstaOcupada(Barra(14).IDNota) = False Then
                Barra(14).IDNota = 0
                Barra(14).Ocupada = False
                btnBarra14.Image = picBarraVacia.Image
                lblBarra14.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 14
        f2.Tipo = "B"
        f2.Editar = Barra(14).Ocupada
        f2.IDNota = Barra(14).IDNota
        f2.Observaciones = Barra(14).Observaciones
        f2.ShowDialog()
        ' When the order form is cancelled on an occupied seat, IDNota and the occupied picture
        ' stay as they were.
        If f2.Ok = True And f2.Libre <> True Then
            Barra(14).IDNota = f2.IDNota
            Barra(14).Ocupada = True
            btnBarra14.Image = picBarraOcupada.Image
            lblBarra14.Text = Barra(14).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(14).IDNota = 0
            Barra(14).Ocupada = False
            btnBarra14.Image = picBarraVacia.Image
            lblBarra14.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Seat 15: same sequence of keyboard prompt or EstaOcupada check, then frmComanda2, then the
    ''' Ok and Libre outcome.
    ''' </summary>
    Private Sub btnBarra15_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra15.Click

        If Barra(15).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 15"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(15).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(15).IDNota) = False Then
                Barra(15).IDNota = 0
                Barra(15).Ocupada = False
                btnBarra15.Image = picBarraVacia.Image
                lblBarra15.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 15
        f2.Tipo = "B"
        ' For a seat resumed after a valid EstaOcupada check this is True, and the note id passed
        ' next is the one stored on the last successful order.
        f2.Editar = Barra(15).Ocupada
        f2.IDNota = Barra(15).IDNota
        f2.Observaciones = Barra(15).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(15).IDNota = f2.IDNota
            Barra(15).Ocupada = True
            btnBarra15.Image = picBarraOcupada.Image
            lblBarra15.Text = Barra(15).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(15).IDNota = 0
            Barra(15).Ocupada = False
            btnBarra15.Image = picBarraVacia.Image
            lblBarra15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 16, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra16_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra16.Click

        If Barra(16).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 16"
            f.ShowDialog()
            ' Cancelling the label prompt on a free seat leaves its earlier Observaciones in
            ' place.
            If f.Ok = False Then Exit Sub
            Barra(16).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(16).IDNota) = False Then
                Barra(16).IDNota = 0
                Barra(16).Ocupada = False
                btnBarra16.Image = picBarraVacia.Image
                lblBarra16.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 16
        f2.Tipo = "B"
        f2.Editar = Barra(16).Ocupada
        f2.IDNota = Barra(16).IDNota
        f2.Observaciones = Barra(16).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(16).IDNota = f2.IDNota
            Barra(16).Ocupada = True
            btnBarra16.Image = picBarraOcupada.Image
            lblBarra16.Text = Barra(16).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(16).IDNota = 0
            Barra(16).Ocupada = False
            btnBarra16.Image = picBarraVacia.Image
            lblBarra16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 17, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra17_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra17.Click

        If Barra(17).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 17"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(17).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(17).IDNota) = False Then
                Barra(17).IDNota = 0
                Barra(17).Ocupada = False
                btnBarra17.Image = picBarraVacia.Image
                lblBarra17.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 17
        f2.Tipo = "B"
        ' Editar and IDNota are read from Barra(17) before the dialog opens, so the form sees the
        ' state as it was at the tap.
        f2.Editar = Barra(17).Ocupada
        f2.IDNota = Barra(17).IDNota
        f2.Observaciones = Barra(17).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(17).IDNota = f2.IDNota
            Barra(17).Ocupada = True
            btnBarra17.Image = picBarraOcupada.Image
            lblBarra17.Text = Barra(17).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(17).IDNota = 0
            Barra(17).Ocupada = False
            btnBarra17.Image = picBarraVacia.Image
            lblBarra17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 18, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra18_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra18.Click

        If Barra(18).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 18"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(18).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(18).IDNota) = False Then
                Barra(18).IDNota = 0
                Barra(18).Ocupada = False
                btnBarra18.Image = picBarraVacia.Image
                lblBarra18.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 18
        f2.Tipo = "B"
        f2.Editar = Barra(18).Ocupada
        f2.IDNota = Barra(18).IDNota
        f2.Observaciones = Barra(18).Observaciones
        f2.ShowDialog()
        ' The state, picture and label are all set in one branch, keeping Barra(18) and the screen
        ' in step.
        If f2.Ok = True And f2.Libre <> True Then
            Barra(18).IDNota = f2.IDNota
            Barra(18).Ocupada = True
            btnBarra18.Image = picBarraOcupada.Image
            lblBarra18.Text = Barra(18).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(18).IDNota = 0
            Barra(18).Ocupada = False
            btnBarra18.Image = picBarraVacia.Image
            lblBarra18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 19, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra19_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra19.Click

        If Barra(19).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 19"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(19).Observaciones = f.Texto
        Else
            ' An occupied seat whose note fails the EstaOcupada check is freed without any prompt
            ' or confirmation.
            If EstaOcupada(Barra(19).IDNota) = False Then
                Barra(19).IDNota = 0
                Barra(19).Ocupada = False
                btnBarra19.Image = picBarraVacia.Image
                lblBarra19.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 19
        f2.Tipo = "B"
        f2.Editar = Barra(19).Ocupada
        f2.IDNota = Barra(19).IDNota
        f2.Observaciones = Barra(19).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(19).IDNota = f2.IDNota
            Barra(19).Ocupada = True
            btnBarra19.Image = picBarraOcupada.Image
            lblBarra19.Text = Barra(19).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(19).IDNota = 0
            Barra(19).Ocupada = False
            btnBarra19.Image = picBarraVacia.Image
            lblBarra19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 20, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra20_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra20.Click

        If Barra(20).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 20"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(20).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(20).IDNota) = False Then
                Barra(20).IDNota = 0
                Barra(20).Ocupada = False
                btnBarra20.Image = picBarraVacia.Image
                lblBarra20.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 20
        f2.Tipo = "B"
        f2.Editar = Barra(20).Ocupada
        f2.IDNota = Barra(20).IDNota
        f2.Observaciones = Barra(20).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(20).IDNota = f2.IDNota
            Barra(20).Ocupada = True
            btnBarra20.Image = picBarraOcupada.Image
            lblBarra20.Text = Barra(20).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(20).IDNota = 0
            Barra(20).Ocupada = False
            btnBarra20.Image = picBarraVacia.Image
            lblBarra20.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 21, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra21_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra21.Click

        If Barra(21).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 21"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(21).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(21).IDNota) = False Then
                Barra(21).IDNota = 0
                Barra(21).Ocupada = False
                btnBarra21.Image = picBarraVacia.Image
                lblBarra21.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 21
        f2.Tipo = "B"
        f2.Editar = Barra(21).Ocupada
        f2.IDNota = Barra(21).IDNota
        f2.Observaciones = Barra(21).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(21).IDNota = f2.IDNota
            Barra(21).Ocupada = True
            btnBarra21.Image = picBarraOcupada.Image
            lblBarra21.Text = Barra(21).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(21).IDNota = 0
            Barra(21).Ocupada = False
            btnBarra21.Image = picBarraVacia.Image
            lblBarra21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 22, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra22_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra22.Click

        If Barra(22).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 22"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(22).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(22).IDNota) = False Then
                Barra(22).IDNota = 0
                Barra(22).Ocupada = False
                btnBarra22.Image = picBarraVacia.Image
                lblBarra22.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 22
        f2.Tipo = "B"
        f2.Editar = Barra(22).Ocupada
        f2.IDNota = Barra(22).IDNota
        f2.Observaciones = Barra(22).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(22).IDNota = f2.IDNota
            Barra(22).Ocupada = True
            btnBarra22.Image = picBarraOcupada.Image
            lblBarra22.Text = Barra(22).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(22).IDNota = 0
            Barra(22).Ocupada = False
            btnBarra22.Image = picBarraVacia.Image
            lblBarra22.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 23, same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra23_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra23.Click

        If Barra(23).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 23"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(23).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(23).IDNota) = False Then
                Barra(23).IDNota = 0
                Barra(23).Ocupada = False
                btnBarra23.Image = picBarraVacia.Image
                lblBarra23.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 23
        f2.Tipo = "B"
        f2.Editar = Barra(23).Ocupada
        f2.IDNota = Barra(23).IDNota
        f2.Observaciones = Barra(23).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(23).IDNota = f2.IDNota
            Barra(23).Ocupada = True
            btnBarra23.Image = picBarraOcupada.Image
            lblBarra23.Text = Barra(23).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(23).IDNota = 0
            Barra(23).Ocupada = False
            btnBarra23.Image = picBarraVacia.Image
            lblBarra23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Seat 24, the last bar seat handled here; same flow as seat 13.
    ''' </summary>
    Private Sub btnBarra24_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra24.Click

        If Barra(24).Ocupada = False Then
            Dim f As New frmTecladoComanda
            f.Texto = "Barra 24"
            f.ShowDialog()
            If f.Ok = False Then Exit Sub
            Barra(24).Observaciones = f.Texto
        Else
            If EstaOcupada(Barra(24).IDNota) = False Then
                Barra(24).IDNota = 0
                Barra(24).Ocupada = False
                btnBarra24.Image = picBarraVacia.Image
                lblBarra24.Text = ""
                Exit Sub
            End If
        End If


        Dim f2 As New frmComanda2
        f2.Mesa = 24
        f2.Tipo = "B"
        f2.Editar = Barra(24).Ocupada
        f2.IDNota = Barra(24).IDNota
        f2.Observaciones = Barra(24).Observaciones
        f2.ShowDialog()
        If f2.Ok = True And f2.Libre <> True Then
            Barra(24).IDNota = f2.IDNota
            Barra(24).Ocupada = True
            btnBarra24.Image = picBarraOcupada.Image
            lblBarra24.Text = Barra(24).Observaciones
        ElseIf f2.Ok = True And f2.Libre = True Then
            Barra(24).IDNota = 0
            Barra(24).Ocupada = False
            btnBarra24.Image = picBarraVacia.Image
            lblBarra24.Text = ""
        End If
    End Sub



    ''' <summary>
    ''' Opens the cut screen frmCorteY2020 only when modPOS.Acceso.Acceso returns True for
    ''' IDAcceso.CorteY, called with True and an empty string; on False nothing is created.
    ''' </summary>
    Private Sub btnCorteY_Click(sender As System.Object, e As System.EventArgs) Handles btnCorteY.Click

        If modPOS.Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub

        Dim f As New frmCorteY2020
        ' Modal, so the seating screen cannot be used until the cut form closes.
        f.ShowDialog()


    End Sub

    ''' <summary>
    ''' Opens the query form after the access check, which here passes the literal 655 and False
    ''' instead of an IDAcceso member.
    ''' </summary>
    Private Sub btnConsulta_Click(sender As System.Object, e As System.EventArgs) Handles btnConsulta.Click

        If modPOS.Acceso.Acceso(655, False, "") = False Then Exit Sub

        Dim f As New frmConsultas2
        ' Show is modeless, so the seat buttons stay usable while frmConsultas2 is open, and each
        ' click creates another instance.
        f.Show()

    End Sub
End Class

' Runs one open-or-resume cycle per button, for tables 16 to 24 and bar positions 1 to 12. Each
' cycle works on one slot of the shared Mesas or Barra collection. A free slot first asks for a
' caption through frmTecladoComanda and then opens frmComanda2 for a new order. An occupied slot
' is checked with EstaOcupada: it is reset to free if that check returns False, and otherwise its
' IDNota is reopened with Editar set. When the order dialog closes, its Ok and Libre flags decide
' whether the slot becomes occupied, is released or stays as it was, and the button image and
' caption label are changed to match.
Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table 16's slot in Mesas is mirrored by btnM16's image and lbl16's text. Every branch below
    ''' that changes Ocupada also sets both controls, so any edit to one branch has to keep all
    ''' three in step.
    ''' </summary>
    Private Sub btnM16_Click(sender As System.Object, e As System.EventArgs) Handles btnM16.Click
        ' The variable is declared here but the form is only created after the checks, so a
        ' cancelled caption or a reset slot never opens the order dialog.
        Dim frm As frmComanda2
        ' A free table needs a caption before any order is opened. The keyboard dialog gets Texto
        ' "Mesa 16", so if it hands that text back unchanged, the default becomes the caption.
        If Mesas(16).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 16"
            fTeclado.ShowDialog()
            ' If the keyboard dialog is left without Ok, the slot stays free and unchanged, and no
            ' order dialog appears.
            If fTeclado.Ok = False Then Exit Sub
            ' The caption is stored before the order is confirmed. If the order dialog is
            ' cancelled, Ocupada stays False, and the next click prompts again and overwrites this
            ' text.
            Mesas(16).Observaciones = fTeclado.Texto
        Else
            ' For a slot marked occupied, EstaOcupada is asked about the stored IDNota. A False
            ' answer resets the slot to free and ends the click without a dialog. Example: Ocupada
            ' True and IDNota 57, with EstaOcupada(57) returning False, leaves IDNota 0, the empty
            ' image and a blank label.
            If EstaOcupada(Mesas(16).IDNota) = False Then
                Mesas(16).IDNota = 0
                Mesas(16).Ocupada = False
                btnM16.Image = picVacia.Image
                lbl16.Text = ""
                Exit Sub
            End If
        End If
        ' This point is reached either for a free table whose caption was accepted, or for an
        ' occupied table whose note passed EstaOcupada.
        frm = New frmComanda2
        frm.Mesa = 16
        ' Tipo "M" marks a dining table, while the bar handlers send "B". The order form therefore
        ' needs Mesa and Tipo together to know which slot it serves.
        frm.Tipo = "M"
        ' Editar copies Ocupada, telling the dialog whether IDNota names an existing order to
        ' reopen. For a free table the IDNota sent is whatever the slot still holds, which is 0
        ' after any release done in these handlers.
        frm.Editar = Mesas(16).Ocupada
        frm.IDNota = Mesas(16).IDNota
        frm.Observaciones = Mesas(16).Observaciones
        ' ShowDialog blocks until the order form closes, so the Ok, Libre and IDNota values read
        ' below are its final answers.
        frm.ShowDialog()
        ' There are three outcomes. Ok with Libre False stores the returned IDNota and marks the
        ' table occupied. Ok with Libre True releases the table. Ok False changes nothing, so a
        ' cancelled edit leaves an occupied table occupied. The label shows the caption held in
        ' Mesas, not a value read back from frm.Observaciones.
        If frm.Ok = True And frm.Libre = False Then
            Mesas(16).IDNota = frm.IDNota
            Mesas(16).Ocupada = True
            btnM16.Image = picOcupada.Image
            lbl16.Text = Mesas(16).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(16).IDNota = 0
            Mesas(16).Ocupada = False
            btnM16.Image = picVacia.Image
            lbl16.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 17 repeats the table 16 cycle, using Mesas(17), btnM17, lbl17 and the default caption
    ''' "Mesa 17". Any change to the cycle has to be copied into every one of these handlers.
    ''' </summary>
    Private Sub btnM17_Click(sender As System.Object, e As System.EventArgs) Handles btnM17.Click
        Dim frm As frmComanda2
        If Mesas(17).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 17"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(17).Observaciones = fTeclado.Texto
        Else
            ' If EstaOcupada returns False for table 17's note, the slot is cleared and the click
            ' ends before the order form is built.
            If EstaOcupada(Mesas(17).IDNota) = False Then
                Mesas(17).IDNota = 0
                Mesas(17).Ocupada = False
                btnM17.Image = picVacia.Image
                lbl17.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 17
        frm.Tipo = "M"
        frm.Editar = Mesas(17).Ocupada
        frm.IDNota = Mesas(17).IDNota
        frm.Observaciones = Mesas(17).Observaciones
        frm.ShowDialog()
        ' Example: the dialog returns Ok True, Libre False and IDNota 88, so Mesas(17) keeps 88,
        ' becomes occupied and lbl17 shows its caption.
        If frm.Ok = True And frm.Libre = False Then
            Mesas(17).IDNota = frm.IDNota
            Mesas(17).Ocupada = True
            btnM17.Image = picOcupada.Image
            lbl17.Text = Mesas(17).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(17).IDNota = 0
            Mesas(17).Ocupada = False
            btnM17.Image = picVacia.Image
            lbl17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 18 follows the same cycle. The index 18 in Mesas, the control names and the literal
    ''' values must all agree; otherwise frm.Mesa would name a different table from the slot being
    ''' updated.
    ''' </summary>
    Private Sub btnM18_Click(sender As System.Object, e As System.EventArgs) Handles btnM18.Click
        Dim frm As frmComanda2
        If Mesas(18).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 18"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(18).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Mesas(18).IDNota) = False Then
                Mesas(18).IDNota = 0
                Mesas(18).Ocupada = False
                btnM18.Image = picVacia.Image
                lbl18.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 18
        frm.Tipo = "M"
        ' Editar is True only when Mesas(18) was already occupied and passed the EstaOcupada check
        ' above.
        frm.Editar = Mesas(18).Ocupada
        frm.IDNota = Mesas(18).IDNota
        frm.Observaciones = Mesas(18).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Mesas(18).IDNota = frm.IDNota
            Mesas(18).Ocupada = True
            btnM18.Image = picOcupada.Image
            lbl18.Text = Mesas(18).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(18).IDNota = 0
            Mesas(18).Ocupada = False
            btnM18.Image = picVacia.Image
            lbl18.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 19 uses the same flow, with Mesas(19), btnM19 and lbl19.
    ''' </summary>
    Private Sub btnM19_Click(sender As System.Object, e As System.EventArgs) Handles btnM19.Click
        Dim frm As frmComanda2
        If Mesas(19).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 19"
            fTeclado.ShowDialog()
            ' Leaving the caption keyboard without Ok ends the click before Mesas(19) is changed
            ' at all.
            If fTeclado.Ok = False Then Exit Sub
            Mesas(19).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Mesas(19).IDNota) = False Then
                Mesas(19).IDNota = 0
                Mesas(19).Ocupada = False
                btnM19.Image = picVacia.Image
                lbl19.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 19
        frm.Tipo = "M"
        frm.Editar = Mesas(19).Ocupada
        frm.IDNota = Mesas(19).IDNota
        frm.Observaciones = Mesas(19).Observaciones
        frm.ShowDialog()
        ' Occupied state is recorded only when the order form reports Ok without Libre. The
        ' returned IDNota replaces the stored one, even when the table was already occupied.
        If frm.Ok = True And frm.Libre = False Then
            Mesas(19).IDNota = frm.IDNota
            Mesas(19).Ocupada = True
            btnM19.Image = picOcupada.Image
            lbl19.Text = Mesas(19).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(19).IDNota = 0
            Mesas(19).Ocupada = False
            btnM19.Image = picVacia.Image
            lbl19.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 20's handler has the same shape. The order form receives Mesa 20 and Tipo "M".
    ''' </summary>
    Private Sub btnM20_Click(sender As System.Object, e As System.EventArgs) Handles btnM20.Click
        Dim frm As frmComanda2
        If Mesas(20).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 20"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(20).Observaciones = fTeclado.Texto
        Else
            ' When the stored note for table 20 is no longer reported as occupied, the image and
            ' label are reset here, so the screen matches Mesas(20) without opening any dialog.
            If EstaOcupada(Mesas(20).IDNota) = False Then
                Mesas(20).IDNota = 0
                Mesas(20).Ocupada = False
                btnM20.Image = picVacia.Image
                lbl20.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 20
        frm.Tipo = "M"
        frm.Editar = Mesas(20).Ocupada
        frm.IDNota = Mesas(20).IDNota
        frm.Observaciones = Mesas(20).Observaciones
        frm.ShowDialog()
        ' If frm.Ok is False, neither branch runs, and Mesas(20) keeps whatever it held before the
        ' dialog, including a caption typed just before.
        If frm.Ok = True And frm.Libre = False Then
            Mesas(20).IDNota = frm.IDNota
            Mesas(20).Ocupada = True
            btnM20.Image = picOcupada.Image
            lbl20.Text = Mesas(20).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(20).IDNota = 0
            Mesas(20).Ocupada = False
            btnM20.Image = picVacia.Image
            lbl20.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 21 runs the same cycle over Mesas(21), btnM21 and lbl21.
    ''' </summary>
    Private Sub btnM21_Click(sender As System.Object, e As System.EventArgs) Handles btnM21.Click
        Dim frm As frmComanda2
        If Mesas(21).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 21"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            ' The caption typed for table 21 is the only text ever shown in lbl21, because the
            ' occupied branch copies it from the slot.
            Mesas(21).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Mesas(21).IDNota) = False Then
                Mesas(21).IDNota = 0
                Mesas(21).Ocupada = False
                btnM21.Image = picVacia.Image
                lbl21.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 21
        frm.Tipo = "M"
        frm.Editar = Mesas(21).Ocupada
        frm.IDNota = Mesas(21).IDNota
        frm.Observaciones = Mesas(21).Observaciones
        frm.ShowDialog()
        ' Example: a new table 21 order confirmed with IDNota 102 stores 102 and switches btnM21
        ' to the occupied picture.
        If frm.Ok = True And frm.Libre = False Then
            Mesas(21).IDNota = frm.IDNota
            Mesas(21).Ocupada = True
            btnM21.Image = picOcupada.Image
            lbl21.Text = Mesas(21).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(21).IDNota = 0
            Mesas(21).Ocupada = False
            btnM21.Image = picVacia.Image
            lbl21.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 22 runs the same cycle over Mesas(22), btnM22 and lbl22.
    ''' </summary>
    Private Sub btnM22_Click(sender As System.Object, e As System.EventArgs) Handles btnM22.Click
        Dim frm As frmComanda2
        If Mesas(22).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 22"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(22).Observaciones = fTeclado.Texto
        Else
            ' An occupied table 22 whose note fails EstaOcupada is freed on this click. The user
            ' must click again to start a new order.
            If EstaOcupada(Mesas(22).IDNota) = False Then
                Mesas(22).IDNota = 0
                Mesas(22).Ocupada = False
                btnM22.Image = picVacia.Image
                lbl22.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 22
        frm.Tipo = "M"
        frm.Editar = Mesas(22).Ocupada
        frm.IDNota = Mesas(22).IDNota
        frm.Observaciones = Mesas(22).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Mesas(22).IDNota = frm.IDNota
            Mesas(22).Ocupada = True
            btnM22.Image = picOcupada.Image
            lbl22.Text = Mesas(22).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(22).IDNota = 0
            Mesas(22).Ocupada = False
            btnM22.Image = picVacia.Image
            lbl22.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 23 runs the same cycle over Mesas(23), btnM23 and lbl23.
    ''' </summary>
    Private Sub btnM23_Click(sender As System.Object, e As System.EventArgs) Handles btnM23.Click
        Dim frm As frmComanda2
        If Mesas(23).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 23"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(23).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Mesas(23).IDNota) = False Then
                Mesas(23).IDNota = 0
                Mesas(23).Ocupada = False
                btnM23.Image = picVacia.Image
                lbl23.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 23
        frm.Tipo = "M"
        ' For table 23, Editar and IDNota are sent together, so the order form gets the pair that
        ' Mesas(23) held when the click started.
        frm.Editar = Mesas(23).Ocupada
        frm.IDNota = Mesas(23).IDNota
        frm.Observaciones = Mesas(23).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Mesas(23).IDNota = frm.IDNota
            Mesas(23).Ocupada = True
            btnM23.Image = picOcupada.Image
            lbl23.Text = Mesas(23).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(23).IDNota = 0
            Mesas(23).Ocupada = False
            btnM23.Image = picVacia.Image
            lbl23.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 24 has the last table handler in this part of the form and uses the same
    ''' open-or-resume cycle as table 16.
    ''' </summary>
    Private Sub btnM24_Click(sender As System.Object, e As System.EventArgs) Handles btnM24.Click
        Dim frm As frmComanda2
        If Mesas(24).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Mesa 24"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Mesas(24).Observaciones = fTeclado.Texto
        Else
            ' Any False from EstaOcupada resets table 24 even if the local flag says occupied; the
            ' local flag never overrides that answer.
            If EstaOcupada(Mesas(24).IDNota) = False Then
                Mesas(24).IDNota = 0
                Mesas(24).Ocupada = False
                btnM24.Image = picVacia.Image
                lbl24.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 24
        frm.Tipo = "M"
        frm.Editar = Mesas(24).Ocupada
        frm.IDNota = Mesas(24).IDNota
        frm.Observaciones = Mesas(24).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Mesas(24).IDNota = frm.IDNota
            Mesas(24).Ocupada = True
            btnM24.Image = picOcupada.Image
            lbl24.Text = Mesas(24).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Mesas(24).IDNota = 0
            Mesas(24).Ocupada = False
            btnM24.Image = picVacia.Image
            lbl24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only closes the form. This handler neither saves nor clears any Mesas or Barra slot.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub



    ''' <summary>
    ''' Bar position 1 runs the table cycle against Barra(1) instead of Mesas. The button shows
    ''' picBarraVacia or picBarraOcupada, and the caption goes to lblBarra1.
    ''' </summary>
    Private Sub btnBarra1_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra1.Click
        Dim frm As frmComanda2
        If Barra(1).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            ' The keyboard dialog is seeded with "Barra 1", so the bar slot gets its own default
            ' caption.
            fTeclado.Texto = "Barra 1"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(1).Observaciones = fTeclado.Texto
        Else
            ' An occupied bar slot is checked with the same EstaOcupada call as the tables, and a
            ' False answer frees it on the spot.
            If EstaOcupada(Barra(1).IDNota) = False Then
                Barra(1).IDNota = 0
                Barra(1).Ocupada = False
                btnBarra1.Image = picBarraVacia.Image
                lblBarra1.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        ' Mesa carries the bar position number and Tipo "B" marks it as a bar slot, so Mesa = 1
        ' here means bar 1, not a table.
        frm.Mesa = 1
        frm.Tipo = "B"
        frm.Editar = Barra(1).Ocupada
        frm.IDNota = Barra(1).IDNota
        frm.Observaciones = Barra(1).Observaciones
        frm.ShowDialog()
        ' Confirmed and not released: the returned IDNota is kept in Barra(1), and the bar picture
        ' switches to occupied.
        If frm.Ok = True And frm.Libre = False Then
            Barra(1).IDNota = frm.IDNota
            Barra(1).Ocupada = True
            btnBarra1.Image = picBarraOcupada.Image
            lblBarra1.Text = Barra(1).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(1).IDNota = 0
            Barra(1).Ocupada = False
            btnBarra1.Image = picBarraVacia.Image
            lblBarra1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 2 runs the same cycle over Barra(2), btnBarra2 and lblBarra2.
    ''' </summary>
    Private Sub btnBarra2_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra2.Click
        Dim frm As frmComanda2
        If Barra(2).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 2"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(2).Observaciones = fTeclado.Texto
        Else
            ' If EstaOcupada returns False for Barra(2).IDNota, the slot reverts to free without
            ' opening the order form.
            If EstaOcupada(Barra(2).IDNota) = False Then
                Barra(2).IDNota = 0
                Barra(2).Ocupada = False
                btnBarra2.Image = picBarraVacia.Image
                lblBarra2.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 2
        frm.Tipo = "B"
        frm.Editar = Barra(2).Ocupada
        frm.IDNota = Barra(2).IDNota
        frm.Observaciones = Barra(2).Observaciones
        frm.ShowDialog()
        ' The result flags are handled exactly as for the tables; a cancelled dialog leaves
        ' Barra(2) unchanged.
        If frm.Ok = True And frm.Libre = False Then
            Barra(2).IDNota = frm.IDNota
            Barra(2).Ocupada = True
            btnBarra2.Image = picBarraOcupada.Image
            lblBarra2.Text = Barra(2).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(2).IDNota = 0
            Barra(2).Ocupada = False
            btnBarra2.Image = picBarraVacia.Image
            lblBarra2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 3 runs the same cycle over Barra(3), btnBarra3 and lblBarra3.
    ''' </summary>
    Private Sub btnBarra3_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra3.Click
        Dim frm As frmComanda2
        If Barra(3).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 3"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(3).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(3).IDNota) = False Then
                Barra(3).IDNota = 0
                Barra(3).Ocupada = False
                btnBarra3.Image = picBarraVacia.Image
                lblBarra3.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        ' The order form receives 3 with Tipo "B", and the two together identify this bar slot.
        frm.Mesa = 3
        frm.Tipo = "B"
        frm.Editar = Barra(3).Ocupada
        frm.IDNota = Barra(3).IDNota
        frm.Observaciones = Barra(3).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(3).IDNota = frm.IDNota
            Barra(3).Ocupada = True
            btnBarra3.Image = picBarraOcupada.Image
            lblBarra3.Text = Barra(3).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(3).IDNota = 0
            Barra(3).Ocupada = False
            btnBarra3.Image = picBarraVacia.Image
            lblBarra3.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 4 runs the same cycle over Barra(4), btnBarra4 and lblBarra4.
    ''' </summary>
    Private Sub btnBarra4_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra4.Click
        Dim frm As frmComanda2
        If Barra(4).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 4"
            fTeclado.ShowDialog()
            ' Cancelling the keyboard for bar 4 ends the click before any caption is stored.
            If fTeclado.Ok = False Then Exit Sub
            Barra(4).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(4).IDNota) = False Then
                Barra(4).IDNota = 0
                Barra(4).Ocupada = False
                btnBarra4.Image = picBarraVacia.Image
                lblBarra4.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 4
        frm.Tipo = "B"
        frm.Editar = Barra(4).Ocupada
        frm.IDNota = Barra(4).IDNota
        frm.Observaciones = Barra(4).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(4).IDNota = frm.IDNota
            Barra(4).Ocupada = True
            btnBarra4.Image = picBarraOcupada.Image
            lblBarra4.Text = Barra(4).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(4).IDNota = 0
            Barra(4).Ocupada = False
            btnBarra4.Image = picBarraVacia.Image
            lblBarra4.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 5 runs the same cycle over Barra(5), btnBarra5 and lblBarra5.
    ''' </summary>
    Private Sub btnBarra5_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra5.Click
        Dim frm As frmComanda2
        If Barra(5).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 5"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(5).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(5).IDNota) = False Then
                Barra(5).IDNota = 0
                Barra(5).Ocupada = False
                btnBarra5.Image = picBarraVacia.Image
                lblBarra5.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 5
        frm.Tipo = "B"
        frm.Editar = Barra(5).Ocupada
        frm.IDNota = Barra(5).IDNota
        frm.Observaciones = Barra(5).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(5).IDNota = frm.IDNota
            Barra(5).Ocupada = True
            btnBarra5.Image = picBarraOcupada.Image
            lblBarra5.Text = Barra(5).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(5).IDNota = 0
            Barra(5).Ocupada = False
            btnBarra5.Image = picBarraVacia.Image
            lblBarra5.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 6 runs the same cycle over Barra(6), btnBarra6 and lblBarra6.
    ''' </summary>
    Private Sub btnBarra6_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra6.Click
        Dim frm As frmComanda2
        If Barra(6).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 6"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(6).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(6).IDNota) = False Then
                Barra(6).IDNota = 0
                Barra(6).Ocupada = False
                btnBarra6.Image = picBarraVacia.Image
                lblBarra6.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 6
        frm.Tipo = "B"
        ' Editar is True only when Barra(6) was occupied and its note passed EstaOcupada just
        ' above.
        frm.Editar = Barra(6).Ocupada
        frm.IDNota = Barra(6).IDNota
        frm.Observaciones = Barra(6).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(6).IDNota = frm.IDNota
            Barra(6).Ocupada = True
            btnBarra6.Image = picBarraOcupada.Image
            lblBarra6.Text = Barra(6).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(6).IDNota = 0
            Barra(6).Ocupada = False
            btnBarra6.Image = picBarraVacia.Image
            lblBarra6.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 7 runs the same cycle over Barra(7), btnBarra7 and lblBarra7.
    ''' </summary>
    Private Sub btnBarra7_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra7.Click
        Dim frm As frmComanda2
        If Barra(7).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 7"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(7).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(7).IDNota) = False Then
                Barra(7).IDNota = 0
                Barra(7).Ocupada = False
                btnBarra7.Image = picBarraVacia.Image
                lblBarra7.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 7
        frm.Tipo = "B"
        frm.Editar = Barra(7).Ocupada
        frm.IDNota = Barra(7).IDNota
        frm.Observaciones = Barra(7).Observaciones
        frm.ShowDialog()
        ' Example: the order form returns Ok True, Libre False and IDNota 140, so Barra(7) holds
        ' 140, and lblBarra7 shows the caption typed at the start.
        If frm.Ok = True And frm.Libre = False Then
            Barra(7).IDNota = frm.IDNota
            Barra(7).Ocupada = True
            btnBarra7.Image = picBarraOcupada.Image
            lblBarra7.Text = Barra(7).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(7).IDNota = 0
            Barra(7).Ocupada = False
            btnBarra7.Image = picBarraVacia.Image
            lblBarra7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 8 runs the same cycle over Barra(8), btnBarra8 and lblBarra8.
    ''' </summary>
    Private Sub btnBarra8_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra8.Click
        Dim frm As frmComanda2
        If Barra(8).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 8"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(8).Observaciones = fTeclado.Texto
        Else
            ' A stale bar 8 note resets the image to picBarraVacia, the same picture the release
            ' branch uses.
            If EstaOcupada(Barra(8).IDNota) = False Then
                Barra(8).IDNota = 0
                Barra(8).Ocupada = False
                btnBarra8.Image = picBarraVacia.Image
                lblBarra8.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 8
        frm.Tipo = "B"
        frm.Editar = Barra(8).Ocupada
        frm.IDNota = Barra(8).IDNota
        frm.Observaciones = Barra(8).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(8).IDNota = frm.IDNota
            Barra(8).Ocupada = True
            btnBarra8.Image = picBarraOcupada.Image
            lblBarra8.Text = Barra(8).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(8).IDNota = 0
            Barra(8).Ocupada = False
            btnBarra8.Image = picBarraVacia.Image
            lblBarra8.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 9 runs the same cycle over Barra(9), btnBarra9 and lblBarra9.
    ''' </summary>
    Private Sub btnBarra9_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra9.Click
        Dim frm As frmComanda2
        If Barra(9).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 9"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            ' The caption is saved before the order form opens. If that form is cancelled, the
            ' text stays in Barra(9) while Ocupada stays False.
            Barra(9).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(9).IDNota) = False Then
                Barra(9).IDNota = 0
                Barra(9).Ocupada = False
                btnBarra9.Image = picBarraVacia.Image
                lblBarra9.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 9
        frm.Tipo = "B"
        frm.Editar = Barra(9).Ocupada
        frm.IDNota = Barra(9).IDNota
        frm.Observaciones = Barra(9).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(9).IDNota = frm.IDNota
            Barra(9).Ocupada = True
            btnBarra9.Image = picBarraOcupada.Image
            lblBarra9.Text = Barra(9).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(9).IDNota = 0
            Barra(9).Ocupada = False
            btnBarra9.Image = picBarraVacia.Image
            lblBarra9.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 10 runs the same cycle over Barra(10), btnBarra10 and lblBarra10.
    ''' </summary>
    Private Sub btnBarra10_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra10.Click
        Dim frm As frmComanda2
        If Barra(10).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 10"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(10).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(10).IDNota) = False Then
                Barra(10).IDNota = 0
                Barra(10).Ocupada = False
                btnBarra10.Image = picBarraVacia.Image
                lblBarra10.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        ' The number 10 is sent with Tipo "B", and the index in Barra, the literal and the control
        ' names must all agree.
        frm.Mesa = 10
        frm.Tipo = "B"
        frm.Editar = Barra(10).Ocupada
        frm.IDNota = Barra(10).IDNota
        frm.Observaciones = Barra(10).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(10).IDNota = frm.IDNota
            Barra(10).Ocupada = True
            btnBarra10.Image = picBarraOcupada.Image
            lblBarra10.Text = Barra(10).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(10).IDNota = 0
            Barra(10).Ocupada = False
            btnBarra10.Image = picBarraVacia.Image
            lblBarra10.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 11 runs the same cycle over Barra(11), btnBarra11 and lblBarra11.
    ''' </summary>
    Private Sub btnBarra11_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra11.Click
        Dim frm As frmComanda2
        If Barra(11).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 11"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(11).Observaciones = fTeclado.Texto
        Else
            If EstaOcupada(Barra(11).IDNota) = False Then
                Barra(11).IDNota = 0
                Barra(11).Ocupada = False
                btnBarra11.Image = picBarraVacia.Image
                lblBarra11.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 11
        frm.Tipo = "B"
        frm.Editar = Barra(11).Ocupada
        frm.IDNota = Barra(11).IDNota
        frm.Observaciones = Barra(11).Observaciones
        frm.ShowDialog()
        ' Only Ok with Libre False marks bar 11 occupied. Ok False leaves Barra(11) exactly as it
        ' was before the click.
        If frm.Ok = True And frm.Libre = False Then
            Barra(11).IDNota = frm.IDNota
            Barra(11).Ocupada = True
            btnBarra11.Image = picBarraOcupada.Image
            lblBarra11.Text = Barra(11).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(11).IDNota = 0
            Barra(11).Ocupada = False
            btnBarra11.Image = picBarraVacia.Image
            lblBarra11.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Bar position 12 has the last handler shown and follows the bar 1 cycle over Barra(12),
    ''' btnBarra12 and lblBarra12.
    ''' </summary>
    Private Sub btnBarra12_Click(sender As System.Object, e As System.EventArgs) Handles btnBarra12.Click
        Dim frm As frmComanda2
        If Barra(12).Ocupada = False Then
            Dim fTeclado As New frmTecladoComanda
            fTeclado.Texto = "Barra 12"
            fTeclado.ShowDialog()
            If fTeclado.Ok = False Then Exit Sub
            Barra(12).Observaciones = fTeclado.Texto
        Else
            ' When EstaOcupada returns False for bar 12's note, the slot, image and label are
            ' cleared together, and the click ends.
            If EstaOcupada(Barra(12).IDNota) = False Then
                Barra(12).IDNota = 0
                Barra(12).Ocupada = False
                btnBarra12.Image = picBarraVacia.Image
                lblBarra12.Text = ""
                Exit Sub
            End If
        End If
        frm = New frmComanda2
        frm.Mesa = 12
        frm.Tipo = "B"
        frm.Editar = Barra(12).Ocupada
        frm.IDNota = Barra(12).IDNota
        frm.Observaciones = Barra(12).Observaciones
        frm.ShowDialog()
        If frm.Ok = True And frm.Libre = False Then
            Barra(12).IDNota = frm.IDNota
            Barra(12).Ocupada = True
            btnBarra12.Image = picBarraOcupada.Image
            lblBarra12.Text = Barra(12).Observaciones
        ElseIf frm.Ok = True And frm.Libre = True Then
            Barra(12).IDNota = 0
            Barra(12).Ocupada = False
            btnBarra12.Image = picBarraVacia.Image
            lblBarra12.Text = ""
        End If
    End Sub
End Class

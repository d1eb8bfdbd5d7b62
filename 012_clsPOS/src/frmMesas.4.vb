' Manages table buttons 16 to 24 and bar-seat buttons 1 to 12. Each handler moves one seat through
' the same cycle of states, kept in the form's Mesas and Barra collections. A click on a free seat
' first asks for a label through frmTecladoComanda. A click on an occupied seat first asks
' EstaOcupada whether its order is still open. Then frmComanda is shown modally with the seat
' number, a type letter, an edit flag, the order id and the label, and its Ok, Libre and IDNota
' results decide whether the seat is recorded as occupied or reset to free, with the button image
' and caption label updated to match.
Imports clsConexiones.clsConexiones
Imports clsCrearTablas.clsCrearTablas
Imports clsProcedures.clsProcedures
Imports clsPOS.frmCierre
Imports clsPOS.clsMensaje

Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Table 16. Ocupada decides the path: False means a new order is started after asking for a
    ''' label, and True means the order whose id is kept in IDNota is reopened.
    ''' </summary>
    Private Sub btnM16_Click(sender As Object, e As EventArgs) Handles btnM16.Click
        If Me.Mesas(16).Ocupada = False Then
            ' A new keyboard dialog is created on every click, so no text from an earlier click
            ' carries over into it.
            Dim frm As New frmTecladoComanda

            ' Texto is both the prefilled value shown to the user and the property read back after
            ' the dialog closes.
            frm.Texto = "Mesa 16"
            frm.ShowDialog()
            ' A cancelled keyboard leaves the seat untouched and never opens the order form.
            If frm.Ok = False Then Exit Sub
            ' The label is stored before frmComanda opens. If that form is then cancelled, the
            ' table stays free but keeps this label until the next click overwrites it.
            Me.Mesas(16).Observaciones = frm.Texto
        Else
            ' EstaOcupada checks the stored order id. A False result means that order no longer
            ' counts as open, so the table is reset here instead of reopening the order. CInt
            ' throws OverflowException if IDNota does not fit in an Integer.
            If EstaOcupada(CInt(Me.Mesas(16).IDNota)) = False Then
                ' Id, flag, picture and caption are cleared together so the button always matches
                ' Mesas(16). Exit Sub then skips frmComanda, and the next click starts a new
                ' order.
                Me.Mesas(16).IDNota = 0
                Me.Mesas(16).Ocupada = False
                btnM16.Image = picVacia.Image
                lbl16.Text = ""
                Exit Sub
            End If
        End If

        ' Reached either for a free table that was just given a label, or for an occupied table
        ' whose order EstaOcupada still reports as open.
        Dim frmC As New frmComanda

        frmC.Mesa = 16
        frmC.Tipo = "M"
        ' Editar mirrors Ocupada at this moment: False for a brand-new order from the first
        ' branch, True when the existing order in IDNota is reopened.
        frmC.Editar = Mesas(16).Ocupada
        ' For a free table this passes whatever id the previous cycle left, which is 0 after any
        ' reset done in this handler.
        frmC.IDNota = Mesas(16).IDNota
        frmC.Observaciones = Me.Mesas(16).Observaciones
        ' ShowDialog blocks until frmComanda closes, so the Ok, Libre and IDNota values read below
        ' are its final values.
        frmC.ShowDialog()

        ' There are three outcomes. Ok without Libre opens or keeps the table with the id
        ' frmComanda returns, Ok with Libre frees it, and Ok False changes nothing here. The plain
        ' And evaluates both properties every time.
        If frmC.Ok = True And frmC.Libre = False Then
            ' The returned id replaces the stored one, so the id frmComanda hands back is the one
            ' EstaOcupada checks on the next click.
            Me.Mesas(16).IDNota = frmC.IDNota
            Me.Mesas(16).Ocupada = True
            btnM16.Image = picOcupada.Image
            ' The caption shows the label from the keyboard step. frmComanda received it, but it
            ' is not read back, so the caption always reflects the keyboard text.
            lbl16.Text = Me.Mesas(16).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            ' Ocupada False sends the next click through the keyboard prompt again, and IDNota 0
            ' keeps a stale id from being passed on.
            Me.Mesas(16).IDNota = 0
            Me.Mesas(16).Ocupada = False
            btnM16.Image = picVacia.Image
            lbl16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 17 repeats the table 16 cycle. If the handler is copied for another table, the index,
    ''' button, label control and default text must all be changed together.
    ''' </summary>
    Private Sub btnM17_Click(sender As Object, e As EventArgs) Handles btnM17.Click
        If Me.Mesas(17).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            ' Example: accepting the keyboard unchanged stores "Mesa 17" as the label, and after a
            ' successful order lbl17 shows that text.
            frm.Texto = "Mesa 17"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(17).Observaciones = frm.Texto
        Else
            ' Example: table 17 shows picOcupada with IDNota 42. If EstaOcupada(42) returns False,
            ' the button goes back to picVacia, lbl17 is cleared and frmComanda is never shown.
            If EstaOcupada(CInt(Me.Mesas(17).IDNota)) = False Then
                Me.Mesas(17).IDNota = 0
                Me.Mesas(17).Ocupada = False
                btnM17.Image = picVacia.Image
                lbl17.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 17
        frmC.Tipo = "M"
        frmC.Editar = Mesas(17).Ocupada
        frmC.IDNota = Mesas(17).IDNota
        frmC.Observaciones = Me.Mesas(17).Observaciones
        frmC.ShowDialog()

        ' Example: a new order on table 17 that returns Ok True, Libre False and IDNota 57 leaves
        ' Mesas(17) occupied with id 57, the picOcupada image and the stored label in lbl17.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(17).IDNota = frmC.IDNota
            Me.Mesas(17).Ocupada = True
            btnM17.Image = picOcupada.Image
            lbl17.Text = Me.Mesas(17).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(17).IDNota = 0
            Me.Mesas(17).Ocupada = False
            btnM17.Image = picVacia.Image
            lbl17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 18. An occupied table skips the keyboard, so its label can only be replaced after the
    ''' table has been freed and a new cycle begins.
    ''' </summary>
    Private Sub btnM18_Click(sender As Object, e As EventArgs) Handles btnM18.Click
        If Me.Mesas(18).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 18"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(18).Observaciones = frm.Texto
        Else
            ' Only the stored id is checked here. The table is freed locally when EstaOcupada says
            ' the order is no longer open, without asking the user.
            If EstaOcupada(CInt(Me.Mesas(18).IDNota)) = False Then
                Me.Mesas(18).IDNota = 0
                Me.Mesas(18).Ocupada = False
                btnM18.Image = picVacia.Image
                lbl18.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 18
        frmC.Tipo = "M"
        frmC.Editar = Mesas(18).Ocupada
        frmC.IDNota = Mesas(18).IDNota
        ' The label is sent to frmComanda but never read back from it, so any change made there
        ' does not reach lbl18.
        frmC.Observaciones = Me.Mesas(18).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(18).IDNota = frmC.IDNota
            Me.Mesas(18).Ocupada = True
            btnM18.Image = picOcupada.Image
            lbl18.Text = Me.Mesas(18).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(18).IDNota = 0
            Me.Mesas(18).Ocupada = False
            btnM18.Image = picVacia.Image
            lbl18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 19 follows the same state changes as the other tables, with btnM19 and lbl19 as its
    ''' display.
    ''' </summary>
    Private Sub btnM19_Click(sender As Object, e As EventArgs) Handles btnM19.Click
        If Me.Mesas(19).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 19"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(19).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Mesas(19).IDNota)) = False Then
                Me.Mesas(19).IDNota = 0
                Me.Mesas(19).Ocupada = False
                btnM19.Image = picVacia.Image
                lbl19.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 19
        ' Tipo "M" tells frmComanda that Mesa holds a dining-table number. The bar handlers pass
        ' "B" with their own numbering from 1.
        frmC.Tipo = "M"
        frmC.Editar = Mesas(19).Ocupada
        frmC.IDNota = Mesas(19).IDNota
        frmC.Observaciones = Me.Mesas(19).Observaciones
        frmC.ShowDialog()

        ' When Ok is False the table keeps its earlier state. A reopened table stays occupied with
        ' its old id, and a new table stays free.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(19).IDNota = frmC.IDNota
            Me.Mesas(19).Ocupada = True
            btnM19.Image = picOcupada.Image
            lbl19.Text = Me.Mesas(19).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(19).IDNota = 0
            Me.Mesas(19).Ocupada = False
            btnM19.Image = picVacia.Image
            lbl19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 20. Its state lives only in Mesas(20), btnM20 and lbl20, and each branch below updates
    ''' all of them together.
    ''' </summary>
    Private Sub btnM20_Click(sender As Object, e As EventArgs) Handles btnM20.Click
        If Me.Mesas(20).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 20"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(20).Observaciones = frm.Texto
        Else
            ' A table marked occupied whose order has since been closed is detected only at this
            ' point, when the table is clicked.
            If EstaOcupada(CInt(Me.Mesas(20).IDNota)) = False Then
                Me.Mesas(20).IDNota = 0
                Me.Mesas(20).Ocupada = False
                btnM20.Image = picVacia.Image
                lbl20.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 20
        frmC.Tipo = "M"
        frmC.Editar = Mesas(20).Ocupada
        frmC.IDNota = Mesas(20).IDNota
        frmC.Observaciones = Me.Mesas(20).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            ' Overwriting IDNota matters when an existing order is reopened: frmComanda may hand
            ' back a different id, and the next EstaOcupada call uses whatever it returned.
            Me.Mesas(20).IDNota = frmC.IDNota
            Me.Mesas(20).Ocupada = True
            btnM20.Image = picOcupada.Image
            lbl20.Text = Me.Mesas(20).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(20).IDNota = 0
            Me.Mesas(20).Ocupada = False
            btnM20.Image = picVacia.Image
            lbl20.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 21 uses the same cycle, indexed at 21 in Mesas.
    ''' </summary>
    Private Sub btnM21_Click(sender As Object, e As EventArgs) Handles btnM21.Click
        If Me.Mesas(21).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 21"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            ' From here on Mesas(21).Observaciones holds the new label even while Ocupada is still
            ' False.
            Me.Mesas(21).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Mesas(21).IDNota)) = False Then
                Me.Mesas(21).IDNota = 0
                Me.Mesas(21).Ocupada = False
                btnM21.Image = picVacia.Image
                lbl21.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 21
        frmC.Tipo = "M"
        frmC.Editar = Mesas(21).Ocupada
        frmC.IDNota = Mesas(21).IDNota
        frmC.Observaciones = Me.Mesas(21).Observaciones
        frmC.ShowDialog()

        ' Example: a new table 21 order cancelled in frmComanda (Ok False) leaves the table free
        ' with picVacia, while Mesas(21) still holds the typed label.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(21).IDNota = frmC.IDNota
            Me.Mesas(21).Ocupada = True
            btnM21.Image = picOcupada.Image
            lbl21.Text = Me.Mesas(21).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(21).IDNota = 0
            Me.Mesas(21).Ocupada = False
            btnM21.Image = picVacia.Image
            lbl21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 22. The flag checked first is the in-memory Ocupada value. The open-order check with
    ''' EstaOcupada runs only when that flag is True.
    ''' </summary>
    Private Sub btnM22_Click(sender As Object, e As EventArgs) Handles btnM22.Click
        If Me.Mesas(22).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 22"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(22).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Mesas(22).IDNota)) = False Then
                Me.Mesas(22).IDNota = 0
                Me.Mesas(22).Ocupada = False
                btnM22.Image = picVacia.Image
                lbl22.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 22
        frmC.Tipo = "M"
        ' Passing the flag as Editar lets frmComanda tell a reopened order from a new one for the
        ' same table number.
        frmC.Editar = Mesas(22).Ocupada
        frmC.IDNota = Mesas(22).IDNota
        frmC.Observaciones = Me.Mesas(22).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(22).IDNota = frmC.IDNota
            Me.Mesas(22).Ocupada = True
            btnM22.Image = picOcupada.Image
            lbl22.Text = Me.Mesas(22).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(22).IDNota = 0
            Me.Mesas(22).Ocupada = False
            btnM22.Image = picVacia.Image
            lbl22.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 23 uses the same cycle, with btnM23 and lbl23.
    ''' </summary>
    Private Sub btnM23_Click(sender As Object, e As EventArgs) Handles btnM23.Click
        If Me.Mesas(23).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 23"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(23).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Mesas(23).IDNota)) = False Then
                Me.Mesas(23).IDNota = 0
                Me.Mesas(23).Ocupada = False
                btnM23.Image = picVacia.Image
                lbl23.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 23
        frmC.Tipo = "M"
        frmC.Editar = Mesas(23).Ocupada
        frmC.IDNota = Mesas(23).IDNota
        frmC.Observaciones = Me.Mesas(23).Observaciones
        ' Control returns here only after frmComanda closes. Nothing on this form changes while
        ' the order is being edited.
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(23).IDNota = frmC.IDNota
            Me.Mesas(23).Ocupada = True
            btnM23.Image = picOcupada.Image
            lbl23.Text = Me.Mesas(23).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            ' Freeing sets every part of the table's state to the same values as the reset after a
            ' failed EstaOcupada check, so both paths leave an identical free table.
            Me.Mesas(23).IDNota = 0
            Me.Mesas(23).Ocupada = False
            btnM23.Image = picVacia.Image
            lbl23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Table 24 is the last table handled here, and it runs the same cycle indexed at 24.
    ''' </summary>
    Private Sub btnM24_Click(sender As Object, e As EventArgs) Handles btnM24.Click
        If Me.Mesas(24).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Mesa 24"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Mesas(24).Observaciones = frm.Texto
        Else
            ' If EstaOcupada returns True, control falls through to frmComanda with Editar True
            ' and the stored id.
            If EstaOcupada(CInt(Me.Mesas(24).IDNota)) = False Then
                Me.Mesas(24).IDNota = 0
                Me.Mesas(24).Ocupada = False
                btnM24.Image = picVacia.Image
                lbl24.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 24
        frmC.Tipo = "M"
        frmC.Editar = Mesas(24).Ocupada
        frmC.IDNota = Mesas(24).IDNota
        frmC.Observaciones = Me.Mesas(24).Observaciones
        frmC.ShowDialog()

        ' Only a confirmed result changes the table. A cancelled order form leaves image, caption,
        ' id and flag exactly as they were.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Mesas(24).IDNota = frmC.IDNota
            Me.Mesas(24).Ocupada = True
            btnM24.Image = picOcupada.Image
            lbl24.Text = Me.Mesas(24).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Mesas(24).IDNota = 0
            Me.Mesas(24).Ocupada = False
            btnM24.Image = picVacia.Image
            lbl24.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Closes this form. This handler writes none of the seat state anywhere before closing.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Bar seat 1 follows the table cycle but reads and writes Barra instead of Mesas, and it uses
    ''' the picBarraVacia and picBarraOcupada images so bar seats look different from tables.
    ''' </summary>
    Private Sub btnBarra1_Click(sender As Object, e As EventArgs) Handles btnBarra1.Click
        If Me.Barra(1).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            ' Prefills the keyboard with "Barra 1", which becomes the seat label if accepted
            ' unchanged.
            frm.Texto = "Barra 1"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(1).Observaciones = frm.Texto
        Else
            ' The order id is checked the same way as for tables. A closed order resets the bar
            ' seat to the bar's empty image.
            If EstaOcupada(CInt(Me.Barra(1).IDNota)) = False Then
                Me.Barra(1).IDNota = 0
                Me.Barra(1).Ocupada = False
                btnBarra1.Image = picBarraVacia.Image
                lblBarra1.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        ' Mesa carries the bar seat number, so for frmComanda only Tipo "B" tells Barra(1) apart
        ' from table 1.
        frmC.Mesa = 1
        frmC.Tipo = "B"
        frmC.Editar = Barra(1).Ocupada
        frmC.IDNota = Barra(1).IDNota
        frmC.Observaciones = Me.Barra(1).Observaciones
        frmC.ShowDialog()

        ' Example: Ok True, Libre False and IDNota 12 leave Barra(1) occupied with id 12,
        ' picBarraOcupada on the button and the label in lblBarra1.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(1).IDNota = frmC.IDNota
            Me.Barra(1).Ocupada = True
            btnBarra1.Image = picBarraOcupada.Image
            lblBarra1.Text = Me.Barra(1).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(1).IDNota = 0
            Me.Barra(1).Ocupada = False
            btnBarra1.Image = picBarraVacia.Image
            lblBarra1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 2 works the same way, with Barra(2), btnBarra2 and lblBarra2.
    ''' </summary>
    Private Sub btnBarra2_Click(sender As Object, e As EventArgs) Handles btnBarra2.Click
        If Me.Barra(2).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 2"
            frm.ShowDialog()
            ' Cancelling the keyboard exits before the label is stored, so Barra(2) keeps its
            ' earlier label.
            If frm.Ok = False Then Exit Sub
            Me.Barra(2).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(2).IDNota)) = False Then
                Me.Barra(2).IDNota = 0
                Me.Barra(2).Ocupada = False
                btnBarra2.Image = picBarraVacia.Image
                lblBarra2.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 2
        frmC.Tipo = "B"
        ' Editar is True only when Barra(2) was occupied and its order passed the EstaOcupada
        ' check.
        frmC.Editar = Barra(2).Ocupada
        frmC.IDNota = Barra(2).IDNota
        frmC.Observaciones = Me.Barra(2).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(2).IDNota = frmC.IDNota
            Me.Barra(2).Ocupada = True
            btnBarra2.Image = picBarraOcupada.Image
            lblBarra2.Text = Me.Barra(2).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(2).IDNota = 0
            Me.Barra(2).Ocupada = False
            btnBarra2.Image = picBarraVacia.Image
            lblBarra2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 3 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra3_Click(sender As Object, e As EventArgs) Handles btnBarra3.Click
        If Me.Barra(3).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 3"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(3).Observaciones = frm.Texto
        Else
            ' A False result from EstaOcupada frees the seat and ends the click, so the user must
            ' click again to start a new order.
            If EstaOcupada(CInt(Me.Barra(3).IDNota)) = False Then
                Me.Barra(3).IDNota = 0
                Me.Barra(3).Ocupada = False
                btnBarra3.Image = picBarraVacia.Image
                lblBarra3.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 3
        frmC.Tipo = "B"
        frmC.Editar = Barra(3).Ocupada
        frmC.IDNota = Barra(3).IDNota
        frmC.Observaciones = Me.Barra(3).Observaciones
        frmC.ShowDialog()

        ' Libre False with Ok True keeps the seat occupied. If the order was reopened, the id is
        ' replaced by whatever frmComanda returns.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(3).IDNota = frmC.IDNota
            Me.Barra(3).Ocupada = True
            btnBarra3.Image = picBarraOcupada.Image
            lblBarra3.Text = Me.Barra(3).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(3).IDNota = 0
            Me.Barra(3).Ocupada = False
            btnBarra3.Image = picBarraVacia.Image
            lblBarra3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 4 follows the same cycle, indexed at 4 in Barra.
    ''' </summary>
    Private Sub btnBarra4_Click(sender As Object, e As EventArgs) Handles btnBarra4.Click
        If Me.Barra(4).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 4"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(4).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(4).IDNota)) = False Then
                Me.Barra(4).IDNota = 0
                Me.Barra(4).Ocupada = False
                btnBarra4.Image = picBarraVacia.Image
                lblBarra4.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 4
        frmC.Tipo = "B"
        frmC.Editar = Barra(4).Ocupada
        frmC.IDNota = Barra(4).IDNota
        frmC.Observaciones = Me.Barra(4).Observaciones
        ' The modal call keeps the user from clicking another seat while this order is open.
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(4).IDNota = frmC.IDNota
            Me.Barra(4).Ocupada = True
            btnBarra4.Image = picBarraOcupada.Image
            lblBarra4.Text = Me.Barra(4).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(4).IDNota = 0
            Me.Barra(4).Ocupada = False
            btnBarra4.Image = picBarraVacia.Image
            lblBarra4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 5 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra5_Click(sender As Object, e As EventArgs) Handles btnBarra5.Click
        If Me.Barra(5).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 5"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(5).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(5).IDNota)) = False Then
                Me.Barra(5).IDNota = 0
                Me.Barra(5).Ocupada = False
                btnBarra5.Image = picBarraVacia.Image
                lblBarra5.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 5
        frmC.Tipo = "B"
        frmC.Editar = Barra(5).Ocupada
        frmC.IDNota = Barra(5).IDNota
        frmC.Observaciones = Me.Barra(5).Observaciones
        frmC.ShowDialog()

        ' Both checks test Ok again. A cancelled form satisfies neither branch, so the seat is
        ' left as it was.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(5).IDNota = frmC.IDNota
            Me.Barra(5).Ocupada = True
            btnBarra5.Image = picBarraOcupada.Image
            lblBarra5.Text = Me.Barra(5).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(5).IDNota = 0
            Me.Barra(5).Ocupada = False
            btnBarra5.Image = picBarraVacia.Image
            lblBarra5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 6 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra6_Click(sender As Object, e As EventArgs) Handles btnBarra6.Click
        If Me.Barra(6).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 6"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(6).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(6).IDNota)) = False Then
                Me.Barra(6).IDNota = 0
                Me.Barra(6).Ocupada = False
                btnBarra6.Image = picBarraVacia.Image
                lblBarra6.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 6
        frmC.Tipo = "B"
        frmC.Editar = Barra(6).Ocupada
        frmC.IDNota = Barra(6).IDNota
        ' The label sent here comes from the keyboard step of this click or of the click that
        ' opened the seat.
        frmC.Observaciones = Me.Barra(6).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(6).IDNota = frmC.IDNota
            Me.Barra(6).Ocupada = True
            btnBarra6.Image = picBarraOcupada.Image
            lblBarra6.Text = Me.Barra(6).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(6).IDNota = 0
            Me.Barra(6).Ocupada = False
            btnBarra6.Image = picBarraVacia.Image
            lblBarra6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 7 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra7_Click(sender As Object, e As EventArgs) Handles btnBarra7.Click
        If Me.Barra(7).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 7"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(7).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(7).IDNota)) = False Then
                Me.Barra(7).IDNota = 0
                Me.Barra(7).Ocupada = False
                btnBarra7.Image = picBarraVacia.Image
                lblBarra7.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 7
        frmC.Tipo = "B"
        frmC.Editar = Barra(7).Ocupada
        frmC.IDNota = Barra(7).IDNota
        frmC.Observaciones = Me.Barra(7).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(7).IDNota = frmC.IDNota
            Me.Barra(7).Ocupada = True
            btnBarra7.Image = picBarraOcupada.Image
            lblBarra7.Text = Me.Barra(7).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            ' Freeing the seat leaves any old label in Barra(7).Observaciones. Only the caption is
            ' cleared, and the next opening overwrites the label.
            Me.Barra(7).IDNota = 0
            Me.Barra(7).Ocupada = False
            btnBarra7.Image = picBarraVacia.Image
            lblBarra7.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 8 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra8_Click(sender As Object, e As EventArgs) Handles btnBarra8.Click
        If Me.Barra(8).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 8"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(8).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(8).IDNota)) = False Then
                Me.Barra(8).IDNota = 0
                Me.Barra(8).Ocupada = False
                btnBarra8.Image = picBarraVacia.Image
                lblBarra8.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        ' The seat number and type are sent together. Changing only one of them would point
        ' frmComanda at a different seat.
        frmC.Mesa = 8
        frmC.Tipo = "B"
        frmC.Editar = Barra(8).Ocupada
        frmC.IDNota = Barra(8).IDNota
        frmC.Observaciones = Me.Barra(8).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(8).IDNota = frmC.IDNota
            Me.Barra(8).Ocupada = True
            btnBarra8.Image = picBarraOcupada.Image
            lblBarra8.Text = Me.Barra(8).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(8).IDNota = 0
            Me.Barra(8).Ocupada = False
            btnBarra8.Image = picBarraVacia.Image
            lblBarra8.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 9 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra9_Click(sender As Object, e As EventArgs) Handles btnBarra9.Click
        If Me.Barra(9).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 9"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(9).Observaciones = frm.Texto
        Else
            ' Example: Barra(9) is occupied with IDNota 30 and EstaOcupada(30) is False, so the
            ' seat shows picBarraVacia with an empty caption and frmComanda is skipped.
            If EstaOcupada(CInt(Me.Barra(9).IDNota)) = False Then
                Me.Barra(9).IDNota = 0
                Me.Barra(9).Ocupada = False
                btnBarra9.Image = picBarraVacia.Image
                lblBarra9.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 9
        frmC.Tipo = "B"
        frmC.Editar = Barra(9).Ocupada
        frmC.IDNota = Barra(9).IDNota
        frmC.Observaciones = Me.Barra(9).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(9).IDNota = frmC.IDNota
            Me.Barra(9).Ocupada = True
            btnBarra9.Image = picBarraOcupada.Image
            lblBarra9.Text = Me.Barra(9).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(9).IDNota = 0
            Me.Barra(9).Ocupada = False
            btnBarra9.Image = picBarraVacia.Image
            lblBarra9.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 10 follows the same cycle. Its default text "Barra 10" has two digits, and the
    ''' keyboard text is stored without change.
    ''' </summary>
    Private Sub btnBarra10_Click(sender As Object, e As EventArgs) Handles btnBarra10.Click
        If Me.Barra(10).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 10"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(10).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(10).IDNota)) = False Then
                Me.Barra(10).IDNota = 0
                Me.Barra(10).Ocupada = False
                btnBarra10.Image = picBarraVacia.Image
                lblBarra10.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 10
        frmC.Tipo = "B"
        frmC.Editar = Barra(10).Ocupada
        frmC.IDNota = Barra(10).IDNota
        frmC.Observaciones = Me.Barra(10).Observaciones
        frmC.ShowDialog()

        ' Only this branch sets Ocupada True, so a seat becomes occupied only after frmComanda
        ' confirms without freeing it.
        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(10).IDNota = frmC.IDNota
            Me.Barra(10).Ocupada = True
            btnBarra10.Image = picBarraOcupada.Image
            lblBarra10.Text = Me.Barra(10).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(10).IDNota = 0
            Me.Barra(10).Ocupada = False
            btnBarra10.Image = picBarraVacia.Image
            lblBarra10.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 11 follows the same cycle.
    ''' </summary>
    Private Sub btnBarra11_Click(sender As Object, e As EventArgs) Handles btnBarra11.Click
        If Me.Barra(11).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 11"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(11).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(11).IDNota)) = False Then
                Me.Barra(11).IDNota = 0
                Me.Barra(11).Ocupada = False
                btnBarra11.Image = picBarraVacia.Image
                lblBarra11.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 11
        frmC.Tipo = "B"
        frmC.Editar = Barra(11).Ocupada
        ' On a new seat this passes whatever IDNota the last reset left, which is 0 after any
        ' reset in this handler.
        frmC.IDNota = Barra(11).IDNota
        frmC.Observaciones = Me.Barra(11).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(11).IDNota = frmC.IDNota
            Me.Barra(11).Ocupada = True
            btnBarra11.Image = picBarraOcupada.Image
            lblBarra11.Text = Me.Barra(11).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            Me.Barra(11).IDNota = 0
            Me.Barra(11).Ocupada = False
            btnBarra11.Image = picBarraVacia.Image
            lblBarra11.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Bar seat 12 is the last bar seat handled here, and it follows the same cycle indexed at 12.
    ''' </summary>
    Private Sub btnBarra12_Click(sender As Object, e As EventArgs) Handles btnBarra12.Click
        If Me.Barra(12).Ocupada = False Then
            Dim frm As New frmTecladoComanda

            frm.Texto = "Barra 12"
            frm.ShowDialog()
            If frm.Ok = False Then Exit Sub
            Me.Barra(12).Observaciones = frm.Texto
        Else
            If EstaOcupada(CInt(Me.Barra(12).IDNota)) = False Then
                Me.Barra(12).IDNota = 0
                Me.Barra(12).Ocupada = False
                btnBarra12.Image = picBarraVacia.Image
                lblBarra12.Text = ""
                Exit Sub
            End If
        End If

        Dim frmC As New frmComanda

        frmC.Mesa = 12
        frmC.Tipo = "B"
        frmC.Editar = Barra(12).Ocupada
        frmC.IDNota = Barra(12).IDNota
        frmC.Observaciones = Me.Barra(12).Observaciones
        frmC.ShowDialog()

        If frmC.Ok = True And frmC.Libre = False Then
            Me.Barra(12).IDNota = frmC.IDNota
            Me.Barra(12).Ocupada = True
            btnBarra12.Image = picBarraOcupada.Image
            lblBarra12.Text = Me.Barra(12).Observaciones
        ElseIf frmC.Ok = True And frmC.Libre = True Then
            ' Resetting here matches the EstaOcupada reset above, so every path that frees
            ' Barra(12) leaves id 0, flag False, the empty image and an empty caption.
            Me.Barra(12).IDNota = 0
            Me.Barra(12).Ocupada = False
            btnBarra12.Image = picBarraVacia.Image
            lblBarra12.Text = ""
        End If
    End Sub

End Class

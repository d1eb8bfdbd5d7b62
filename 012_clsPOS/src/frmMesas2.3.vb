' Keeps the floor-plan form's table and bar buttons in step with the open orders stored in the
' CABEZAS table. RefrescaMesa loads every row with STATUS 'M' into the shared Mesas array, indexed
' by the row's SUCURSAL value, and paints each one through OcuparMesa. OcuparBarra does the same
' painting for bar seats. Each table button handler works in one order: it asks for a label on a
' free table, or confirms through EstaOcupada that an occupied table's order is still open. It
' then opens frmComanda2 modally and uses the form's Ok and Libre flags to mark the table occupied
' or empty. A Mesas entry, its button image and its label text are always changed together here,
' and any new handler should keep them in step the same way.
Imports System.Data.SqlClient

Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only marks tables as occupied from the database and never clears one. An entry whose order
    ''' was closed elsewhere keeps its old state here until its click handler finds the order gone
    ''' and resets it.
    ''' </summary>
    Private Sub RefrescaMesa()
        Dim cnn As SqlConnection

        Dim clsC As New clsConexiones.clsConexiones
        clsC.Conexion(cnn)
        Dim rGen As DataRow
        Dim dt As New DataTable
        'Ocupadas
        dt = clsC.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M'", cnn)
        ' The connection is closed right after the single read, so the loop below works only on
        ' the in-memory DataTable.
        cnn.Close()
        ' SUCURSAL serves as the table number. For example, a row with SUCURSAL 5 and ID 120 sets
        ' Mesas(5).IDNota to 120, stores its observations, and paints btnM5 and lbl5 through
        ' OcuparMesa.
        For Each rGen In dt.Rows
            Mesas(rGen("SUCURSAL")).IDNota = rGen("ID")
            Mesas(rGen("SUCURSAL")).Ocupada = True
            Mesas(rGen("SUCURSAL")).Observaciones = rGen("OBSERVACIONES")
            ' OcuparMesa paints only numbers 1 to 24. A row with any other SUCURSAL still updates
            ' its Mesas entry above but changes no control.
            OcuparMesa(rGen("SUCURSAL"), rGen("OBSERVACIONES"))
        Next
    End Sub

    ''' <summary>
    ''' Paints table Mesa as occupied: its button takes the picOcupada image and its label shows
    ''' Observaciones. It does not touch Mesas, so callers must set the array entry themselves.
    ''' Numbers outside 1 to 24 match no Case and do nothing.
    ''' </summary>
    Public Sub OcuparMesa(ByVal Mesa As Integer, ByVal Observaciones As String)
        Select Case Mesa
            Case 1
                btnM1.Image = picOcupada.Image
                lbl1.Text = Observaciones
            Case 2
                btnM2.Image = picOcupada.Image
                lbl2.Text = Observaciones
            Case 3
                btnM3.Image = picOcupada.Image
                lbl3.Text = Observaciones
            Case 4
                btnM4.Image = picOcupada.Image
                lbl4.Text = Observaciones
            Case 5
                btnM5.Image = picOcupada.Image
                lbl5.Text = Observaciones
            Case 6
                btnM6.Image = picOcupada.Image
                lbl6.Text = Observaciones
            Case 7
                btnM7.Image = picOcupada.Image
                lbl7.Text = Observaciones
            Case 8
                btnM8.Image = picOcupada.Image
                lbl8.Text = Observaciones
            Case 9
                btnM9.Image = picOcupada.Image
                lbl9.Text = Observaciones
            Case 10
                btnM10.Image = picOcupada.Image
                lbl10.Text = Observaciones
            Case 11
                btnM11.Image = picOcupada.Image
                lbl11.Text = Observaciones
            Case 12
                btnM12.Image = picOcupada.Image
                lbl12.Text = Observaciones
            Case 13
                btnM13.Image = picOcupada.Image
                lbl13.Text = Observaciones
            Case 14
                btnM14.Image = picOcupada.Image
                lbl14.Text = Observaciones
            Case 15
                btnM15.Image = picOcupada.Image
                lbl15.Text = Observaciones
            Case 16
                btnM16.Image = picOcupada.Image
                lbl16.Text = Observaciones
            Case 17
                btnM17.Image = picOcupada.Image
                lbl17.Text = Observaciones
            Case 18
                btnM18.Image = picOcupada.Image
                lbl18.Text = Observaciones
            Case 19
                btnM19.Image = picOcupada.Image
                lbl19.Text = Observaciones
            Case 20
                btnM20.Image = picOcupada.Image
                lbl20.Text = Observaciones
            Case 21
                btnM21.Image = picOcupada.Image
                lbl21.Text = Observaciones
            Case 22
                btnM22.Image = picOcupada.Image
                lbl22.Text = Observaciones
            Case 23
                btnM23.Image = picOcupada.Image
                lbl23.Text = Observaciones
            Case 24
                btnM24.Image = picOcupada.Image
                lbl24.Text = Observaciones
        End Select

    End Sub
    ''' <summary>
    ''' Bar counterpart of OcuparMesa. It maps 1 to 24 onto btnBarraN and lblBarraN using
    ''' picBarraOcupada. Like OcuparMesa, it ignores other numbers and leaves Mesas untouched.
    ''' </summary>
    Public Sub OcuparBarra(ByVal Barra As Integer, ByVal Observaciones As String)
        Select Case Barra
            Case 1
                btnBarra1.Image = picBarraOcupada.Image
                lblBarra1.Text = Observaciones
            Case 2
                btnBarra2.Image = picBarraOcupada.Image
                lblBarra2.Text = Observaciones
            Case 3
                btnBarra3.Image = picBarraOcupada.Image
                lblBarra3.Text = Observaciones
            Case 4
                btnBarra4.Image = picBarraOcupada.Image
                lblBarra4.Text = Observaciones
            Case 5
                btnBarra5.Image = picBarraOcupada.Image
                lblBarra5.Text = Observaciones
            Case 6
                btnBarra6.Image = picBarraOcupada.Image
                lblBarra6.Text = Observaciones
            Case 7
                btnBarra7.Image = picBarraOcupada.Image
                lblBarra7.Text = Observaciones
            Case 8
                btnBarra8.Image = picBarraOcupada.Image
                lblBarra8.Text = Observaciones
            Case 9
                btnBarra9.Image = picBarraOcupada.Image
                lblBarra9.Text = Observaciones
            Case 10
                btnBarra10.Image = picBarraOcupada.Image
                lblBarra10.Text = Observaciones
            Case 11
                btnBarra11.Image = picBarraOcupada.Image
                lblBarra11.Text = Observaciones
            Case 12
                btnBarra12.Image = picBarraOcupada.Image
                lblBarra12.Text = Observaciones
            Case 13
                btnBarra13.Image = picBarraOcupada.Image
                lblBarra13.Text = Observaciones
            Case 14
                btnBarra14.Image = picBarraOcupada.Image
                lblBarra14.Text = Observaciones
            Case 15
                btnBarra15.Image = picBarraOcupada.Image
                lblBarra15.Text = Observaciones
            Case 16
                btnBarra16.Image = picBarraOcupada.Image
                lblBarra16.Text = Observaciones
            Case 17
                btnBarra17.Image = picBarraOcupada.Image
                lblBarra17.Text = Observaciones
            Case 18
                btnBarra18.Image = picBarraOcupada.Image
                lblBarra18.Text = Observaciones
            Case 19
                btnBarra19.Image = picBarraOcupada.Image
                lblBarra19.Text = Observaciones
            Case 20
                btnBarra20.Image = picBarraOcupada.Image
                lblBarra20.Text = Observaciones
            Case 21
                btnBarra21.Image = picBarraOcupada.Image
                lblBarra21.Text = Observaciones
            Case 22
                btnBarra22.Image = picBarraOcupada.Image
                lblBarra22.Text = Observaciones
            Case 23
                btnBarra23.Image = picBarraOcupada.Image
                lblBarra23.Text = Observaciones
            Case 24
                btnBarra24.Image = picBarraOcupada.Image
                lblBarra24.Text = Observaciones
        End Select

    End Sub
    ''' <summary>
    ''' Writes False under section POS, key ABIERTO, in Conf.ini in the application folder, so the
    ''' stored flag says the POS is no longer open. It runs on every close of this form, whatever
    ''' the reason.
    ''' </summary>
    Private Sub frmMesas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)

    End Sub
    ''' <summary>
    ''' Click flow for table 1. The handlers that follow repeat it with only the index, controls and
    ''' default text changed. A free table first needs a label, an occupied one must still have an
    ''' open order in the database, and only then does the order form open.
    ''' </summary>
    Private Sub btnM1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM1.Click
        If Mesas(1).Ocupada = False Then

            ' The keypad opens prefilled with "Mesa 1", so accepting it unchanged labels the table
            ' with that text.
            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 1"
            frmTecla.ShowDialog()

            ' Cancelling the keypad leaves Mesas and the controls untouched and opens no order
            ' form.
            If frmTecla.Ok = False Then
                Exit Sub
            Else
                ' The label is stored before the order form opens. It stays in Mesas(1) even if
                ' that form is later cancelled, and in that case the table stays free.
                Mesas(1).Observaciones = frmTecla.Texto
            End If
        Else
            ' For an occupied table the database is checked first. If the order is no longer open,
            ' the entry, image and label are reset here and the order form is skipped entirely.
            If EstaOcupada(Mesas(1).IDNota) = False Then
                Mesas(1).IDNota = 0
                Mesas(1).Ocupada = False
                btnM1.Image = picVacia.Image
                lbl1.Text = ""
                Exit Sub
            End If

        End If

        ' The order form receives the table number, type "M", and Editar equal to the occupancy
        ' flag. A free table therefore starts a new order with whatever IDNota the entry holds (0
        ' after any reset here), and an occupied table edits its stored order.
        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 1
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(1).Ocupada
        fComanda.IDNota = Mesas(1).IDNota
        fComanda.Observaciones = Mesas(1).Observaciones
        fComanda.ShowDialog()

        ' Ok with Libre False means the order was kept. The IDNota returned by the form, which is
        ' new for a fresh order, is saved, and the table is painted occupied with its stored
        ' label.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(1).IDNota = fComanda.IDNota
            Mesas(1).Ocupada = True
            btnM1.Image = picOcupada.Image
            lbl1.Text = Mesas(1).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            ' Ok with Libre True means the order freed the table: the ID goes back to 0, the image
            ' is set empty and the label is blanked. If Ok is False, neither branch runs and the
            ' table keeps the state it had before the dialog.
            Mesas(1).IDNota = 0
            Mesas(1).Ocupada = False
            btnM1.Image = picVacia.Image
            lbl1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same flow as table 1, bound to Mesas(2), btnM2 and lbl2, with "Mesa 2" as the keypad
    ''' default.
    ''' </summary>
    Private Sub btnM2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM2.Click
        If Mesas(2).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 2"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(2).Observaciones = frmTecla.Texto
            End If
        Else
            ' Mesas(2).Ocupada is only a local flag. EstaOcupada settles whether the order is
            ' still open before anything is edited.
            If EstaOcupada(Mesas(2).IDNota) = False Then
                Mesas(2).IDNota = 0
                Mesas(2).Ocupada = False
                btnM2.Image = picVacia.Image
                lbl2.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 2
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(2).Ocupada
        fComanda.IDNota = Mesas(2).IDNota
        fComanda.Observaciones = Mesas(2).Observaciones
        fComanda.ShowDialog()

        ' And evaluates both flags here. The two branches together cover only Ok True, so a
        ' cancelled order form changes nothing.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(2).IDNota = fComanda.IDNota
            Mesas(2).Ocupada = True
            btnM2.Image = picOcupada.Image
            lbl2.Text = Mesas(2).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(2).IDNota = 0
            Mesas(2).Ocupada = False
            btnM2.Image = picVacia.Image
            lbl2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 3 version of the flow, writing only to Mesas(3), btnM3 and lbl3.
    ''' </summary>
    Private Sub btnM3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM3.Click
        If Mesas(3).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 3"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(3).Observaciones = frmTecla.Texto
            End If
        Else
            ' Worked case: Mesas(3).IDNota is 57, but no CABEZAS row with ID 57 has STATUS 'M'.
            ' EstaOcupada shows its message and returns False, and this block sets the entry back
            ' to 0 and the button to picVacia.
            If EstaOcupada(Mesas(3).IDNota) = False Then
                Mesas(3).IDNota = 0
                Mesas(3).Ocupada = False
                btnM3.Image = picVacia.Image
                lbl3.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 3
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(3).Ocupada
        fComanda.IDNota = Mesas(3).IDNota
        fComanda.Observaciones = Mesas(3).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            ' fComanda.IDNota is read after ShowDialog returns, so whatever ID the order form ends
            ' with becomes the one EstaOcupada checks on the next click.
            Mesas(3).IDNota = fComanda.IDNota
            Mesas(3).Ocupada = True
            btnM3.Image = picOcupada.Image
            lbl3.Text = Mesas(3).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(3).IDNota = 0
            Mesas(3).Ocupada = False
            btnM3.Image = picVacia.Image
            lbl3.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 4 version of the flow. The label typed on the keypad reaches the order form through
    ''' Observaciones.
    ''' </summary>
    Private Sub btnM4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM4.Click
        If Mesas(4).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 4"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(4).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(4).IDNota) = False Then
                Mesas(4).IDNota = 0
                Mesas(4).Ocupada = False
                btnM4.Image = picVacia.Image
                lbl4.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 4
        fComanda.Tipo = "M"
        ' For a table freshly labelled on the keypad, Editar is False here, because Ocupada only
        ' turns True after the order form returns Ok.
        fComanda.Editar = Mesas(4).Ocupada
        fComanda.IDNota = Mesas(4).IDNota
        fComanda.Observaciones = Mesas(4).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(4).IDNota = fComanda.IDNota
            Mesas(4).Ocupada = True
            btnM4.Image = picOcupada.Image
            lbl4.Text = Mesas(4).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(4).IDNota = 0
            Mesas(4).Ocupada = False
            btnM4.Image = picVacia.Image
            lbl4.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 5 version of the flow, using Mesas(5), btnM5 and lbl5.
    ''' </summary>
    Private Sub btnM5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM5.Click
        If Mesas(5).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 5"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(5).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(5).IDNota) = False Then
                Mesas(5).IDNota = 0
                Mesas(5).Ocupada = False
                btnM5.Image = picVacia.Image
                lbl5.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 5
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(5).Ocupada
        fComanda.IDNota = Mesas(5).IDNota
        fComanda.Observaciones = Mesas(5).Observaciones
        fComanda.ShowDialog()

        ' A table that was already occupied and is kept goes through the same assignments again.
        ' Its label shows the Observaciones stored in Mesas(5), not any text from the order form.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(5).IDNota = fComanda.IDNota
            Mesas(5).Ocupada = True
            btnM5.Image = picOcupada.Image
            lbl5.Text = Mesas(5).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(5).IDNota = 0
            Mesas(5).Ocupada = False
            btnM5.Image = picVacia.Image
            lbl5.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 6 version of the flow, with "Mesa 6" as the keypad default.
    ''' </summary>
    Private Sub btnM6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM6.Click
        If Mesas(6).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 6"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(6).Observaciones = frmTecla.Texto
            End If
        Else
            ' When the check fails, the handler exits without opening the order form, so the user
            ' has to click again to start a new order on the now free table.
            If EstaOcupada(Mesas(6).IDNota) = False Then
                Mesas(6).IDNota = 0
                Mesas(6).Ocupada = False
                btnM6.Image = picVacia.Image
                lbl6.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 6
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(6).Ocupada
        fComanda.IDNota = Mesas(6).IDNota
        fComanda.Observaciones = Mesas(6).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(6).IDNota = fComanda.IDNota
            Mesas(6).Ocupada = True
            btnM6.Image = picOcupada.Image
            lbl6.Text = Mesas(6).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(6).IDNota = 0
            Mesas(6).Ocupada = False
            btnM6.Image = picVacia.Image
            lbl6.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 7 version of the flow, bound to Mesas(7), btnM7 and lbl7.
    ''' </summary>
    Private Sub btnM7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM7.Click
        If Mesas(7).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 7"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(7).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(7).IDNota) = False Then
                Mesas(7).IDNota = 0
                Mesas(7).Ocupada = False
                btnM7.Image = picVacia.Image
                lbl7.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 7
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(7).Ocupada
        fComanda.IDNota = Mesas(7).IDNota
        fComanda.Observaciones = Mesas(7).Observaciones
        fComanda.ShowDialog()

        ' Worked case: a new order that frmComanda2 returns with Ok True, Libre False and IDNota
        ' 88 leaves Mesas(7) with IDNota 88 and Ocupada True, and btnM7 painted with picOcupada.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(7).IDNota = fComanda.IDNota
            Mesas(7).Ocupada = True
            btnM7.Image = picOcupada.Image
            lbl7.Text = Mesas(7).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(7).IDNota = 0
            Mesas(7).Ocupada = False
            btnM7.Image = picVacia.Image
            lbl7.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 8 version of the flow, using the same three outcomes: keypad cancelled, order no
    ''' longer open, or the order form's result applied.
    ''' </summary>
    Private Sub btnM8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM8.Click
        If Mesas(8).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 8"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(8).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(8).IDNota) = False Then
                Mesas(8).IDNota = 0
                Mesas(8).Ocupada = False
                btnM8.Image = picVacia.Image
                lbl8.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 8
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(8).Ocupada
        fComanda.IDNota = Mesas(8).IDNota
        fComanda.Observaciones = Mesas(8).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(8).IDNota = fComanda.IDNota
            Mesas(8).Ocupada = True
            btnM8.Image = picOcupada.Image
            lbl8.Text = Mesas(8).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(8).IDNota = 0
            Mesas(8).Ocupada = False
            btnM8.Image = picVacia.Image
            lbl8.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 9 version of the flow, writing only to Mesas(9), btnM9 and lbl9.
    ''' </summary>
    Private Sub btnM9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM9.Click
        If Mesas(9).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 9"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(9).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(9).IDNota) = False Then
                Mesas(9).IDNota = 0
                Mesas(9).Ocupada = False
                btnM9.Image = picVacia.Image
                lbl9.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 9
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(9).Ocupada
        fComanda.IDNota = Mesas(9).IDNota
        fComanda.Observaciones = Mesas(9).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(9).IDNota = fComanda.IDNota
            Mesas(9).Ocupada = True
            btnM9.Image = picOcupada.Image
            lbl9.Text = Mesas(9).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            ' Resetting IDNota to 0 here means a later click on this table starts from the
            ' free-table path and asks for a new label.
            Mesas(9).IDNota = 0
            Mesas(9).Ocupada = False
            btnM9.Image = picVacia.Image
            lbl9.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 10 version of the flow. Its keypad default "Mesa 10" is the text stored if the user
    ''' accepts without typing.
    ''' </summary>
    Private Sub btnM10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM10.Click
        If Mesas(10).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 10"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(10).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(10).IDNota) = False Then
                Mesas(10).IDNota = 0
                Mesas(10).Ocupada = False
                btnM10.Image = picVacia.Image
                lbl10.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 10
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(10).Ocupada
        fComanda.IDNota = Mesas(10).IDNota
        fComanda.Observaciones = Mesas(10).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(10).IDNota = fComanda.IDNota
            Mesas(10).Ocupada = True
            btnM10.Image = picOcupada.Image
            lbl10.Text = Mesas(10).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(10).IDNota = 0
            Mesas(10).Ocupada = False
            btnM10.Image = picVacia.Image
            lbl10.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when a CABEZAS row with this ID exists with STATUS 'M'. Only the row
    ''' count matters, and the FOLIO value is never read.
    ''' </summary>
    Private Function EstaOcupada(ByVal IDNota As Integer) As Boolean
        Dim cnn As SqlConnection
        Dim dtLibre As DataTable

        ' Starts as True, so any row count above zero, including several rows with the same ID,
        ' counts as still occupied.
        Dim Respuesta As Boolean = True
        ' A fresh connection per call lets every handler run this check on its own, independent of
        ' the one used by RefrescaMesa.
        cnn = New SqlConnection
        Dim clsC As New clsConexiones.clsConexiones
        clsC.Conexion(cnn)

        dtLibre = New DataTable
        Dim strSQL As String

        ' IDNota is appended as a number, so an IDNota of 57 gives the query SELECT FOLIO FROM
        ' CABEZAS WHERE STATUS='M' AND ID=57.
        strSQL = "SELECT FOLIO FROM CABEZAS WHERE STATUS='M' AND ID=" & IDNota

        dtLibre = clsC.LeerSQL(strSQL, cnn)
        ' The connection is closed before the result is examined, so the message and StatusMesas
        ' below run with no connection held by this method.
        cnn.Close()

        ' No open row means the order is closed or gone. The user is told, StatusMesas runs, and the False result
        ' lets the caller reset its own button and Mesas entry. The caller must still do that
        ' reset itself.
        If dtLibre.Rows.Count = 0 Then
            Mensaje.Mensaje("La mesa/barra ya se encuentra libre", "", True, False, True)
            StatusMesas()
            Respuesta = False
        End If

        Return Respuesta

    End Function
    ''' <summary>
    ''' Table 11 version of the flow, bound to Mesas(11), btnM11 and lbl11.
    ''' </summary>
    Private Sub btnM11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM11.Click
        If Mesas(11).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 11"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(11).Observaciones = frmTecla.Texto
            End If
        Else
            ' The check queries the database on every click of an occupied table. A row closed
            ' from another screen is therefore noticed here, even if RefrescaMesa has not run
            ' since.
            If EstaOcupada(Mesas(11).IDNota) = False Then
                Mesas(11).IDNota = 0
                Mesas(11).Ocupada = False
                btnM11.Image = picVacia.Image
                lbl11.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 11
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(11).Ocupada
        fComanda.IDNota = Mesas(11).IDNota
        fComanda.Observaciones = Mesas(11).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(11).IDNota = fComanda.IDNota
            Mesas(11).Ocupada = True
            btnM11.Image = picOcupada.Image
            lbl11.Text = Mesas(11).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(11).IDNota = 0
            Mesas(11).Ocupada = False
            btnM11.Image = picVacia.Image
            lbl11.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Table 12 version of the flow, with "Mesa 12" as the keypad default.
    ''' </summary>
    Private Sub btnM12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM12.Click
        If Mesas(12).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 12"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(12).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(12).IDNota) = False Then
                Mesas(12).IDNota = 0
                Mesas(12).Ocupada = False
                btnM12.Image = picVacia.Image
                lbl12.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 12
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(12).Ocupada
        fComanda.IDNota = Mesas(12).IDNota
        fComanda.Observaciones = Mesas(12).Observaciones
        fComanda.ShowDialog()

        ' Only this branch sets Ocupada to True for table 12, and only after the order form has
        ' returned Ok with Libre False.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(12).IDNota = fComanda.IDNota
            Mesas(12).Ocupada = True
            btnM12.Image = picOcupada.Image
            lbl12.Text = Mesas(12).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(12).IDNota = 0
            Mesas(12).Ocupada = False
            btnM12.Image = picVacia.Image
            lbl12.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 13 version of the flow, using Mesas(13), btnM13 and lbl13.
    ''' </summary>
    Private Sub btnM13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM13.Click
        If Mesas(13).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 13"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                ' The keypad text replaces any earlier label for table 13 that is still held in
                ' Mesas(13).Observaciones.
                Mesas(13).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(13).IDNota) = False Then
                Mesas(13).IDNota = 0
                Mesas(13).Ocupada = False
                btnM13.Image = picVacia.Image
                lbl13.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 13
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(13).Ocupada
        fComanda.IDNota = Mesas(13).IDNota
        fComanda.Observaciones = Mesas(13).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(13).IDNota = fComanda.IDNota
            Mesas(13).Ocupada = True
            btnM13.Image = picOcupada.Image
            lbl13.Text = Mesas(13).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(13).IDNota = 0
            Mesas(13).Ocupada = False
            btnM13.Image = picVacia.Image
            lbl13.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 14 version of the flow, writing only to its own Mesas entry and controls.
    ''' </summary>
    Private Sub btnM14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM14.Click
        If Mesas(14).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 14"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(14).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(14).IDNota) = False Then
                Mesas(14).IDNota = 0
                Mesas(14).Ocupada = False
                btnM14.Image = picVacia.Image
                lbl14.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 14
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(14).Ocupada
        fComanda.IDNota = Mesas(14).IDNota
        fComanda.Observaciones = Mesas(14).Observaciones
        fComanda.ShowDialog()

        ' The stored label is shown again after the order form closes, so lbl14 matches
        ' Mesas(14).Observaciones whenever the table is occupied.
        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(14).IDNota = fComanda.IDNota
            Mesas(14).Ocupada = True
            btnM14.Image = picOcupada.Image
            lbl14.Text = Mesas(14).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            Mesas(14).IDNota = 0
            Mesas(14).Ocupada = False
            btnM14.Image = picVacia.Image
            lbl14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Table 15 version of the flow, bound to Mesas(15), btnM15 and lbl15.
    ''' </summary>
    Private Sub btnM15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnM15.Click
        If Mesas(15).Ocupada = False Then

            Dim frmTecla As frmTecladoComanda = New frmTecladoComanda
            frmTecla.Texto = "Mesa 15"
            frmTecla.ShowDialog()

            If frmTecla.Ok = False Then
                Exit Sub
            Else
                Mesas(15).Observaciones = frmTecla.Texto
            End If
        Else
            If EstaOcupada(Mesas(15).IDNota) = False Then
                Mesas(15).IDNota = 0
                Mesas(15).Ocupada = False
                btnM15.Image = picVacia.Image
                lbl15.Text = ""
                Exit Sub
            End If

        End If

        Dim fComanda As frmComanda2 = New frmComanda2
        fComanda.Mesa = 15
        fComanda.Tipo = "M"
        fComanda.Editar = Mesas(15).Ocupada
        fComanda.IDNota = Mesas(15).IDNota
        fComanda.Observaciones = Mesas(15).Observaciones
        fComanda.ShowDialog()

        If fComanda.Ok = True And fComanda.Libre = False Then
            Mesas(15).IDNota = fComanda.IDNota
            Mesas(15).Ocupada = True
            btnM15.Image = picOcupada.Image
            lbl15.Text = Mesas(15).Observaciones
        ElseIf fComanda.Ok = True And fComanda.Libre = True Then
            ' Freeing table 15 clears the ID, image and label, but Observaciones keeps its old
            ' text until the next keypad entry replaces it.
            Mesas(15).IDNota = 0
            Mesas(15).Ocupada = False
            btnM15.Image = picVacia.Image
            lbl15.Text = ""
        End If

    End Sub
End Class

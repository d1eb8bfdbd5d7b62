' Shows whether each numbered restaurant table has an open order and lets staff open or edit that
' order. Each table's state lives in a Mesas entry indexed by table number, holding IDNota,
' Ocupada and Observaciones. The table's button image and label must be kept in step with that
' entry, because click handlers choose their path from Mesas(n).Ocupada alone. RefrescaMesa loads
' open orders (CABEZAS rows with STATUS 'M') and paints them through OcuparMesa; OcuparBarra does
' the same for bar buttons with a separate image. A table click either asks for a label on a free
' table or rechecks an occupied one with EstaOcupada, then runs frmComanda and copies its outcome
' back into Mesas and the button.
Imports System.Windows.Forms
Imports clsConexiones
Imports clsAccesos
Imports System.Data.SqlClient
Imports System.Data
Imports System.Linq
Imports clsPOS.modPOS

Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds table occupancy from the database: every CABEZAS row still in STATUS 'M' marks the
    ''' table numbered by its SUCURSAL column as taken. It only ever sets tables to occupied; a
    ''' table whose order is no longer in the result keeps whatever state Mesas and its button
    ''' already had.
    ''' </summary>
    Private Sub RefrescaMesa()
        Dim C As New clsConexiones.clsConexiones
        Dim Cn As SqlConnection
        ' C.Conexion fills Cn, and C.LeerSQL runs the query on that connection; Cn must be closed
        ' here because nothing else in this method closes it.
        C.Conexion(Cn)
        Dim Dt As New DataTable
        Dt = C.LeerSQL("SELECT ID, SUCURSAL, OBSERVACIONES FROM CABEZAS WHERE STATUS='M'", Cn)
        ' The DataTable keeps the rows after the connection closes, so the loop below needs no
        ' open connection.
        Cn.Close()
        ' SUCURSAL is used directly as the table index. Example: a row with ID 57, SUCURSAL 3 and
        ' OBSERVACIONES "Terraza" sets Mesas(3).IDNota to 57 and Ocupada to True, gives btnM3 the
        ' occupied image and puts "Terraza" in lbl3.
        For Each Dw As DataRow In Dt.Rows
            Mesas(Dw!SUCURSAL).IDNota = Dw!ID
            Mesas(Dw!SUCURSAL).Ocupada = True
            Mesas(Dw!SUCURSAL).Observaciones = Dw!OBSERVACIONES
            ' Paints the button after the Mesas entry is set, so the screen and the in-memory
            ' state agree for this table.
            OcuparMesa(Dw!SUCURSAL, Dw!OBSERVACIONES)
        Next

    End Sub
    ''' <summary>
    ''' Paints one table as occupied: swaps its button image for picOcupada's image and shows
    ''' Observaciones in its label. It changes only controls, never Mesas, so callers must update
    ''' the Mesas entry themselves.
    ''' </summary>
    Public Sub OcuparMesa(Mesa As Integer, Observaciones As String)
        ' Only table numbers 1 to 24 have a case; any other value matches nothing and the call
        ' changes nothing on screen.
        Select Case Mesa
            Case 1
                Me.btnM1.Image = picOcupada.Image
                lbl1.Text = Observaciones
            Case 2
                Me.btnM2.Image = picOcupada.Image
                lbl2.Text = Observaciones
            Case 3
                Me.btnM3.Image = picOcupada.Image
                lbl3.Text = Observaciones
            Case 4
                Me.btnM4.Image = picOcupada.Image
                lbl4.Text = Observaciones
            Case 5
                Me.btnM5.Image = picOcupada.Image
                lbl5.Text = Observaciones
            Case 6
                Me.btnM6.Image = picOcupada.Image
                lbl6.Text = Observaciones
            Case 7
                Me.btnM7.Image = picOcupada.Image
                lbl7.Text = Observaciones
            Case 8
                Me.btnM8.Image = picOcupada.Image
                lbl8.Text = Observaciones
            Case 9
                Me.btnM9.Image = picOcupada.Image
                lbl9.Text = Observaciones
            Case 10
                Me.btnM10.Image = picOcupada.Image
                lbl10.Text = Observaciones
            Case 11
                Me.btnM11.Image = picOcupada.Image
                lbl11.Text = Observaciones
            Case 12
                Me.btnM12.Image = picOcupada.Image
                lbl12.Text = Observaciones
            Case 13
                Me.btnM13.Image = picOcupada.Image
                lbl13.Text = Observaciones
            Case 14
                Me.btnM14.Image = picOcupada.Image
                lbl14.Text = Observaciones
            Case 15
                Me.btnM15.Image = picOcupada.Image
                lbl15.Text = Observaciones
            Case 16
                Me.btnM16.Image = picOcupada.Image
                lbl16.Text = Observaciones
            Case 17
                Me.btnM17.Image = picOcupada.Image
                lbl17.Text = Observaciones
            Case 18
                Me.btnM18.Image = picOcupada.Image
                lbl18.Text = Observaciones
            Case 19
                Me.btnM19.Image = picOcupada.Image
                lbl19.Text = Observaciones
            Case 20
                Me.btnM20.Image = picOcupada.Image
                lbl20.Text = Observaciones
            Case 21
                Me.btnM21.Image = picOcupada.Image
                lbl21.Text = Observaciones
            Case 22
                Me.btnM22.Image = picOcupada.Image
                lbl22.Text = Observaciones
            Case 23
                Me.btnM23.Image = picOcupada.Image
                lbl23.Text = Observaciones
            Case 24
                Me.btnM24.Image = picOcupada.Image
                lbl24.Text = Observaciones
        End Select

    End Sub
    ''' <summary>
    ''' Bar counterpart of OcuparMesa: maps positions 1 to 24 to btnBarraN and lblBarraN, using
    ''' picBarraOcupada's image. Values outside 1 to 24 fall through the Select and change nothing.
    ''' It does not touch Mesas or any other state.
    ''' </summary>
    Public Sub OcuparBarra(Barra As Integer, Observaciones As String)
        Select Case Barra
            Case 1
                Me.btnBarra1.Image = picBarraOcupada.Image
                lblBarra1.Text = Observaciones
            Case 2
                Me.btnBarra2.Image = picBarraOcupada.Image
                lblBarra2.Text = Observaciones
            Case 3
                Me.btnBarra3.Image = picBarraOcupada.Image
                lblBarra3.Text = Observaciones
            Case 4
                Me.btnBarra4.Image = picBarraOcupada.Image
                lblBarra4.Text = Observaciones
            Case 5
                Me.btnBarra5.Image = picBarraOcupada.Image
                lblBarra5.Text = Observaciones
            Case 6
                Me.btnBarra6.Image = picBarraOcupada.Image
                lblBarra6.Text = Observaciones
            Case 7
                Me.btnBarra7.Image = picBarraOcupada.Image
                lblBarra7.Text = Observaciones
            Case 8
                Me.btnBarra8.Image = picBarraOcupada.Image
                lblBarra8.Text = Observaciones
            Case 9
                Me.btnBarra9.Image = picBarraOcupada.Image
                lblBarra9.Text = Observaciones
            Case 10
                Me.btnBarra10.Image = picBarraOcupada.Image
                lblBarra10.Text = Observaciones
            Case 11
                Me.btnBarra11.Image = picBarraOcupada.Image
                lblBarra11.Text = Observaciones
            Case 12
                Me.btnBarra12.Image = picBarraOcupada.Image
                lblBarra12.Text = Observaciones
            Case 13
                Me.btnBarra13.Image = picBarraOcupada.Image
                lblBarra13.Text = Observaciones
            Case 14
                Me.btnBarra14.Image = picBarraOcupada.Image
                lblBarra14.Text = Observaciones
            Case 15
                Me.btnBarra15.Image = picBarraOcupada.Image
                lblBarra15.Text = Observaciones
            Case 16
                Me.btnBarra16.Image = picBarraOcupada.Image
                lblBarra16.Text = Observaciones
            Case 17
                Me.btnBarra17.Image = picBarraOcupada.Image
                lblBarra17.Text = Observaciones
            Case 18
                Me.btnBarra18.Image = picBarraOcupada.Image
                lblBarra18.Text = Observaciones
            Case 19
                Me.btnBarra19.Image = picBarraOcupada.Image
                lblBarra19.Text = Observaciones
            Case 20
                Me.btnBarra20.Image = picBarraOcupada.Image
                lblBarra20.Text = Observaciones
            Case 21
                Me.btnBarra21.Image = picBarraOcupada.Image
                lblBarra21.Text = Observaciones
            Case 22
                Me.btnBarra22.Image = picBarraOcupada.Image
                lblBarra22.Text = Observaciones
            Case 23
                Me.btnBarra23.Image = picBarraOcupada.Image
                lblBarra23.Text = Observaciones
            Case 24
                Me.btnBarra24.Image = picBarraOcupada.Image
                lblBarra24.Text = Observaciones

        End Select

    End Sub
    ''' <summary>
    ''' On close, writes ABIERTO = False under section POS of Conf.ini in the application folder, so
    ''' that value reads False whenever this form has been closed.
    ''' </summary>
    Private Sub frmMesas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    ''' <summary>
    ''' Flow shared by every table button. A free table first asks for a label; an occupied table is
    ''' checked against the database. frmComanda then opens for the table, and its Ok and Libre
    ''' results decide whether the table becomes occupied, becomes free, or is left unchanged.
    ''' </summary>
    Private Sub btnM1_Click(sender As Object, e As EventArgs) Handles btnM1.Click
        ' Free path: starts a new order, asking for a label first.
        If Mesas(1).Ocupada = False Then
            ' The keypad dialog opens prefilled with "Mesa 1", so accepting it unchanged labels
            ' the table with its number.
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 1"
            T.ShowDialog()
            ' Cancelling the keypad ends the click before frmComanda opens, leaving the table
            ' free.
            If T.Ok = False Then Exit Sub
            ' Stored before frmComanda runs; if that dialog is then cancelled, the text stays in
            ' Mesas(1) but Ocupada stays False, and the next click on the free table overwrites
            ' it.
            Mesas(1).Observaciones = T.Texto
        Else

            ' Occupied path: if the order is no longer open in CABEZAS, the table is reset to
            ' empty here and frmComanda is not opened. EstaOcupada has already shown its message
            ' by this point.
            If EstaOcupada(Mesas(1).IDNota) = False Then
                Mesas(1).IDNota = 0
                Mesas(1).Ocupada = False
                Me.btnM1.Image = picVacia.Image
                lbl1.Text = ""
                Exit Sub
            End If

        End If

        ' Reached for a free table whose label was accepted, or an occupied table whose order is
        ' still open.
        Dim F As New frmComanda
        F.Mesa = 1
        ' Tipo "M" is passed for every table button here.
        F.Tipo = "M"
        ' Editar is False for a new order and True for an existing one, and IDNota is 0 or the
        ' open order's ID to match.
        F.Editar = Mesas(1).Ocupada
        F.IDNota = Mesas(1).IDNota
        F.Observaciones = Mesas(1).Observaciones
        F.ShowDialog()
        ' Accepted without freeing: keep the IDNota frmComanda returns, which for a new order is
        ' the ID it produced, and paint the table occupied.
        If F.Ok = True And F.Libre = False Then
            Mesas(1).IDNota = F.IDNota
            Mesas(1).Ocupada = True
            Me.btnM1.Image = picOcupada.Image
            Me.lbl1.Text = Mesas(1).Observaciones
        Else
            ' Accepted and released: clear the table. If F.Ok is False, neither branch runs and
            ' Mesas(1) and the button stay as they were before the dialog.
            If F.Ok = True And F.Libre = True Then
                Mesas(1).IDNota = 0
                Mesas(1).Ocupada = False
                Me.btnM1.Image = picVacia.Image
                lbl1.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 2 and its btnM2/lbl2 controls.
    ''' </summary>
    Private Sub btnM2_Click(sender As Object, e As EventArgs) Handles btnM2.Click
        If Mesas(2).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 2"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(2).Observaciones = T.Texto
        Else

            ' Rechecking here stops frmComanda from editing an order that was closed elsewhere
            ' after this screen last painted it.
            If EstaOcupada(Mesas(2).IDNota) = False Then
                Mesas(2).IDNota = 0
                Mesas(2).Ocupada = False
                Me.btnM2.Image = picVacia.Image
                lbl2.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 2
        F.Tipo = "M"
        ' Ocupada is still False for a new table at this point, because it only becomes True after
        ' frmComanda returns Ok.
        F.Editar = Mesas(2).Ocupada
        F.IDNota = Mesas(2).IDNota
        F.Observaciones = Mesas(2).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(2).IDNota = F.IDNota
            Mesas(2).Ocupada = True
            Me.btnM2.Image = picOcupada.Image
            lbl2.Text = Mesas(2).Observaciones
        Else
            ' Release path: IDNota goes back to 0, so a later click starts a new order.
            If F.Ok = True And F.Libre = True Then
                Mesas(2).IDNota = 0
                Mesas(2).Ocupada = False
                Me.btnM2.Image = picVacia.Image
                lbl2.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 3.
    ''' </summary>
    Private Sub btnM3_Click(sender As Object, e As EventArgs) Handles btnM3.Click
        If Mesas(3).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 3"
            T.ShowDialog()
            ' Cancel leaves table 3 exactly as it was.
            If T.Ok = False Then Exit Sub
            Mesas(3).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(3).IDNota) = False Then
                Mesas(3).IDNota = 0
                Mesas(3).Ocupada = False
                Me.btnM3.Image = picVacia.Image
                lbl3.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 3
        F.Tipo = "M"
        F.Editar = Mesas(3).Ocupada
        F.IDNota = Mesas(3).IDNota
        F.Observaciones = Mesas(3).Observaciones
        F.ShowDialog()
        ' Only the combination Ok True and Libre False marks the table occupied; Ok False never
        ' changes state.
        If F.Ok = True And F.Libre = False Then
            Mesas(3).IDNota = F.IDNota
            Mesas(3).Ocupada = True
            Me.btnM3.Image = picOcupada.Image
            lbl3.Text = Mesas(3).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(3).IDNota = 0
                Mesas(3).Ocupada = False
                Me.btnM3.Image = picVacia.Image
                lbl3.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 4.
    ''' </summary>
    Private Sub btnM4_Click(sender As Object, e As EventArgs) Handles btnM4.Click
        If Mesas(4).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 4"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(4).Observaciones = T.Texto
        Else

            ' A stale order resets the table and ends the click without opening frmComanda.
            If EstaOcupada(Mesas(4).IDNota) = False Then
                Mesas(4).IDNota = 0
                Mesas(4).Ocupada = False
                Me.btnM4.Image = picVacia.Image
                lbl4.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 4
        F.Tipo = "M"
        F.Editar = Mesas(4).Ocupada
        F.IDNota = Mesas(4).IDNota
        F.Observaciones = Mesas(4).Observaciones
        F.ShowDialog()
        ' Stores the returned IDNota so the next click on table 4 passes it back with Editar True.
        If F.Ok = True And F.Libre = False Then
            Mesas(4).IDNota = F.IDNota
            Mesas(4).Ocupada = True
            Me.btnM4.Image = picOcupada.Image
            lbl4.Text = Mesas(4).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(4).IDNota = 0
                Mesas(4).Ocupada = False
                Me.btnM4.Image = picVacia.Image
                lbl4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 5.
    ''' </summary>
    Private Sub btnM5_Click(sender As Object, e As EventArgs) Handles btnM5.Click
        If Mesas(5).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 5"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            ' The keypad text becomes the Observaciones shown in lbl5 once the order is accepted.
            Mesas(5).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(5).IDNota) = False Then
                Mesas(5).IDNota = 0
                Mesas(5).Ocupada = False
                Me.btnM5.Image = picVacia.Image
                lbl5.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 5
        F.Tipo = "M"
        F.Editar = Mesas(5).Ocupada
        F.IDNota = Mesas(5).IDNota
        F.Observaciones = Mesas(5).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(5).IDNota = F.IDNota
            Mesas(5).Ocupada = True
            Me.btnM5.Image = picOcupada.Image
            lbl5.Text = Mesas(5).Observaciones
        Else
            ' Freed by frmComanda: image back to picVacia and the label emptied.
            If F.Ok = True And F.Libre = True Then
                Mesas(5).IDNota = 0
                Mesas(5).Ocupada = False
                Me.btnM5.Image = picVacia.Image
                lbl5.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 6.
    ''' </summary>
    Private Sub btnM6_Click(sender As Object, e As EventArgs) Handles btnM6.Click
        If Mesas(6).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 6"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(6).Observaciones = T.Texto
        Else

            ' EstaOcupada queries CABEZAS by this IDNota; if it finds no open row, the table is
            ' reset below.
            If EstaOcupada(Mesas(6).IDNota) = False Then
                Mesas(6).IDNota = 0
                Mesas(6).Ocupada = False
                Me.btnM6.Image = picVacia.Image
                lbl6.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 6
        F.Tipo = "M"
        F.Editar = Mesas(6).Ocupada
        F.IDNota = Mesas(6).IDNota
        F.Observaciones = Mesas(6).Observaciones
        F.ShowDialog()
        ' Accepted order: Mesas(6) and btnM6/lbl6 are updated together.
        If F.Ok = True And F.Libre = False Then
            Mesas(6).IDNota = F.IDNota
            Mesas(6).Ocupada = True
            Me.btnM6.Image = picOcupada.Image
            lbl6.Text = Mesas(6).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(6).IDNota = 0
                Mesas(6).Ocupada = False
                Me.btnM6.Image = picVacia.Image
                lbl6.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 7.
    ''' </summary>
    Private Sub btnM7_Click(sender As Object, e As EventArgs) Handles btnM7.Click
        If Mesas(7).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 7"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(7).Observaciones = T.Texto
        Else

            ' Stale order: same reset as a Libre result, but reached without opening frmComanda.
            If EstaOcupada(Mesas(7).IDNota) = False Then
                Mesas(7).IDNota = 0
                Mesas(7).Ocupada = False
                Me.btnM7.Image = picVacia.Image
                lbl7.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 7
        F.Tipo = "M"
        F.Editar = Mesas(7).Ocupada
        F.IDNota = Mesas(7).IDNota
        F.Observaciones = Mesas(7).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(7).IDNota = F.IDNota
            Mesas(7).Ocupada = True
            Me.btnM7.Image = picOcupada.Image
            lbl7.Text = Mesas(7).Observaciones
        Else
            ' Ok with Libre True: the order was released in frmComanda, so table 7 becomes empty.
            If F.Ok = True And F.Libre = True Then
                Mesas(7).IDNota = 0
                Mesas(7).Ocupada = False
                Me.btnM7.Image = picVacia.Image
                lbl7.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 8.
    ''' </summary>
    Private Sub btnM8_Click(sender As Object, e As EventArgs) Handles btnM8.Click
        If Mesas(8).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 8"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(8).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(8).IDNota) = False Then
                Mesas(8).IDNota = 0
                Mesas(8).Ocupada = False
                Me.btnM8.Image = picVacia.Image
                lbl8.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 8
        F.Tipo = "M"
        ' Editar reflects Mesas(8).Ocupada at this moment, after any stale-order reset above.
        F.Editar = Mesas(8).Ocupada
        F.IDNota = Mesas(8).IDNota
        F.Observaciones = Mesas(8).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(8).IDNota = F.IDNota
            Mesas(8).Ocupada = True
            Me.btnM8.Image = picOcupada.Image
            lbl8.Text = Mesas(8).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(8).IDNota = 0
                Mesas(8).Ocupada = False
                Me.btnM8.Image = picVacia.Image
                lbl8.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 9.
    ''' </summary>
    Private Sub btnM9_Click(sender As Object, e As EventArgs) Handles btnM9.Click
        If Mesas(9).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 9"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(9).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(9).IDNota) = False Then
                Mesas(9).IDNota = 0
                Mesas(9).Ocupada = False
                Me.btnM9.Image = picVacia.Image
                lbl9.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 9
        F.Tipo = "M"
        F.Editar = Mesas(9).Ocupada
        F.IDNota = Mesas(9).IDNota
        F.Observaciones = Mesas(9).Observaciones
        F.ShowDialog()
        ' Accepted: table 9 takes the IDNota from frmComanda.
        If F.Ok = True And F.Libre = False Then
            Mesas(9).IDNota = F.IDNota
            Mesas(9).Ocupada = True
            Me.btnM9.Image = picOcupada.Image
            lbl9.Text = Mesas(9).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(9).IDNota = 0
                Mesas(9).Ocupada = False
                Me.btnM9.Image = picVacia.Image
                lbl9.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 10.
    ''' </summary>
    Private Sub btnM10_Click(sender As Object, e As EventArgs) Handles btnM10.Click
        If Mesas(10).Ocupada = False Then
            Dim T As New frmTecladoComanda
            ' The prefill uses the table number, here "Mesa 10".
            T.Texto = "Mesa 10"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(10).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(10).IDNota) = False Then
                Mesas(10).IDNota = 0
                Mesas(10).Ocupada = False
                Me.btnM10.Image = picVacia.Image
                lbl10.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 10
        F.Tipo = "M"
        F.Editar = Mesas(10).Ocupada
        F.IDNota = Mesas(10).IDNota
        F.Observaciones = Mesas(10).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(10).IDNota = F.IDNota
            Mesas(10).Ocupada = True
            Me.btnM10.Image = picOcupada.Image
            lbl10.Text = Mesas(10).Observaciones
        Else
            ' Table 10 released: state and controls return to empty together.
            If F.Ok = True And F.Libre = True Then
                Mesas(10).IDNota = 0
                Mesas(10).Ocupada = False
                Me.btnM10.Image = picVacia.Image
                lbl10.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports whether the order IDNota is still open in CABEZAS (STATUS 'M'). A missing or closed
    ''' row counts as free.
    ''' </summary>
    Private Function EstaOcupada(IDNota As Integer) As Boolean
        Dim Ocupada As Boolean = True
        Dim Cn As New SqlConnection
        Dim C As New clsConexiones.clsConexiones
        C.Conexion(Cn)
        Dim Dt As New DataTable
        Dim Sql As String
        ' IDNota is an Integer concatenated into the text. Example: 57 gives "SELECT FOLIO FROM
        ' CABEZAS WHERE STATUS='M' AND ID=57". FOLIO is selected, but only the row count is used.
        Sql = "SELECT FOLIO FROM CABEZAS WHERE STATUS='M' AND ID=" & IDNota
        Dt = C.LeerSQL(Sql, Cn)
        ' Closed right after the read, as in RefrescaMesa; the row count is taken from the
        ' DataTable.
        Cn.Close()
        ' Zero rows means no open order with this ID: either the row is gone or its STATUS is no
        ' longer 'M'.
        If Dt.Rows.Count = 0 Then
            Mensaje.Mensaje("La mesa/barra ya se encuentra libre", "", True, False, True)
            ' StatusMesas runs before False is returned, so it completes before the calling
            ' handler resets its own table.
            Call StatusMesas()
            Ocupada = False
        End If
        ' True whenever at least one open row matched.
        Return Ocupada
    End Function

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 11.
    ''' </summary>
    Private Sub btnM11_Click(sender As Object, e As EventArgs) Handles btnM11.Click
        If Mesas(11).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 11"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(11).Observaciones = T.Texto
        Else

            ' Reset and exit when the order for table 11 is no longer open.
            If EstaOcupada(Mesas(11).IDNota) = False Then
                Mesas(11).IDNota = 0
                Mesas(11).Ocupada = False
                Me.btnM11.Image = picVacia.Image
                lbl11.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 11
        F.Tipo = "M"
        F.Editar = Mesas(11).Ocupada
        F.IDNota = Mesas(11).IDNota
        F.Observaciones = Mesas(11).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(11).IDNota = F.IDNota
            Mesas(11).Ocupada = True
            Me.btnM11.Image = picOcupada.Image
            lbl11.Text = Mesas(11).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(11).IDNota = 0
                Mesas(11).Ocupada = False
                Me.btnM11.Image = picVacia.Image
                lbl11.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 12.
    ''' </summary>
    Private Sub btnM12_Click(sender As Object, e As EventArgs) Handles btnM12.Click
        If Mesas(12).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 12"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(12).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(12).IDNota) = False Then
                Mesas(12).IDNota = 0
                Mesas(12).Ocupada = False
                Me.btnM12.Image = picVacia.Image
                lbl12.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 12
        F.Tipo = "M"
        F.Editar = Mesas(12).Ocupada
        F.IDNota = Mesas(12).IDNota
        F.Observaciones = Mesas(12).Observaciones
        F.ShowDialog()
        ' Ok without Libre: table 12 is now occupied by the returned order.
        If F.Ok = True And F.Libre = False Then
            Mesas(12).IDNota = F.IDNota
            Mesas(12).Ocupada = True
            Me.btnM12.Image = picOcupada.Image
            lbl12.Text = Mesas(12).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(12).IDNota = 0
                Mesas(12).Ocupada = False
                Me.btnM12.Image = picVacia.Image
                lbl12.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 13.
    ''' </summary>
    Private Sub btnM13_Click(sender As Object, e As EventArgs) Handles btnM13.Click
        If Mesas(13).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 13"
            T.ShowDialog()
            ' A cancelled keypad skips frmComanda entirely.
            If T.Ok = False Then Exit Sub
            Mesas(13).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(13).IDNota) = False Then
                Mesas(13).IDNota = 0
                Mesas(13).Ocupada = False
                Me.btnM13.Image = picVacia.Image
                lbl13.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 13
        F.Tipo = "M"
        F.Editar = Mesas(13).Ocupada
        F.IDNota = Mesas(13).IDNota
        F.Observaciones = Mesas(13).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(13).IDNota = F.IDNota
            Mesas(13).Ocupada = True
            Me.btnM13.Image = picOcupada.Image
            lbl13.Text = Mesas(13).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(13).IDNota = 0
                Mesas(13).Ocupada = False
                Me.btnM13.Image = picVacia.Image
                lbl13.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 14.
    ''' </summary>
    Private Sub btnM14_Click(sender As Object, e As EventArgs) Handles btnM14.Click
        If Mesas(14).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 14"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(14).Observaciones = T.Texto
        Else

            If EstaOcupada(Mesas(14).IDNota) = False Then
                Mesas(14).IDNota = 0
                Mesas(14).Ocupada = False
                Me.btnM14.Image = picVacia.Image
                lbl14.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 14
        F.Tipo = "M"
        ' True here means frmComanda receives the existing IDNota to edit rather than starting a
        ' new order.
        F.Editar = Mesas(14).Ocupada
        F.IDNota = Mesas(14).IDNota
        F.Observaciones = Mesas(14).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(14).IDNota = F.IDNota
            Mesas(14).Ocupada = True
            Me.btnM14.Image = picOcupada.Image
            lbl14.Text = Mesas(14).Observaciones
        Else
            If F.Ok = True And F.Libre = True Then
                Mesas(14).IDNota = 0
                Mesas(14).Ocupada = False
                Me.btnM14.Image = picVacia.Image
                lbl14.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as btnM1_Click, for table 15.
    ''' </summary>
    Private Sub btnM15_Click(sender As Object, e As EventArgs) Handles btnM15.Click
        If Mesas(15).Ocupada = False Then
            Dim T As New frmTecladoComanda
            T.Texto = "Mesa 15"
            T.ShowDialog()
            If T.Ok = False Then Exit Sub
            Mesas(15).Observaciones = T.Texto
        Else

            ' Stale check for table 15; resets to empty and exits if the order was closed.
            If EstaOcupada(Mesas(15).IDNota) = False Then
                Mesas(15).IDNota = 0
                Mesas(15).Ocupada = False
                Me.btnM15.Image = picVacia.Image
                lbl15.Text = ""
                Exit Sub
            End If

        End If

        Dim F As New frmComanda
        F.Mesa = 15
        F.Tipo = "M"
        F.Editar = Mesas(15).Ocupada
        F.IDNota = Mesas(15).IDNota
        F.Observaciones = Mesas(15).Observaciones
        F.ShowDialog()
        If F.Ok = True And F.Libre = False Then
            Mesas(15).IDNota = F.IDNota
            Mesas(15).Ocupada = True
            Me.btnM15.Image = picOcupada.Image
            lbl15.Text = Mesas(15).Observaciones
        Else
            ' Released in frmComanda: table 15 is cleared. A cancelled frmComanda leaves it
            ' unchanged.
            If F.Ok = True And F.Libre = True Then
                Mesas(15).IDNota = 0
                Mesas(15).Ocupada = False
                Me.btnM15.Image = picVacia.Image
                lbl15.Text = ""
            End If
        End If
    End Sub

End Class

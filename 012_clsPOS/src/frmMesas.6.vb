' Refreshes the frmMesas table map on a timer and offers a few shortcut buttons. On each tick it
' calls StatusMesas, then, unless the COMANDAPAGAR setting in Conf.ini is on, reads every row of
' the LIBERAR table. For each row it resets one entry of the Mesas or Barra arrays and the
' matching button and label to the empty look, then deletes exactly the rows it read. The timer
' shares the Mesas and Barra arrays and the numbered btnM/lbl and btnBarra/lblBarra controls with
' the rest of the form. The other handlers open frmComanda or frmIngresosEgresos modally or call
' AbreCajon on the printer named in Conf.ini.
Imports System.Data.SqlClient
Partial Public Class frmMesas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Per-seat record with a number, server name, occupied flag, note id, running total, paid flag
    ''' and remarks; none of its fields are read or written in the code here.
    ''' </summary>
    Private Structure sMesas
        Dim Mesa As Integer
        Dim Mesero As String
        Dim Ocupada As Boolean
        Dim IDNota As Long
        Dim Total As Double
        Dim Pagada As Boolean
        Dim Observaciones As String
    End Structure

    ''' <summary>
    ''' Runs on every tick, so it must finish quickly and leave the connection closed; the LIBERAR
    ''' table works as a queue of release requests that this handler consumes.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As Object, e As System.EventArgs) Handles tmrRefresh.Tick
        ' StatusMesas runs before the COMANDAPAGAR check, so it happens on every tick even when
        ' the LIBERAR processing below is skipped.
        StatusMesas()

        Dim blnComandaPagar As Boolean

        Dim x As Integer
        Dim intUbound As Integer
        ' The value comes from the DATOS section of Conf.ini, and False is the fallback passed to
        ' ObtenerDatosIni.
        blnComandaPagar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", False)
        ' When the flag is set, the handler returns before any database access, so LIBERAR rows
        ' stay in place and are not applied or deleted.
        If blnComandaPagar Then Return
        Dim cnn As New clsConexiones.clsConexiones
        Dim conn As New SqlConnection
        ' Conexion receives the new SqlConnection and is expected to leave it ready for LeerSQL;
        ' the connection is closed right after the read and reopened only if there is something to
        ' delete.
        cnn.Conexion(conn)
        Dim dtsillero As New DataTable
        dtsillero = cnn.LeerSQL("SELECT * FROM LIBERAR", conn)
        conn.Close()
        ' Collects the ID of each LIBERAR row read, so the later DELETE removes only those rows; a
        ' row inserted after the SELECT survives and is handled on the next tick.
        Dim vrLibera()
        ReDim vrLibera(0)
        ' With N rows the array gets upper bound N, one slot more than needed; for example, 3 rows
        ' give indices 0 to 3 and only 0, 1 and 2 are filled. With no rows it keeps upper bound 0.
        If dtsillero.Rows.Count > 0 Then ReDim vrLibera(dtsillero.Rows.Count)

        For Each row As DataRow In dtsillero.Rows
            ' The ID is recorded before TIPO and MESA are checked, so rows with an unknown TIPO or
            ' a MESA outside 1 to 24 are still deleted without changing any seat.
            vrLibera(x) = row("ID")
            x += 1

            ' "M" rows reset the Mesas entries and btnM/lbl controls; "B" rows reset the Barra
            ' entries and btnBarra/lblBarra controls. Any other TIPO only gets its row deleted.
            If row("TIPO") = "M" Then
                ' The cases are a fixed map from MESA 1 to 24 onto the numbered controls, so a new
                ' seat needs both a new case here and the matching button and label on the form.
                Select Case row("MESA")
                    Case 1
                        ' Assigning Nothing to a Long IDNota stores 0, and clearing Ocupada marks
                        ' the seat free in memory before its button shows the empty image.
                        Mesas(1).IDNota = Nothing
                        Mesas(1).Ocupada = False
                        ' Each freed button takes the Image object currently held by picVacia, so
                        ' changing that picture box changes the look of every empty table set
                        ' afterwards.
                        btnM1.Image = picVacia.Image
                        lbl1.Text = ""
                    Case 2
                        Mesas(2).IDNota = Nothing
                        Mesas(2).Ocupada = False
                        btnM2.Image = picVacia.Image
                        lbl2.Text = ""
                    Case 3
                        Mesas(3).IDNota = Nothing
                        Mesas(3).Ocupada = False
                        btnM3.Image = picVacia.Image
                        lbl3.Text = ""
                    Case 4
                        Mesas(4).IDNota = Nothing
                        Mesas(4).Ocupada = False
                        btnM4.Image = picVacia.Image
                        lbl4.Text = ""
                    Case 5
                        Mesas(5).IDNota = Nothing
                        Mesas(5).Ocupada = False
                        btnM5.Image = picVacia.Image
                        lbl5.Text = ""
                    Case 6
                        Mesas(6).IDNota = Nothing
                        Mesas(6).Ocupada = False
                        btnM6.Image = picVacia.Image
                        lbl6.Text = ""
                    Case 7
                        Mesas(7).IDNota = Nothing
                        Mesas(7).Ocupada = False
                        btnM7.Image = picVacia.Image
                        lbl7.Text = ""
                    Case 8
                        Mesas(8).IDNota = Nothing
                        Mesas(8).Ocupada = False
                        btnM8.Image = picVacia.Image
                        lbl8.Text = ""
                    Case 9
                        Mesas(9).IDNota = Nothing
                        Mesas(9).Ocupada = False
                        btnM9.Image = picVacia.Image
                        lbl9.Text = ""
                    Case 10
                        Mesas(10).IDNota = Nothing
                        Mesas(10).Ocupada = False
                        btnM10.Image = picVacia.Image
                        lbl10.Text = ""
                    Case 11
                        Mesas(11).IDNota = Nothing
                        Mesas(11).Ocupada = False
                        btnM11.Image = picVacia.Image
                        lbl11.Text = ""
                    Case 12
                        Mesas(12).IDNota = Nothing
                        Mesas(12).Ocupada = False
                        btnM12.Image = picVacia.Image
                        lbl12.Text = ""
                    Case 13
                        Mesas(13).IDNota = Nothing
                        Mesas(13).Ocupada = False
                        btnM13.Image = picVacia.Image
                        lbl13.Text = ""
                    Case 14
                        Mesas(14).IDNota = Nothing
                        Mesas(14).Ocupada = False
                        btnM14.Image = picVacia.Image
                        lbl14.Text = ""
                    Case 15
                        Mesas(15).IDNota = Nothing
                        Mesas(15).Ocupada = False
                        btnM15.Image = picVacia.Image
                        lbl15.Text = ""
                    Case 16
                        Mesas(16).IDNota = Nothing
                        Mesas(16).Ocupada = False
                        btnM16.Image = picVacia.Image
                        lbl16.Text = ""
                    Case 17
                        Mesas(17).IDNota = Nothing
                        Mesas(17).Ocupada = False
                        btnM17.Image = picVacia.Image
                        lbl17.Text = ""
                    Case 18
                        Mesas(18).IDNota = Nothing
                        Mesas(18).Ocupada = False
                        btnM18.Image = picVacia.Image
                        lbl18.Text = ""
                    Case 19
                        Mesas(19).IDNota = Nothing
                        Mesas(19).Ocupada = False
                        btnM19.Image = picVacia.Image
                        lbl19.Text = ""
                    Case 20
                        Mesas(20).IDNota = Nothing
                        Mesas(20).Ocupada = False
                        btnM20.Image = picVacia.Image
                        lbl20.Text = ""
                    Case 21
                        Mesas(21).IDNota = Nothing
                        Mesas(21).Ocupada = False
                        btnM21.Image = picVacia.Image
                        lbl21.Text = ""
                    Case 22
                        Mesas(22).IDNota = Nothing
                        Mesas(22).Ocupada = False
                        btnM22.Image = picVacia.Image
                        lbl22.Text = ""
                    Case 23
                        Mesas(23).IDNota = Nothing
                        Mesas(23).Ocupada = False
                        btnM23.Image = picVacia.Image
                        lbl23.Text = ""
                    Case 24
                        Mesas(24).IDNota = Nothing
                        Mesas(24).Ocupada = False
                        btnM24.Image = picVacia.Image
                        lbl24.Text = ""
                End Select
            ElseIf row("TIPO") = "B" Then
                ' Same reset as the "M" branch, but for the Barra array and its controls, using
                ' picBarraVacia as the empty image.
                Select Case row("MESA")
                    Case 1
                        Barra(1).IDNota = Nothing
                        Barra(1).Ocupada = False
                        btnBarra1.Image = picBarraVacia.Image
                        lblBarra1.Text = ""
                    Case 2
                        Barra(2).IDNota = Nothing
                        Barra(2).Ocupada = False
                        btnBarra2.Image = picBarraVacia.Image
                        lblBarra2.Text = ""
                    Case 3
                        Barra(3).IDNota = Nothing
                        Barra(3).Ocupada = False
                        btnBarra3.Image = picBarraVacia.Image
                        lblBarra3.Text = ""
                    Case 4
                        Barra(4).IDNota = Nothing
                        Barra(4).Ocupada = False
                        btnBarra4.Image = picBarraVacia.Image
                        lblBarra4.Text = ""
                    Case 5
                        Barra(5).IDNota = Nothing
                        Barra(5).Ocupada = False
                        btnBarra5.Image = picBarraVacia.Image
                        lblBarra5.Text = ""
                    Case 6
                        Barra(6).IDNota = Nothing
                        Barra(6).Ocupada = False
                        btnBarra6.Image = picBarraVacia.Image
                        lblBarra6.Text = ""
                    Case 7
                        Barra(7).IDNota = Nothing
                        Barra(7).Ocupada = False
                        btnBarra7.Image = picBarraVacia.Image
                        lblBarra7.Text = ""
                    Case 8
                        Barra(8).IDNota = Nothing
                        Barra(8).Ocupada = False
                        btnBarra8.Image = picBarraVacia.Image
                        lblBarra8.Text = ""
                    Case 9
                        Barra(9).IDNota = Nothing
                        Barra(9).Ocupada = False
                        btnBarra9.Image = picBarraVacia.Image
                        lblBarra9.Text = ""
                    Case 10
                        Barra(10).IDNota = Nothing
                        Barra(10).Ocupada = False
                        btnBarra10.Image = picBarraVacia.Image
                        lblBarra10.Text = ""
                    Case 11
                        Barra(11).IDNota = Nothing
                        Barra(11).Ocupada = False
                        btnBarra11.Image = picBarraVacia.Image
                        lblBarra11.Text = ""
                    Case 12
                        Barra(12).IDNota = Nothing
                        Barra(12).Ocupada = False
                        btnBarra12.Image = picBarraVacia.Image
                        lblBarra12.Text = ""
                    Case 13
                        Barra(13).IDNota = Nothing
                        Barra(13).Ocupada = False
                        btnBarra13.Image = picBarraVacia.Image
                        lblBarra13.Text = ""
                    Case 14
                        Barra(14).IDNota = Nothing
                        Barra(14).Ocupada = False
                        btnBarra14.Image = picBarraVacia.Image
                        lblBarra14.Text = ""
                    Case 15
                        Barra(15).IDNota = Nothing
                        Barra(15).Ocupada = False
                        btnBarra15.Image = picBarraVacia.Image
                        lblBarra15.Text = ""
                    Case 16
                        Barra(16).IDNota = Nothing
                        Barra(16).Ocupada = False
                        btnBarra16.Image = picBarraVacia.Image
                        lblBarra16.Text = ""
                    Case 17
                        Barra(17).IDNota = Nothing
                        Barra(17).Ocupada = False
                        btnBarra17.Image = picBarraVacia.Image
                        lblBarra17.Text = ""
                    Case 18
                        Barra(18).IDNota = Nothing
                        Barra(18).Ocupada = False
                        btnBarra18.Image = picBarraVacia.Image
                        lblBarra18.Text = ""
                    Case 19
                        Barra(19).IDNota = Nothing
                        Barra(19).Ocupada = False
                        btnBarra19.Image = picBarraVacia.Image
                        lblBarra19.Text = ""
                    Case 20
                        Barra(20).IDNota = Nothing
                        Barra(20).Ocupada = False
                        btnBarra20.Image = picBarraVacia.Image
                        lblBarra20.Text = ""
                    Case 21
                        Barra(21).IDNota = Nothing
                        Barra(21).Ocupada = False
                        btnBarra21.Image = picBarraVacia.Image
                        lblBarra21.Text = ""
                    Case 22
                        Barra(22).IDNota = Nothing
                        Barra(22).Ocupada = False
                        btnBarra22.Image = picBarraVacia.Image
                        lblBarra22.Text = ""
                    Case 23
                        Barra(23).IDNota = Nothing
                        Barra(23).Ocupada = False
                        btnBarra23.Image = picBarraVacia.Image
                        lblBarra23.Text = ""
                    Case 24
                        Barra(24).IDNota = Nothing
                        Barra(24).Ocupada = False
                        btnBarra24.Image = picBarraVacia.Image
                        lblBarra24.Text = ""
                End Select
            End If
        Next
        ' The last filled slot is one below the upper bound. With 3 rows, UBound is 3, intUbound
        ' is 2 and IDs 0 to 2 are deleted; with no rows, intUbound is -1 and the loop does not
        ' run.
        intUbound = UBound(vrLibera) - 1
        ' UBound is above 0 only when at least one row was read, so the connection is reopened
        ' only when there is something to delete.
        If UBound(vrLibera) > 0 Then cnn.Conexion(conn)
        For x = 0 To intUbound
            ' One parameterized DELETE per collected ID, each run on the reopened connection; a
            ' failure on one ID raises out of the handler and leaves the later IDs undeleted.
            Dim cmdLibera As New SqlCommand("DELETE FROM LIBERAR WHERE ID=@ID", conn)
            cmdLibera.Parameters.AddWithValue("@ID", vrLibera(x))
            cmdLibera.ExecuteNonQuery()
        Next
        ' Same condition as the reopen above, so the connection is closed only when this handler
        ' opened it for the deletes.
        If UBound(vrLibera) > 0 Then conn.Close()
    End Sub

    ''' <summary>
    ''' Opens a fresh order form for seat 1 of type "M" in new (non-editing) mode with no existing
    ''' note.
    ''' </summary>
    Private Sub btnVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnVenta.Click
        Dim frm As New frmComanda
        frm.Mesa = 1
        frm.Tipo = "M"
        frm.Editar = False
        frm.IDNota = 0
        ' "[::]" is handed to frmComanda unchanged as the initial Observaciones value.
        frm.Observaciones = "[::]"
        ' ShowDialog blocks this form, timer ticks included, until the order form closes.
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The Handles clause wires this handler to btnAbreCajon; the method name does not need to
    ''' match the control.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnAbreCajon.Click
        Dim Impresora As String
        Dim oImp As New LibPrintTicketMatriz.Class1.CreaTicket
        ' IMPRESORAPOS is read from Conf.ini on every click, with an empty string as the fallback,
        ' so a printer change in the file applies without restarting.
        Impresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        oImp.impresora = Impresora
        ' AbreCajon is sent to whatever printer name was assigned just before, including the empty
        ' fallback.
        oImp.AbreCajon()
    End Sub

    ''' <summary>
    ''' Shows frmIngresosEgresos modally with no values passed in; any effect comes from that form
    ''' itself.
    ''' </summary>
    Private Sub btnRetiroSimple_Click(sender As System.Object, e As System.EventArgs) Handles btnRetiroSimple.Click
        Dim frm As New frmIngresosEgresos
        frm.ShowDialog()

    End Sub

    Private Sub picTema_Click(sender As System.Object, e As EventArgs) Handles picTema.Click
    End Sub
End Class

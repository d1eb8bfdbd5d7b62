' Keeps a form's table and bar map in step with releases recorded elsewhere, and opens the sale,
' cash drawer, cash movement and configuration actions from the same screen. On each timer tick it
' reads every row of the LIBERAR table and resets the matching slot in the Mesas or Barra arrays.
' It also resets that slot's button image and label, then deletes the rows it read. Cash drawer
' and release handling depend on values read from Conf.ini in the application folder. The top
' panel image comes from Tema.ini, loaded by CargaTema when the configuration dialog reports Ok.
Imports System.IO

Partial Public Class frmMesas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Record for one seat: table number, waiter, occupied flag, note id, total, paid flag and
    ''' notes. The release step below writes IDNota 0 and Ocupada False on Mesas and Barra entries
    ''' to mark a slot as free.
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
    ''' Runs on each timer tick and applies releases queued in LIBERAR by other computers. It opens
    ''' a connection twice at most: once to read the rows and once to delete them, and it closes
    ''' each connection before moving on.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As System.Object, e As System.EventArgs) Handles tmrRefresh.Tick
        'VERIFICA SI HAY MESAS QUE LIBERAR DE OTRAS COMPUTADORAS
        Dim i As Integer
        ' StatusMesas is called before the COMANDAPAGAR check, so it runs on every tick even when
        ' release processing is switched off.
        StatusMesas()
        Dim d As DataRow
        Dim Conn As New clsConexiones.clsConexiones
        Dim C As New SqlClient.SqlConnection
        ' The setting defaults to False when it is absent. When it is True the tick ends here,
        ' with no connection opened and LIBERAR left untouched.
        Dim bCOMANDAPAGAR As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", False)
        If bCOMANDAPAGAR = True Then Exit Sub

        Conn.Conexion(C)

        Dim Tabla As DataTable
        Tabla = New DataTable

        ' Every pending row is read at once. The connection is closed right after, so it is not
        ' held open while the controls are updated.
        Tabla = Conn.LeerSQL("SELECT * FROM LIBERAR", C)

        C.Close()

        ' With no rows aID keeps a single slot and UBound stays 0, which the delete step reads as
        ' nothing to do. With 3 rows, ReDim aID(3) gives slots 0 to 3. The IDs fill 0 to 2 and
        ' slot 3 stays empty.
        Dim aID(0) As Object
        If Tabla.Rows.Count > 0 Then ReDim aID(Tabla.Rows.Count)

        ' i starts at 0 as an Integer default and advances once per row, so IDs are stored in row
        ' order.
        For Each d In Tabla.Rows
            ' The ID is recorded before TIPO is checked. Rows whose TIPO is neither M nor B, or
            ' whose MESA is outside 1 to 24, change nothing on screen but are still deleted.
            aID(i) = d("ID")
            i += 1
            ' M rows free a dining table. Each case clears IDNota, sets Ocupada to False, shows
            ' the empty table image and blanks the label. Adding a table means a new case plus its
            ' own btnM and lbl controls.
            If d("TIPO") = "M" Then
                ' A MESA value with no matching case, such as 0 or 25, leaves the form unchanged.
                Select Case d("MESA")
                    Case 1
                        Mesas(1).IDNota = 0
                        Mesas(1).Ocupada = False
                        btnM1.Image = picVacia.Image
                        lbl1.Text = ""
                    Case 2
                        Mesas(2).IDNota = 0
                        Mesas(2).Ocupada = False
                        btnM2.Image = picVacia.Image
                        lbl2.Text = ""
                    Case 3
                        Mesas(3).IDNota = 0
                        Mesas(3).Ocupada = False
                        btnM3.Image = picVacia.Image
                        lbl3.Text = ""
                    Case 4
                        Mesas(4).IDNota = 0
                        Mesas(4).Ocupada = False
                        btnM4.Image = picVacia.Image
                        lbl4.Text = ""
                    Case 5
                        Mesas(5).IDNota = 0
                        Mesas(5).Ocupada = False
                        btnM5.Image = picVacia.Image
                        lbl5.Text = ""
                    Case 6
                        Mesas(6).IDNota = 0
                        Mesas(6).Ocupada = False
                        btnM6.Image = picVacia.Image
                        lbl6.Text = ""
                    Case 7
                        Mesas(7).IDNota = 0
                        Mesas(7).Ocupada = False
                        btnM7.Image = picVacia.Image
                        lbl7.Text = ""
                    Case 8
                        Mesas(8).IDNota = 0
                        Mesas(8).Ocupada = False
                        btnM8.Image = picVacia.Image
                        lbl8.Text = ""
                    Case 9
                        Mesas(9).IDNota = 0
                        Mesas(9).Ocupada = False
                        btnM9.Image = picVacia.Image
                        lbl9.Text = ""
                    Case 10
                        Mesas(10).IDNota = 0
                        Mesas(10).Ocupada = False
                        btnM10.Image = picVacia.Image
                        lbl10.Text = ""
                    Case 11
                        Mesas(11).IDNota = 0
                        Mesas(11).Ocupada = False
                        btnM11.Image = picVacia.Image
                        lbl11.Text = ""
                    Case 12
                        Mesas(12).IDNota = 0
                        Mesas(12).Ocupada = False
                        btnM12.Image = picVacia.Image
                        lbl12.Text = ""
                    Case 13
                        Mesas(13).IDNota = 0
                        Mesas(13).Ocupada = False
                        btnM13.Image = picVacia.Image
                        lbl13.Text = ""
                    Case 14
                        Mesas(14).IDNota = 0
                        Mesas(14).Ocupada = False
                        btnM14.Image = picVacia.Image
                        lbl14.Text = ""
                    Case 15
                        Mesas(15).IDNota = 0
                        Mesas(15).Ocupada = False
                        btnM15.Image = picVacia.Image
                        lbl15.Text = ""
                    Case 16
                        Mesas(16).IDNota = 0
                        Mesas(16).Ocupada = False
                        btnM16.Image = picVacia.Image
                        lbl16.Text = ""
                    Case 17
                        Mesas(17).IDNota = 0
                        Mesas(17).Ocupada = False
                        btnM17.Image = picVacia.Image
                        lbl17.Text = ""
                    Case 18
                        Mesas(18).IDNota = 0
                        Mesas(18).Ocupada = False
                        btnM18.Image = picVacia.Image
                        lbl18.Text = ""
                    Case 19
                        Mesas(19).IDNota = 0
                        Mesas(19).Ocupada = False
                        btnM19.Image = picVacia.Image
                        lbl19.Text = ""
                    Case 20
                        Mesas(20).IDNota = 0
                        Mesas(20).Ocupada = False
                        btnM20.Image = picVacia.Image
                        lbl20.Text = ""
                    Case 21
                        Mesas(21).IDNota = 0
                        Mesas(21).Ocupada = False
                        btnM21.Image = picVacia.Image
                        lbl21.Text = ""
                    Case 22
                        Mesas(22).IDNota = 0
                        Mesas(22).Ocupada = False
                        btnM22.Image = picVacia.Image
                        lbl22.Text = ""
                    Case 23
                        Mesas(23).IDNota = 0
                        Mesas(23).Ocupada = False
                        btnM23.Image = picVacia.Image
                        lbl23.Text = ""
                    Case 24
                        Mesas(24).IDNota = 0
                        Mesas(24).Ocupada = False
                        btnM24.Image = picVacia.Image
                        lbl24.Text = ""
                End Select
            ElseIf d("TIPO") = "B" Then
                ' B rows free a bar seat with the same four steps, using the Barra array, the
                ' btnBarra and lblBarra controls and the empty bar image.
                Select Case d("MESA")
                    Case 1
                        Barra(1).IDNota = 0
                        Barra(1).Ocupada = False
                        btnBarra1.Image = picBarraVacia.Image
                        lblBarra1.Text = ""
                    Case 2
                        Barra(2).IDNota = 0
                        Barra(2).Ocupada = False
                        btnBarra2.Image = picBarraVacia.Image
                        lblBarra2.Text = ""
                    Case 3
                        Barra(3).IDNota = 0
                        Barra(3).Ocupada = False
                        btnBarra3.Image = picBarraVacia.Image
                        lblBarra3.Text = ""
                    Case 4
                        Barra(4).IDNota = 0
                        Barra(4).Ocupada = False
                        btnBarra4.Image = picBarraVacia.Image
                        lblBarra4.Text = ""
                    Case 5
                        Barra(5).IDNota = 0
                        Barra(5).Ocupada = False
                        btnBarra5.Image = picBarraVacia.Image
                        lblBarra5.Text = ""
                    Case 6
                        Barra(6).IDNota = 0
                        Barra(6).Ocupada = False
                        btnBarra6.Image = picBarraVacia.Image
                        lblBarra6.Text = ""
                    Case 7
                        Barra(7).IDNota = 0
                        Barra(7).Ocupada = False
                        btnBarra7.Image = picBarraVacia.Image
                        lblBarra7.Text = ""
                    Case 8
                        Barra(8).IDNota = 0
                        Barra(8).Ocupada = False
                        btnBarra8.Image = picBarraVacia.Image
                        lblBarra8.Text = ""
                    Case 9
                        Barra(9).IDNota = 0
                        Barra(9).Ocupada = False
                        btnBarra9.Image = picBarraVacia.Image
                        lblBarra9.Text = ""
                    Case 10
                        Barra(10).IDNota = 0
                        Barra(10).Ocupada = False
                        btnBarra10.Image = picBarraVacia.Image
                        lblBarra10.Text = ""
                    Case 11
                        Barra(11).IDNota = 0
                        Barra(11).Ocupada = False
                        btnBarra11.Image = picBarraVacia.Image
                        lblBarra11.Text = ""
                    Case 12
                        Barra(12).IDNota = 0
                        Barra(12).Ocupada = False
                        btnBarra12.Image = picBarraVacia.Image
                        lblBarra12.Text = ""
                    Case 13
                        Barra(13).IDNota = 0
                        Barra(13).Ocupada = False
                        btnBarra13.Image = picBarraVacia.Image
                        lblBarra13.Text = ""
                    Case 14
                        Barra(14).IDNota = 0
                        Barra(14).Ocupada = False
                        btnBarra14.Image = picBarraVacia.Image
                        lblBarra14.Text = ""
                    Case 15
                        Barra(15).IDNota = 0
                        Barra(15).Ocupada = False
                        btnBarra15.Image = picBarraVacia.Image
                        lblBarra15.Text = ""
                    Case 16
                        Barra(16).IDNota = 0
                        Barra(16).Ocupada = False
                        btnBarra16.Image = picBarraVacia.Image
                        lblBarra16.Text = ""
                    Case 17
                        Barra(17).IDNota = 0
                        Barra(17).Ocupada = False
                        btnBarra17.Image = picBarraVacia.Image
                        lblBarra17.Text = ""
                    Case 18
                        Barra(18).IDNota = 0
                        Barra(18).Ocupada = False
                        btnBarra18.Image = picBarraVacia.Image
                        lblBarra18.Text = ""
                    Case 19
                        Barra(19).IDNota = 0
                        Barra(19).Ocupada = False
                        btnBarra19.Image = picBarraVacia.Image
                        lblBarra19.Text = ""
                    Case 20
                        Barra(20).IDNota = 0
                        Barra(20).Ocupada = False
                        btnBarra20.Image = picBarraVacia.Image
                        lblBarra20.Text = ""
                    Case 21
                        Barra(21).IDNota = 0
                        Barra(21).Ocupada = False
                        btnBarra21.Image = picBarraVacia.Image
                        lblBarra21.Text = ""
                    Case 22
                        Barra(22).IDNota = 0
                        Barra(22).Ocupada = False
                        btnBarra22.Image = picBarraVacia.Image
                        lblBarra22.Text = ""
                    Case 23
                        Barra(23).IDNota = 0
                        Barra(23).Ocupada = False
                        btnBarra23.Image = picBarraVacia.Image
                        lblBarra23.Text = ""
                    Case 24
                        Barra(24).IDNota = 0
                        Barra(24).Ocupada = False
                        btnBarra24.Image = picBarraVacia.Image
                        lblBarra24.Text = ""
                End Select
            End If
        Next

        ' UBound(aID) is above 0 only when ReDim ran, so a connection is opened only when there
        ' are rows to delete.
        If UBound(aID) > 0 Then Conn.Conexion(C)
        ' The loop stops at UBound minus 1 to skip the spare last slot. With 3 rows it deletes the
        ' IDs in slots 0, 1 and 2. With no rows it runs from 0 to -1 and does nothing.
        For i = 0 To UBound(aID) - 1
            ' Each row is deleted only after its slot has been reset on this form, so a release
            ' stays queued until a tick applies it. The ID is joined into the statement text.
            Conn.EjecutaSQL("DELETE FROM LIBERAR WHERE ID=" & aID(i), C)
        Next
        ' The close matches the conditional open above, so a connection is closed only if one was
        ' opened.
        If UBound(aID) > 0 Then C.Close()
    End Sub

    ''' <summary>
    ''' Opens the order form for table 1 of type M. Editar is False and IDNota is 0, the same note
    ''' value the release step writes for a free slot.
    ''' </summary>
    Private Sub btnVenta_Click(sender As System.Object, e As System.EventArgs) Handles btnVenta.Click
        Dim FComanda As New frmComanda2
        FComanda.Mesa = 1
        FComanda.Tipo = "M"
        FComanda.Editar = False
        FComanda.IDNota = 0
        ' A fixed observations value is passed as it stands.
        FComanda.Observaciones = "[::]"
        ' Shown modally, so this handler waits until the order form closes, and nothing is read
        ' back from it.
        FComanda.ShowDialog()
    End Sub
    ''' <summary>
    ''' Handles btnAbreCajon despite its name. The printer name comes from IMPRESORAPOS in Conf.ini,
    ''' with an empty string when the key is absent, and the drawer command goes to that printer.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnAbreCajon.Click
        Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
        Dim I As String
        I = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Ticket.impresora = I
        Ticket.AbreCajon()
    End Sub
    Private Sub btnRetiroSimple_Click(sender As System.Object, e As System.EventArgs) Handles btnRetiroSimple.Click
        Dim FRetiro As New frmIngresosEgresos
        ' Modal dialog, and nothing is read back from it afterwards.
        FRetiro.ShowDialog()
    End Sub
    Private Sub picTema_Click(sender As System.Object, e As System.EventArgs) Handles picTema.Click
        Dim FConf As New frmConfiguraPOS
        FConf.ShowDialog()
        ' The theme is reloaded only when the dialog reports Ok, so cancelling keeps the current
        ' top image.
        If FConf.Ok = True Then CargaTema()
    End Sub
    ''' <summary>
    ''' Replaces the top panel background with the file named by IMAGENTOP in Tema.ini. It returns
    ''' without change when Tema.ini is missing, the key is empty or the named file does not exist,
    ''' and the current image is kept in each case.
    ''' </summary>
    Private Sub CargaTema()
        Dim I As String
        If File.Exists(AppPath() & "\Tema.ini") = False Then Exit Sub
        I = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "IMAGENTOP", "")
        If Len(I) > 0 Then
            If File.Exists(I) = True Then
                ' The old image is captured before the swap and disposed only after the new one is
                ' assigned, so the panel never holds a disposed image. Image.FromFile keeps its
                ' file open until disposal, so disposing the old image also releases its file.
                Dim Anterior As Image = Panel3.BackgroundImage
                Panel3.BackgroundImage = Image.FromFile(I)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If
    End Sub
End Class

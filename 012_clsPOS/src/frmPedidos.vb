''' <summary>
''' Shows the day's credit and order sales for the current register as a grid of button controls, 42
''' per page in rows of seven. Llenado queries the sales for the chosen date, status and optional
''' customer, and copies each row into the 1-based Catalogo array. It then draws the first page
''' through BotonProductos, and btnSig and btnAnt redraw other pages from that same array. Clicking
''' a button opens the sale's detail and reloads the grid if that form reports Ok, and clicking its
''' label edits the sale's observations. The layout fields intLeft, intTop, Cont and Pagina are
''' shared across calls: intLeft is reset before each page, and intTop is reset by each page's first
''' button.
''' </summary>
Public Class frmPedidos

    ''' <summary>
    ''' One button per sale, indexed like Catalogo from 1, so slot 0 stays empty.
    ''' </summary>
    Dim oBotonInv() As btnPedidos.UserControl1
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    ''' <summary>
    ''' Pixel margin used for the first column and the first row, and as the gap between buttons.
    ''' </summary>
    Dim Inc As Integer = 6
    Dim Cont As Integer = 0
    Dim Pagina As Integer = 0
    Private Catalogo() As sCatalogo
    Private UltIndice As Integer
    ''' <summary>
    ''' After Llenado this is one past the last filled Catalogo slot, so the paging loops use it as
    ''' an exclusive upper bound.
    ''' </summary>
    Dim Indice As Integer = 0
    Private Structure sCatalogo
        Dim ID As Long
        Dim Fecha As Date
        Dim Folio As Long
        Dim Cliente As String
        Dim NombreCliente As String
        Dim Total As Double
        Dim Saldo As Double
        Dim Observaciones As String
        Dim FormaPago As String
    End Structure
    ''' <summary>
    ''' The first fill runs after the saved status is applied, so its status clause is included.
    ''' Setting the status also fires SelectedIndexChanged, which
    ''' writes the same value back to Conf.ini.
    ''' </summary>
    Private Sub frmPedidos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()

        'Status
        cboStatus.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", 0)
        Llenado()

        txtCaja.Texto = GlobalCaja
    End Sub

    Sub Llenado()

        Dim Clausula As String = ""
        Dim ClausulaCliente As String = ""

        Dim intIndice As Integer

        ' The left margin is reset here, while the first button of the page resets intTop.
        intTop = 0
        intLeft = 0 + Inc

        ' Both paging buttons stay disabled until the row count shows whether a second page
        ' exists.
        btnAnt.Enabled = False
        btnSig.Enabled = False

        'Conexion a la base de datos
        Dim cnn As New clsConexiones.clsConexiones
        Dim sqlConn As New SqlClient.SqlConnection
        cnn.Conexion(sqlConn)

        Dim DATOS As New DataTable
        'Status

        If Len(txtCliente.Texto) > 0 Then
            ' Quotes are doubled so a customer key containing an apostrophe stays inside the SQL
            ' string literal.
            ClausulaCliente = " AND CABEZAS.CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "'"
        End If
        ' Index 0 adds no clause and shows every sale. Index 1 keeps sales whose payments don't
        ' match the total, and index 2 keeps fully paid ones.
        Select Case cboStatus.SelectedIndex
            Case 0
            Case 1
                Clausula = "  AND CABEZAS.TOTAL<>CABEZAS.PAGO"
            Case 2
                Clausula = " AND CABEZAS.TOTAL= CABEZAS.PAGO"
        End Select


        Dim FechaSQL As String = txtFecha.Fecha.ToString("yyyyMMdd")
        ' Only CRED or PED sales of this date and register are listed, leaving out DEVPOS records
        ' and status C. SALDO is computed in SQL as TOTAL minus PAGO.
        Dim strSQL As String = "SELECT        dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL, dbo.CABEZAS.TOTAL - dbo.CABEZAS.PAGO AS [SALDO], dbo.CABEZAS.OBSERVACIONES, " & _
                               " dbo.CABEZAS.DIRECCION, dbo.CABEZAS.FORMA_PAGO " & _
                               " FROM  dbo.CABEZAS INNER JOIN " & _
                               " dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
                               " WHERE CABEZAS.FORMA_PAGO IN('CRED','PED') AND CABEZAS.TIPO<>'DEVPOS' " & _
                               " AND CABEZAS.STATUS<>'C' " & _
                               " AND CABEZAS.FECHA='" & FechaSQL & "'" & Clausula & ClausulaCliente & " AND CABEZAS.CAJA=" & GlobalCaja & " ORDER BY ID"

        DATOS = cnn.LeerSQL(strSQL, sqlConn)

        ' The rows are already copied into DATOS, so the connection can be closed before the
        ' arrays are built.
        sqlConn.Close()
        ' ReDim takes an upper bound, so Count gives Count+1 slots, and that lets the loop below
        ' fill indices 1 to Count.
        ReDim oBotonInv(DATOS.Rows.Count)

        ReDim Catalogo(DATOS.Rows.Count)


        LimpiarPanel()
        Indice = 1

        Pagina = 0
        For Each reg In DATOS.Rows
            With DATOS
                Catalogo(Indice).ID = reg("ID")
                Catalogo(Indice).Fecha = reg("FECHA")
                Catalogo(Indice).Folio = reg("FOLIO")
                Catalogo(Indice).Cliente = reg("CLIENTE")
                Catalogo(Indice).FormaPago = reg("FORMA_PAGO")
                ' For the counter customer MOSTR, the name shown comes from the sale's DIRECCION
                ' (left blank when null), and the observations field shows the customer code
                ' itself.
                If reg("CLIENTE") = "MOSTR" Then
                    If reg("DIRECCION") IsNot DBNull.Value Then
                        Catalogo(Indice).NombreCliente = reg("DIRECCION")
                    End If
                    Catalogo(Indice).Observaciones = reg("CLIENTE")
                Else
                    Catalogo(Indice).NombreCliente = reg("NOMBRE")
                    Catalogo(Indice).Observaciones = reg("OBSERVACIONES")
                End If

                Catalogo(Indice).Total = reg("TOTAL")
                Catalogo(Indice).Saldo = reg("SALDO")
            End With
            Indice += 1
        Next

        Dim IndiceLoop As Integer
        IndiceLoop = 1
        ' With 100 rows, Indice ends at 101, and this loop draws entries 1 to 42 and leaves
        ' IndiceLoop at 43.
        Do While IndiceLoop <= ((42 * Pagina) + 42) And IndiceLoop < Indice
            BotonProductos(IndiceLoop)
            IndiceLoop += 1
        Loop

        ' Any entry left undrawn means more pages exist, so Next is enabled. In the 100-row
        ' example, 43 < 101.
        If IndiceLoop < Indice Then
            Pagina = 0
            UltIndice = IndiceLoop

            btnSig.Enabled = True
        End If


    End Sub
    Private Sub BotonProductos(ByVal intIndice As Integer)

        ' Reduces the global index to a 1-42 position within its page. For example, 50 becomes 8
        ' and 130 becomes 4.
        Cont = ((intIndice - 1) Mod 42) + 1
        If Cont >= 169 Then
            Cont -= 168
        ElseIf Cont >= 127 Then
            Cont -= 126
        ElseIf Cont >= 85 Then
            Cont -= 84
        ElseIf Cont >= 43 Then
            Cont -= 42
        End If

        ' Entries 1 to 7 form the top row. Each later multiple-of-seven boundary (8, 15, 22, 29,
        ' 36) starts a new row 98 pixels lower at the left margin, giving six rows per page.
        If Cont <= 7 Then
            intTop = 0 + Inc
        ElseIf Cont = 8 Or Cont = 15 Or Cont = 22 Or Cont = 29 Or Cont = 36 Then
            intTop = intTop + 98
            intLeft = 0 + Inc
        End If



        oBotonInv(intIndice) = New btnPedidos.UserControl1
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)

        oBotonInv(intIndice).NombreCliente = Catalogo(intIndice).NombreCliente
        oBotonInv(intIndice).Total = Catalogo(intIndice).Total
        oBotonInv(intIndice).Saldo = Catalogo(intIndice).Saldo
        oBotonInv(intIndice).Folio = Catalogo(intIndice).Folio
        oBotonInv(intIndice).Fecha = Catalogo(intIndice).Fecha
        oBotonInv(intIndice).ID = Catalogo(intIndice).ID
        ' The button keeps its array index, and EventoLbl gets that index back to update this same
        ' button.
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Observaciones = Catalogo(intIndice).Observaciones
        oBotonInv(intIndice).FormaPago = Catalogo(intIndice).FormaPago



        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ' Sales that still have a balance are drawn grey.
        If oBotonInv(intIndice).Saldo > 0 Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(181, 181, 181)
        End If
        panelP.Controls.Add(oBotonInv(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If

        ' Handlers are added to each new button. LimpiarPanel disposes the old buttons before a
        ' page is redrawn.
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoClick
        AddHandler oBotonInv(intIndice).lblClick, AddressOf EventoLbl
        ' The next column is spaced by the sample button's width plus 6 pixels, so btnMuestra's
        ' size sets the grid pitch.
        intLeft = intLeft + (btnMuestra.Width + 6)

    End Sub

    Private Sub EventoClick(ByVal Tag As Long)
        ' The sale's ID is passed to the detail form, and the grid is rebuilt only when that form
        ' reports Ok, which may change totals or status.
        Dim oFrm As New frmInfoNota
        oFrm.ID = Tag
        oFrm.ShowDialog()

        'Llenar de nuevo
        If oFrm.Ok Then
            Llenado()
        End If
    End Sub
    Private Sub EventoLbl(ByVal Tag As Long, ByVal Indice As Long)
        Dim strObservaciones As String

        ' InputBox returns an empty string on Cancel, so an empty entry leaves the database
        ' unchanged.
        strObservaciones = InputBox("Nombre", "", "")
        If strObservaciones <> "" Then
            Dim cnn As New clsConexiones.clsConexiones
            Dim sqlConn As New SqlClient.SqlConnection
            cnn.Conexion(sqlConn)

            ' The text is saved by sale ID with quotes doubled, and then the on-screen button is
            ' updated without a full reload.
            cnn.EjecutaSQL("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(strObservaciones, "'", "''") & "' WHERE ID=" & Tag, sqlConn)

            sqlConn.Close()

            oBotonInv(Indice).Observaciones = strObservaciones
        End If

    End Sub
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' The form is hidden rather than closed, so its filters and date are kept for the next
        ' time it is shown.
        Me.Hide()
    End Sub
    Private Sub btnMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Llenado()
    End Sub
    Private Sub btnAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnterior.Click
        ' The date steps back one day and the grid is rebuilt for the new date. btnSiguiente does
        ' the same going forward.
        txtFecha.Fecha = txtFecha.Fecha.AddDays(-1)
        Llenado()
    End Sub
    Private Sub btnSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSiguiente.Click
        txtFecha.Fecha = txtFecha.Fecha.AddDays(1)
        Llenado()
    End Sub
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim frm As New clsClientes.clsClientes
        With frm
            .Mostrar()

            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        frm = Nothing
        txtCliente.Enfoca()

    End Sub


    Private Sub txtCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub


    ''' <summary>
    ''' Runs when the customer box loses focus and fills in the customer's name. An empty key exits
    ''' early, and an unknown key shows a message and clears the name.
    ''' </summary>
    Private Sub DatosCliente()

        Dim ImporteCargoAbono As Double = 0
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            Exit Sub
        End If

        'Conexion a la base de datos
        Dim cnn As New clsConexiones.clsConexiones
        Dim sqlConn As New SqlClient.SqlConnection
        cnn.Conexion(sqlConn)

        Dim DATOS2 As DataRow
        Dim TDatosClientes As DataTable

        TDatosClientes = cnn.LeerSQL("SELECT NOMBRE,  SALDO, LIM_CREDITO FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", sqlConn)

        If TDatosClientes.Rows.Count = 0 Then
            sqlConn.Close()
            Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
            txtNombreCliente.Texto = ""
            Exit Sub
        End If

        DATOS2 = TDatosClientes.Rows(0)

        txtNombreCliente.Texto = DATOS2("NOMBRE")
        sqlConn.Close()
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()


    End Sub

    Private Sub cboStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboStatus.SelectedIndexChanged
        ' The selected status is stored so the next load restores it.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", cboStatus.SelectedIndex)
    End Sub


    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = 0 + Inc
        LimpiarPanel()
        Dim IndiceLoop As Integer
        IndiceLoop = ((42 * Pagina) + 1)
        ' In the 100-row example, page 1 draws 43 to 84 and leaves Next enabled. Page 2 stops at
        ' 100 because IndiceLoop reaches Indice, so Next is then disabled.
        Do While IndiceLoop <= (42 * Pagina) + 42 And IndiceLoop < Indice
            BotonProductos(IndiceLoop)
            IndiceLoop += 1
        Loop

        If IndiceLoop < Indice Then

            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub

    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim IndiceLoop As Integer
        IndiceLoop = ((42 * Pagina) + 1)
        intLeft = 0 + Inc
        LimpiarPanel()
        ' Going back only reaches pages that were full before, because Next was enabled only when
        ' entries remained. That is why this loop draws all 42 slots.
        For IndiceLoop = IndiceLoop To ((42 * Pagina) + 42)
            BotonProductos(IndiceLoop)
        Next

        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True
    End Sub

    Private Sub LimpiarPanel()
        ' The controls are copied into an array first so the panel can be cleared and the old
        ' buttons disposed without changing the collection while it is looped over. btnMuestra is
        ' removed but not disposed, because its width is still used for spacing.
        Dim Controles(panelP.Controls.Count - 1) As Control
        panelP.Controls.CopyTo(Controles, 0)
        panelP.Controls.Clear()
        For Each c As Control In Controles
            If TypeOf c Is btnPedidos.UserControl1 AndAlso c IsNot btnMuestra Then
                c.Dispose()
            End If
        Next
    End Sub

    Private Sub btnMuestra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMuestra.Load

    End Sub
End Class

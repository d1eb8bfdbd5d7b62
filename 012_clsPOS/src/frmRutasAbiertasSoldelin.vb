''' <summary>
''' Shows the routes recorded for one date as a grid of clickable buttons, filtered by status, and
''' opens a route's detail when a button is clicked. Llenado queries RUTAS, copies each row into the
''' Catalogo array and then draws the first page through BotonProductos. btnSig and btnAnt redraw
''' other pages using the shared Pagina, Indice and layout fields intTop and intLeft. Every refill
''' starts again at page zero, and the panel is cleared with LimpiarPanel before each page is drawn.
''' A separate customer key box looks up the customer's name when it loses focus.
''' </summary>
Public Class frmRutasAbiertasSoldelin
    ''' <summary>
    ''' One button per catalogue entry, indexed the same as Catalogo, so index i in both arrays
    ''' refers to the same route.
    ''' </summary>
    Dim oBotonInv() As btnPedidos.UserControl1
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    ''' <summary>
    ''' Margin in pixels for the first row and first column, and the left start after each row
    ''' break.
    ''' </summary>
    Dim Inc As Integer = 6
    Dim Cont As Integer = 0
    Dim Pagina As Integer = 0
    Private Catalogo() As sCatalogo
    Dim UltIndice As Integer
    Dim Indice As Integer = 0
    Private fntBoton As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
    ''' <summary>
    ''' Holds one RUTAS row; Folio and ID both take the ID column, and Cliente and NombreCliente
    ''' both take CHOFER.
    ''' </summary>
    Private Structure sCatalogo
        Dim ID As Long
        Dim Fecha As Date
        Dim Folio As Long
        Dim Cliente As String
        Dim NombreCliente As String
        Dim Total As Double
        Dim Saldo As Double
        Dim Observaciones As String
        Dim Status As String
    End Structure

    Private Sub frmRutasABiertasSoldelin_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtFecha.Fecha = DameFechaPOS()
        ' The saved status index is applied before the first fill. Setting SelectedIndex raises
        ' SelectedIndexChanged, which writes the same value back to Conf.ini.
        cboStatus.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", 0)
        Llenado()
        txtCaja.Texto = GlobalCaja
    End Sub

    ''' <summary>
    ''' Rebuilds the catalogue for the selected date and status, clears the panel and draws page
    ''' zero; Next is enabled only when more entries remain.
    ''' </summary>
    Public Sub Llenado()
        Dim ord As Integer
        Dim oconexion As New clsConexiones.clsConexiones
        Dim oConView As New System.Data.SqlClient.SqlConnection
        Dim odatos As New DataTable
        Dim Query As String
        Dim Fecha As String
        Dim FechaS As String
        Dim strStatus As String = ""
        Dim obj As Object
        intTop = 0
        intLeft = 0 + Inc
        btnAnt.Enabled = False
        btnSig.Enabled = False
        oconexion.Conexion(oConView)
        odatos = New DataTable

        ' Index 0 adds no condition, index 1 excludes status 'P', and index 2 keeps only status
        ' 'P'.
        Select Case cboStatus.SelectedIndex
            Case 0
            Case 1
                strStatus = "  AND STATUS <>'P'"
            Case 2
                strStatus = " AND STATUS ='P'"
        End Select
        Fecha = ""
        FechaS = ""
        ' The date is compared as an eight-digit year-month-day string.
        Fecha = txtFecha.Fecha.ToString("yyyyMMdd")
        Query = "SELECT ID, FECHA, CHOFER, HORA_SALIDA, RUTAS.HORA_LLEGADA, STATUS, TOTAL, SALDO, RUTA " & _
                " FROM RUTAS" & _
                " WHERE FECHA='" & Fecha & "'" & strStatus & _
                " ORDER BY ID"


        odatos = oconexion.LeerSQL(Query, oConView)
        oConView.Close()

        ' ReDim takes an upper bound, so both arrays have one slot more than the row count; Indice
        ' ends equal to the row count and marks the end of valid entries.
        ReDim oBotonInv(odatos.Rows.Count)
        ReDim Catalogo(odatos.Rows.Count)

        LimpiarPanel()
        Indice = 0
        Pagina = 0
        For Each obj In odatos.Rows
            Catalogo(Indice).ID = obj("ID")
            Catalogo(Indice).Fecha = obj("FECHA")
            Catalogo(Indice).Folio = obj("ID")
            Catalogo(Indice).Cliente = obj("CHOFER")
            Catalogo(Indice).Status = obj("STATUS")
            Catalogo(Indice).NombreCliente = obj("CHOFER")
            Catalogo(Indice).Observaciones = obj("RUTA")

            Catalogo(Indice).Total = obj("TOTAL")
            Catalogo(Indice).Saldo = obj("SALDO")
            Indice = Indice + 1
        Next

        ord = 0
        ' The first page holds indices 0 to 41, which is 42 buttons in six rows of seven; later
        ' pages hold 41 each.
        Do While ord <= 41 * Pagina + 41 And ord < Indice
            BotonProductos(ord)
            ord = ord + 1
        Loop
        ' With 50 rows the loop stops at ord = 42, so Next is enabled to show indices 42 to 49.
        If ord < Indice Then
            Pagina = 0
            UltIndice = ord
            btnSig.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Creates, places and wires the button for one catalogue entry. Its position comes from Cont,
    ''' the index relative to the current page: page p above 0 starts at 41p+1, so on page 1 index
    ''' 42 gives Cont 0.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)

        Cont = intIndice
        If Pagina > 0 Then
            Cont = Cont - (41 * Pagina + 1)
        End If
        ' Cont 0 to 6 forms the first row at top Inc. At each multiple of 7 the top moves down 98
        ' pixels and left returns to Inc; otherwise the running intLeft is kept.
        If Cont <= 6 Then
            intTop = 0 + Inc
        Else
            If Cont = 7 Or Cont = 14 Or Cont = 21 Or Cont = 28 Or Cont = 35 Or Cont = 42 Or Cont = 49 Then
                intTop = intTop + 98
                intLeft = 0 + Inc
            End If
        End If
        oBotonInv(intIndice) = New btnPedidos.UserControl1


        oBotonInv(intIndice).Location = New System.Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).NombreCliente = Catalogo(intIndice).NombreCliente
        oBotonInv(intIndice).Total = Catalogo(intIndice).Total
        oBotonInv(intIndice).Folio = Catalogo(intIndice).Folio
        oBotonInv(intIndice).Fecha = Catalogo(intIndice).Fecha

        oBotonInv(intIndice).ID = Catalogo(intIndice).ID

        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Observaciones = Catalogo(intIndice).Observaciones
        oBotonInv(intIndice).Status = Catalogo(intIndice).Status
        ' Status "A" shows SALDO directly, and any other status shows TOTAL minus SALDO, so Total
        ' 500 and Saldo 200 give 300.
        If Catalogo(intIndice).Status = "A" Then
            oBotonInv(intIndice).Saldo = Catalogo(intIndice).Saldo
        Else
            oBotonInv(intIndice).Saldo = Catalogo(intIndice).Total - Catalogo(intIndice).Saldo
        End If

        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = fntBoton

        ' Gray marks a button whose shown balance is positive.
        If oBotonInv(intIndice).Saldo > 0 Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(181, 181, 181)
        End If
        panelP.Controls.Add(oBotonInv(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If

        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoClick
        AddHandler oBotonInv(intIndice).lblClick, AddressOf EventoLbl

        ' The next button goes one template-button width plus 6 pixels to the right, so
        ' btnMuestra's width sets the column pitch.
        intLeft = intLeft + btnMuestra.Width + 6

    End Sub


    ''' <summary>
    ''' Opens the route detail modally with the value the button raised, and disposes the form after
    ''' it closes; the grid is not refilled afterwards.
    ''' </summary>
    Private Sub EventoClick(ByVal Tag As Long)
        Dim frm As frmVerRutaSoldelin
        frm = New frmVerRutaSoldelin
        frm.ID = Tag
        frm.ShowDialog()
        frm.Dispose()


    End Sub
    Private Sub EventoLbl(ByVal Tag As Long, ByVal Indice As Long)

    End Sub
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Hide()
    End Sub

    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        Llenado()
    End Sub

    ''' <summary>
    ''' Moves the date back one day and refills, which also resets paging to the first page.
    ''' </summary>
    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Dim Fecha As Date
        Fecha = txtFecha.Fecha
        Fecha = Fecha.AddDays(-1)
        txtFecha.Fecha = Fecha
        Llenado()
    End Sub

    Private Sub btnSiguiente_Click(sender As Object, e As EventArgs) Handles btnSiguiente.Click
        Dim Fecha As Date
        Fecha = txtFecha.Fecha
        Fecha = Fecha.AddDays(1)
        txtFecha.Fecha = Fecha
        Llenado()
    End Sub

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim oCte As New clsClientes.clsClientes
        With oCte
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With

        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load

    End Sub

    ''' <summary>
    ''' Looks up the typed key in CLIENTES, doubling single quotes in it. An empty key returns at
    ''' once, and an unknown key shows a message and clears the name box.
    ''' </summary>
    Private Sub DatosCliente()
        Dim oconexion As clsConexiones.clsConexiones
        Dim ConView As SqlClient.SqlConnection
        Dim rowDatos As DataRow
        Dim dtDatos As DataTable

        Dim Saldo As Double = 0
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            Exit Sub
        End If
        oconexion = New clsConexiones.clsConexiones
        ConView = New System.Data.SqlClient.SqlConnection
        oconexion.Conexion(ConView)


        dtDatos = oconexion.LeerSQL("SELECT NOMBRE,  SALDO, LIM_CREDITO FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", ConView)
        If dtDatos.Rows.Count = 0 Then
            ConView.Close()
            Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)

            txtNombreCliente.Texto = ""
            Exit Sub

        End If
        rowDatos = dtDatos.Rows(0)
        txtNombreCliente.Texto = rowDatos!NOMBRE
        ConView.Close()


    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    ''' <summary>
    ''' Saves the chosen status index so the next load of the form restores it; it does not refill
    ''' the grid by itself.
    ''' </summary>
    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", cboStatus.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Page p shows indices 41p+1 to 41p+41, or up to the last entry, so page 1 is 42 to 82. Next
    ''' stays enabled only while entries remain past the page.
    ''' </summary>
    Private Sub btnSig_Click(sender As Object, e As EventArgs) Handles btnSig.Click
        Dim ord As Integer


        Pagina = Pagina + 1
        intLeft = 0 + Inc

        LimpiarPanel()
        ord = 41 * Pagina + 1
        Do While ord <= 41 * Pagina + 41 And ord < Indice

            BotonProductos(ord)
            ord = ord + 1
        Loop
        If ord < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub


    ''' <summary>
    ''' The start is recomputed: page 0 runs from 0 to 41 and page 1 from 42 to 82. Earlier pages
    ''' are full, since Next only moved past them when more entries existed.
    ''' </summary>
    Private Sub btnAnt_Click(sender As Object, e As EventArgs) Handles btnAnt.Click
        Dim ord As Integer


        Pagina = Pagina - 1
        ord = 41 * Pagina
        If Pagina > 0 Then ord = ord + 1
        intLeft = 0 + Inc
        LimpiarPanel()
        For ord = ord To 41 * Pagina + 41


            BotonProductos(ord)
        Next
        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True

    End Sub

    ''' <summary>
    ''' Removes controls one at a time from the front until the panel is empty, and disposes each
    ''' one except btnMuestra, which stays alive because its Width sets the button spacing.
    ''' </summary>
    Private Sub LimpiarPanel()
        Dim ctl As Control
        Do While panelP.Controls.Count > 0
            ctl = panelP.Controls(0)
            panelP.Controls.RemoveAt(0)
            If ctl IsNot btnMuestra Then ctl.Dispose()
        Loop
    End Sub

    Private Sub btnMuestra_Load(sender As Object, e As EventArgs) Handles btnMuestra.Load

    End Sub

End Class

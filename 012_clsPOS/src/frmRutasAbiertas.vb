' Shows the routes recorded for one date as tiles in a panel, with 42 tiles on the first page and
' 41 on each later page, and opens a route's detail form when a tile is clicked. Llenado queries
' RUTAS for the date in txtFecha and the status chosen in cboStatus, copies the rows into Catalogo
' and draws page 0. btnSig and btnAnt redraw other pages from Catalogo without querying again.
' BotonProductos builds one tile from the shared fields Pagina, intTop and intLeft, which its
' callers set before each page. The status filter is kept in Conf.ini between sessions.
Imports clsPOS.modPOS

Imports ClassLibrary1
Public Class frmRutasAbiertas

    ''' <summary>
    ''' One tile per route, indexed like Catalogo; only tiles of the page on screen exist.
    ''' </summary>
    Private oBotonInv() As btnPedidos.UserControl1
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    Private Inc As Integer = 6
    Private Cont As Integer = 0
    ''' <summary>
    ''' Zero-based page on screen: page 0 holds indices 0 to 41, and page n above 0 holds 41n+1 to
    ''' 41n+41.
    ''' </summary>
    Private Pagina As Integer = 0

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
    Private Catalogo() As sCatalogo
    Private UltIndice As Integer
    ''' <summary>
    ''' Count of rows loaded by the last Llenado; the paging loops stop before this index.
    ''' </summary>
    Private Indice As Integer = 0
    Private Sub frmPedidos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtFecha.Fecha = modPOS.DameFechaPOS()
        ' Restores the filter saved by cboStatus_SelectedIndexChanged, with 0 passed as the
        ' default.
        cboStatus.SelectedIndex = ObtenerDatosIni(modPOS.AppPath & "\Conf.ini", "DATOS", "INDEXPEDIDOS", 0)
        Llenado()

        txtCaja.Texto = GlobalCaja
    End Sub

    Public Sub Llenado()
        intTop = 0
        ' The paging buttons start disabled, and btnSig is enabled below only when the rows don't
        ' fit on page 0.
        intLeft = 0 + Inc
        btnAnt.Enabled = False
        btnSig.Enabled = False

        Dim strSQL As String
        Dim ConexionAdmin As New clsConexiones.clsConexiones
        Dim conn_Admin As New SqlClient.SqlConnection
        ConexionAdmin.Conexion(conn_Admin)
        Dim dtTickets As New DataTable

        Dim strCondicion As String = ""
        Dim strFecha As String = ""

        ' Index 0 adds no filter, 1 keeps routes whose STATUS is not 'P', and 2 keeps only STATUS
        ' 'P'.
        Select Case cboStatus.SelectedIndex
            Case 0 'todos
            Case 1 ' no liberada
                strCondicion = "  AND STATUS <>'P'"
            Case 2 ' liberada
                strCondicion = " AND STATUS ='P'"
        End Select

        Dim oDoc As Object
        Dim intIndice As Integer
        Dim fga As String
        fga = txtFecha.Fecha.ToString("yyyyMMdd")


        strSQL = "SELECT ID, FECHA, CHOFER, HORA_SALIDA, RUTAS.HORA_LLEGADA, STATUS, TOTAL, SALDO, RUTA  FROM RUTAS WHERE FECHA='" & fga & "'" & strCondicion & " ORDER BY ID"
        dtTickets = ConexionAdmin.LeerSQL(strSQL, conn_Admin)
        conn_Admin.Close()
        ' Both arrays get one slot more than the row count; only indices below Indice are filled.
        ReDim oBotonInv(dtTickets.Rows.Count)
        ReDim Catalogo(dtTickets.Rows.Count)
        ' Disposes the previous tiles and their fonts before the panel is emptied.
        LimpiarPanel()
        panelP.Controls.Clear()
        Indice = 0
        Pagina = 0
        For Each oDoc In dtTickets.Rows
            Catalogo(Indice).ID = oDoc("ID")
            Catalogo(Indice).Fecha = oDoc("FECHA")
            ' The route ID doubles as the folio, and CHOFER fills both client fields, so the tile
            ' shows the driver.
            Catalogo(Indice).Folio = oDoc("ID")
            Catalogo(Indice).Cliente = oDoc("CHOFER")
            Catalogo(Indice).Status = oDoc("STATUS")
            Catalogo(Indice).NombreCliente = oDoc("CHOFER")
            Catalogo(Indice).Observaciones = oDoc("RUTA")
            Catalogo(Indice).Total = oDoc("TOTAL")
            Catalogo(Indice).Saldo = oDoc("SALDO")

            Indice += 1
        Next

        ' A loop that runs to the end leaves intIndice at 42. With 50 rows, 42 < 50 enables
        ' btnSig; with exactly 42 rows it stays disabled.
        For intIndice = 0 To 41 * (Pagina) + 41
            If intIndice >= Indice Then Exit For
            BotonProductos(intIndice)

        Next

        If intIndice < Indice Then
            Pagina = 0
            UltIndice = intIndice
            btnSig.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Lays tiles out in rows of seven, each 98 pixels below the last, so 42 tiles fill six rows.
    ''' Cont is the position of the tile on the current page. For example, index 9 gives Cont 9, which is the third tile
    ''' of the second row.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        ' Subtracting 41*Pagina+1 maps the first tile of a later page to Cont 0. On page 1, index
        ' 42 gives 0 and index 82 gives 40.
        If Cont >= 42 Then
            Cont = Cont - 41 * Pagina - 1
        End If
        ' intTop carries the previous row's value between calls, so tiles must be built in
        ' ascending order within a page.
        If Cont <= 6 Then
            intTop = 0 + Inc
        ElseIf Cont = 7 Or Cont = 14 Or Cont = 21 Or Cont = 28 Or Cont = 35 Or Cont = 42 Or Cont = 49 Then
            intTop = intTop + 98
            intLeft = 0 + Inc
        End If
        oBotonInv(intIndice) = New btnPedidos.UserControl1
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).NombreCliente = Catalogo(intIndice).NombreCliente
        oBotonInv(intIndice).Total = Catalogo(intIndice).Total
        oBotonInv(intIndice).Folio = Catalogo(intIndice).Folio
        oBotonInv(intIndice).Fecha = Catalogo(intIndice).Fecha
        oBotonInv(intIndice).ID = Catalogo(intIndice).ID

        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Observaciones = Catalogo(intIndice).Observaciones
        oBotonInv(intIndice).Status = Catalogo(intIndice).Status
        ' Status A shows the stored SALDO. Any other status shows TOTAL minus SALDO, so TOTAL 500
        ' and SALDO 200 shows 300.
        If Catalogo(intIndice).Status = "A" Then
            oBotonInv(intIndice).Saldo = Catalogo(intIndice).Saldo
        Else
            oBotonInv(intIndice).Saldo = Catalogo(intIndice).Total - Catalogo(intIndice).Saldo
        End If

        oBotonInv(intIndice).Visible = True


        ' Each tile gets its own Font object, which LimpiarPanel later disposes.
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        If oBotonInv(intIndice).Saldo > 0 Then 'NO ESTA LIQUIDADO
            oBotonInv(intIndice).BackColor = Color.FromArgb(181, 181, 181)
        End If


        panelP.Controls.Add(oBotonInv(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If


        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoClick
        AddHandler oBotonInv(intIndice).lblClick, AddressOf EventoLbl

        ' The next tile goes one btnMuestra width plus 6 pixels to the right; btnMuestra serves
        ' only as the size template.
        intLeft = intLeft + btnMuestra.Width + 6
    End Sub


    ''' <summary>
    ''' Shows the route whose ID the tile passed, modally, and disposes the form once it closes.
    ''' </summary>
    Private Sub EventoClick(ByVal Tag As Long)
        Dim frmVer As New frmVerRuta
        frmVer.ID = Tag
        frmVer.ShowDialog()
        frmVer.Dispose()
    End Sub
    Private Sub EventoLbl(ByVal Tag As Long, ByVal Indice As Long)

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Hide()
    End Sub

    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        Llenado()
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        ' Moving the date a day back or forward requeries the data and returns to page 0.
        txtFecha.Fecha = txtFecha.Fecha.AddDays(-1)
        Llenado()
    End Sub

    Private Sub btnSiguiente_Click(sender As Object, e As EventArgs) Handles btnSiguiente.Click
        txtFecha.Fecha = txtFecha.Fecha.AddDays(1)
        Llenado()
    End Sub

    ''' <summary>
    ''' Copies the chosen key only if the lookup was confirmed; focus returns to the key box either
    ''' way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim oAyuda As New clsClientes.clsClientes
        With oAyuda
            .Mostrar()
            If .OK = True Then
                txtCliente.Texto = .Clave
            End If
        End With
        oAyuda = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load

    End Sub
    Private Sub DatosCliente()
        Dim ConexionAdmin As clsConexiones.clsConexiones
        Dim conn_Admin As SqlClient.SqlConnection
        Dim dtCliente As DataTable
        Dim drCliente As DataRow
        Dim dblMontoNota As Double = 0

        ' An empty key skips the query and leaves the name as it is.
        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Texto = ""
            Exit Sub
        End If
        ConexionAdmin = New clsConexiones.clsConexiones
        conn_Admin = New SqlClient.SqlConnection
        ConexionAdmin.Conexion(conn_Admin)

        ' Single quotes in the key are doubled so the value stays one SQL string literal.
        dtCliente = ConexionAdmin.LeerSQL("SELECT NOMBRE,  SALDO, LIM_CREDITO FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", conn_Admin)
        ' An unknown key shows a message and clears the name but keeps the typed key.
        If dtCliente.Rows.Count = 0 Then
            conn_Admin.Close()
            modPOS.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
            txtNombreCliente.Texto = ""
            Exit Sub
        End If
        drCliente = dtCliente.Rows(0)
        conn_Admin.Close()
        txtNombreCliente.Texto = drCliente("NOMBRE")


    End Sub
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        ' Only saves the choice for the next load; the list changes only when Llenado runs again,
        ' for example through btnMostrar.
        modPOS.EscribirDatosIni(modPOS.AppPath & "\Conf.ini", "DATOS", "INDEXPEDIDOS", cboStatus.SelectedIndex)
    End Sub

    Private Sub btnSig_Click(sender As Object, e As EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = 0 + Inc
        LimpiarPanel()
        panelP.Controls.Clear()
        Dim intIndice As Integer
        ' Page 1 covers 42 to 82 and page 2 covers 83 to 123. A loop that runs to the end leaves
        ' intIndice one past the page for the btnSig test.
        For intIndice = 41 * (Pagina) + 1 To 41 * (Pagina) + 41
            If intIndice >= Indice Then Exit For
            BotonProductos(intIndice)

        Next

        If intIndice < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True

    End Sub

    Private Sub btnAnt_Click(sender As Object, e As EventArgs) Handles btnAnt.Click

        Pagina -= 1
        Dim intIndice As Integer

        ' Page 0 starts at 0 and later pages at 41*Pagina+1. Earlier pages are full, because
        ' btnSig was enabled only when more rows existed, so this loop has no end-of-rows test.
        intIndice = 41 * (Pagina)
        If Pagina > 0 Then intIndice += 1
        intLeft = 0 + Inc

        LimpiarPanel()
        panelP.Controls.Clear()
        For intIndice = intIndice To 41 * (Pagina) + 41
            BotonProductos(intIndice)
        Next

        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True

    End Sub
    Private Sub LimpiarPanel()
        ' Walks backward because disposing a control removes it from panelP.Controls, which would
        ' shift the indices of a forward loop.
        For i As Integer = panelP.Controls.Count - 1 To 0 Step -1
            Dim ctl As Control = panelP.Controls(i)
            If ctl Is btnMuestra Then Continue For
            Dim fnt As Font = ctl.Font
            ctl.Dispose()
            ' A font is disposed only when it is not the panel's own font.
            If fnt IsNot panelP.Font Then fnt.Dispose()
        Next
    End Sub
    Private Sub btnMuestra_Load(sender As Object, e As EventArgs) Handles btnMuestra.Load

    End Sub
End Class

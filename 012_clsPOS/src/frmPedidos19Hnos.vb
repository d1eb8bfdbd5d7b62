' Shows the current register's credit and order notes as paged tiles in a panel, filtered by date
' range, client and payment status. Llenado runs the query, fills Catalogo and draws the first
' page. btnSig and btnAnt redraw other pages from that same array, sharing the Pagina, Indice and
' layout cursor fields with BotonProductos. LimpiarPanel runs before each redraw so the previous
' page's tiles are removed and disposed. Clicking a tile opens the note detail, and clicking its
' label records a delivery person; both reload the list afterwards.
Imports clsConexiones
Imports clsPOS.modPOS
Imports System.Data.SqlClient


Public Class frmPedidos19Hnos
    ''' <summary>
    ''' Tile controls, one slot per loaded record, indexed the same way as Catalogo.
    ''' </summary>
    Dim oBotonInv() As btnPedidos19.UserControl1
    ''' <summary>
    ''' Layout cursor, together with intLeft; BotonProductos advances it and each page redraw resets
    ''' it.
    ''' </summary>
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    ''' <summary>
    ''' Margin in pixels from the panel's top and left edges.
    ''' </summary>
    Private Inc As Integer = 6
    Private Cont As Integer = 0
    Private Pagina As Integer = 0
    Private Catalogo() As sCatalogo
    ''' <summary>
    ''' Client keys aligned with cboCliente items; slot 0 stays empty because item 0 is the blank
    ''' entry meaning all clients.
    ''' </summary>
    Private Clave() As String
    Private UltIndice As Integer
    ''' <summary>
    ''' After Llenado this holds the number of records loaded, and the paging loops stop below it.
    ''' </summary>
    Private Indice As Integer = 0

    Private Structure sCatalogo
        Public ID As Long
        Public Fecha As DateTime
        Public Folio As Long
        Public Cliente As String
        Public NombreCliente As String
        Public Total As Double
        Public Saldo As Double
        Public Observaciones As String
        Public FormaPago As String
    End Structure

    Private Sub frmPedidos19Hnos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim oConn As New clsConexiones.clsConexiones

        txtFechaI.Fecha = DameFechaPOS()
        txtFechaF.Fecha = DameFechaPOS()

        Dim cnn As New SqlConnection
        oConn.Conexion(cnn)

        Dim dt As New DataTable

        dt = oConn.LeerSQL("SELECT CLAVE, NOMBRE FROM CLIENTES ORDER BY NOMBRE", cnn)
        cnn.Close()

        ' Starting at 1 makes Clave(i) match the combo index of the name just added after the
        ' blank entry.
        Dim i As Integer = 1

        cboCliente.Items.Add("")

        For Each Row In dt.Rows
            cboCliente.Items.Add(Row("NOMBRE"))
            ReDim Preserve Clave(i)
            Clave(i) = Row("CLAVE")
            i = i + 1
        Next


        ' Restores the last chosen status filter; setting SelectedIndex fires
        ' cboStatus_SelectedIndexChanged, which writes the same value back.
        cboStatus.SelectedIndex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", 0)

    End Sub

    Sub Llenado()

        intTop = 0
        intLeft = 0 + Inc
        btnAnt.Enabled = False
        btnSig.Enabled = False


        Dim oConn As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        oConn.Conexion(cnn)

        Dim dt As New DataTable

        Dim i As Integer
        Dim strFiltro As String

        strFiltro = ""
        ' Index 0 adds no filter, 1 keeps notes with a pending balance (TOTAL differs from PAGO),
        ' 2 keeps fully paid ones.
        Select Case cboStatus.SelectedIndex
            Case 0
            Case 1 : strFiltro = "  AND CABEZAS.TOTAL<>CABEZAS.PAGO"
            Case 2 : strFiltro = " AND CABEZAS.TOTAL= CABEZAS.PAGO"
        End Select

        Dim strSQL As String

        ' Both dates are written as yyyyMMdd literals, so when both pickers show the same day,
        ' only that day's notes match.
        strSQL = " BETWEEN '" & txtFechaI.Fecha.ToString("yyyyMMdd") & "' AND '" & txtFechaF.Fecha.ToString("yyyyMMdd") & "'"

        If cboCliente.SelectedIndex > 0 Then
            strSQL = strSQL & " AND CABEZAS.CLIENTE='" & Replace(Clave(cboCliente.SelectedIndex), "'", "''") & "' "
        End If


        ' Only CRED or PED notes whose status is not C and whose register is modPOS.GlobalCaja are
        ' read; SALDO is computed as TOTAL minus PAGO.
        dt = oConn.LeerSQL("SELECT        dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL, dbo.CABEZAS.TOTAL - dbo.CABEZAS.PAGO AS [SALDO], dbo.CABEZAS.OBSERVACIONES,  dbo.CABEZAS.DIRECCION, dbo.CABEZAS.FORMA_PAGO  FROM  dbo.CABEZAS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE  WHERE CABEZAS.FORMA_PAGO IN('CRED','PED')  AND CABEZAS.STATUS<>'C'  AND CABEZAS.FECHA " & strSQL & strFiltro & " AND CABEZAS.CAJA=" & modPOS.GlobalCaja & " ORDER BY ID", cnn)


        cnn.Close()

        ' ReDim takes an upper bound, so each array gets one slot more than there are rows.
        ReDim oBotonInv(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)

        LimpiarPanel()
        Indice = 0
        Pagina = 0

        For Each Row In dt.Rows
            Catalogo(Indice).ID = Row("ID")
            Catalogo(Indice).Fecha = Row("FECHA")
            Catalogo(Indice).Folio = Row("FOLIO")
            Catalogo(Indice).Cliente = Row("CLIENTE")
            Catalogo(Indice).FormaPago = Row("FORMA_PAGO")
            ' For the PEDIDO client the tile shows DIRECCION instead of the client name, and the
            ' name stays Nothing when DIRECCION is null.
            If Row("CLIENTE") = "PEDIDO" Then
                If Row("DIRECCION") IsNot System.DBNull.Value Then
                    Catalogo(Indice).NombreCliente = Row("DIRECCION")
                End If

                Catalogo(Indice).Observaciones = Row("OBSERVACIONES")
            Else
                Catalogo(Indice).NombreCliente = Row("NOMBRE")
                Catalogo(Indice).Observaciones = Row("OBSERVACIONES")
            End If
            Catalogo(Indice).Total = Row("TOTAL")
            Catalogo(Indice).Saldo = Row("SALDO")
            Indice = Indice + 1
        Next

        i = 0
        ' The first page covers indices 0 to 24, which is 25 tiles; later pages hold 24 each. With
        ' 30 records this draws 0–24 and enables Next.
        Do While i <= 24 * Pagina + 24 And i < Indice
            BotonProductos(i)
            i = i + 1
        Loop

        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If

    End Sub


    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        ' Tiles go in rows of five, counted from the first tile of the page. Positions 0-4 sit at
        ' the top, and every multiple of 5 drops 120 px and returns to the left edge. For example,
        ' position 5 gets top 126.
        If Pagina > 0 Then
            ' Pages after the first start at 24*Pagina+1, so Cont becomes the position within the
            ' page. For example, index 30 on page 1 gives 30 - 25 = 5, which starts the second
            ' row.
            Cont = Cont - (24 * Pagina + 1)
        End If

        If Cont <= 4 Then
            intTop = 0 + Inc
        ElseIf Cont = 5 Or Cont = 10 Or Cont = 15 Or Cont = 20 Or Cont = 25 Or Cont = 30 Or Cont = 35 Then
            intTop = intTop + 120
            intLeft = 0 + Inc
        End If
        ' Each tile gets its own Font, which LimpiarPanel disposes along with the tile.
        oBotonInv(intIndice) = New btnPedidos19.UserControl1
        oBotonInv(intIndice).Location = New System.Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).NombreCliente = Catalogo(intIndice).NombreCliente
        oBotonInv(intIndice).Total = Catalogo(intIndice).Total
        oBotonInv(intIndice).Saldo = Catalogo(intIndice).Saldo
        oBotonInv(intIndice).Folio = Catalogo(intIndice).Folio
        oBotonInv(intIndice).Fecha = Catalogo(intIndice).Fecha
        oBotonInv(intIndice).ID = Catalogo(intIndice).ID
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Observaciones = Catalogo(intIndice).Observaciones
        oBotonInv(intIndice).FormaPago = Catalogo(intIndice).FormaPago

        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ' Tiles with a pending balance are shown grey.
        If oBotonInv(intIndice).Saldo > 0 Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(181, 181, 181)
        End If

        panelP.Controls.Add(oBotonInv(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If
        AddHandler oBotonInv(intIndice).btnClick, AddressOf Me.EventoClick
        AddHandler oBotonInv(intIndice).lblClick, AddressOf Me.EventoLbl
        ' The next tile's left edge moves by the width of the template btnMuestra plus a 6 px gap.
        intLeft = intLeft + btnMuestra.Width + 6
    End Sub

    Private Sub LimpiarPanel()
        ' btnMuestra is kept out of the dispose list because its width sets tile spacing, though
        ' Clear still takes it off the panel. Each Font is captured before Dispose so it can be
        ' freed after its tile.
        Dim lista As New System.Collections.Generic.List(Of Control)
        For Each c As Control In panelP.Controls
            If c IsNot btnMuestra Then lista.Add(c)
        Next
        panelP.Controls.Clear()
        For Each c As Control In lista
            Dim fnt As Font = c.Font
            c.Dispose()
            If TypeOf c Is btnPedidos19.UserControl1 Then fnt.Dispose()
        Next
    End Sub

    Private Sub EventoClick(ByVal Tag As Long)
        ' Tag carries the note ID from the tile, and the list reloads only when the dialog reports
        ' Ok.
        Dim oFrmInfoNota As New frmInfoNota
        oFrmInfoNota.ID = Tag
        oFrmInfoNota.ShowDialog()
        If oFrmInfoNota.Ok Then
            Llenado()
        End If
    End Sub

    Private Sub EventoLbl(ByVal Tag As Long, ByVal Indice As Long)
        Dim strRepartidor As String
        ' An empty answer leaves the note untouched. Otherwise the name, with quotes doubled,
        ' overwrites OBSERVACIONES of note Tag, and the reload shows the new text.
        strRepartidor = InputBox("Repartidor: ")
        If strRepartidor <> "" Then
            Dim oConn As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            oConn.Conexion(cnn)
            oConn.EjecutaSQL("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(strRepartidor, "'", "''") & "' WHERE ID=" & Tag, cnn)
            cnn.Close()
            Llenado()
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Hiding keeps the form instance and its loaded list alive.
        Me.Hide()
    End Sub

    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        Llenado()
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboStatus.SelectedIndexChanged
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "INDEXPEDIDOS", cboStatus.SelectedIndex)
    End Sub

    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina = Pagina + 1
        Dim i As Integer

        intTop = 0
        intLeft = 0 + Inc

        LimpiarPanel()


        ' Page p shows indices 24p+1 to 24p+24, so page 1 shows 25–48; the Indice bound cuts the
        ' last page short.
        i = 24 * Pagina + 1
        Do While i <= 24 * Pagina + 24 And i < Indice
            BotonProductos(i)
            i = i + 1
        Loop

        If i < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True


    End Sub
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina = Pagina - 1
        Dim i As Integer
        i = 24 * Pagina

        ' intTop needs no reset here because the first tile has Cont 0, which sets the top to Inc.
        intLeft = 0 + Inc

        LimpiarPanel()

        ' Earlier pages are always full, since Next was only enabled when records remained past
        ' them, so this loop has no Indice check; page 0 redraws indices 0–24.
        For i = If(Pagina = 0, 0, 24 * Pagina + 1) To 24 * Pagina + 24
            BotonProductos(i)
        Next
        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If

        btnSig.Enabled = True
    End Sub

End Class

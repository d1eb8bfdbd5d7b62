' Builds an order for one table or bar seat from touch buttons and stores it as an open note or as
' a paid sale. On load it reads LINEAS to make one category button per product line and loads the
' first line's products into pages of 36 product buttons. The form then either takes a new folio
' from Folios.fol or, when Editar is set, reloads note IDNota into the grid. Each product click
' goes through a presentation, extras or observations dialog and ends in Mete, which appends a
' grid row and refreshes the total through Totales. btnGrabar stores the grid with GrabarAbierta
' as a status "M" note and prints it. The pay button stores a paid sale through Grabar, removes
' the open note, opens the drawer and inserts a LIBERAR row for the table.
Imports clsPOS.modPOS
Imports System.IO

Public Class frmComanda
    ''' <summary>
    ''' Set by the first call to Mete. While it is False, btnGrabar and Button1 close the form
    ''' without saving or asking, and the next Mete on a non-empty grid inserts a "---" separator
    ''' first.
    ''' </summary>
    Private HayMovimiento As Boolean = False
    ''' <summary>
    ''' Ok turns True after a save or a payment; Libre is True only after a payment, which also
    ''' inserts the LIBERAR row, and False after saving an open note.
    ''' </summary>
    Public Ok As Boolean
    ''' <summary>
    ''' Shown in the title and written as VENDEDOR and SUCURSAL of the open note and into LIBERAR on
    ''' payment.
    ''' </summary>
    Public Mesa As Integer
    ''' <summary>
    ''' "M" titles the form MESA and any other value BARRA; GrabarAbierta stores it as FORMA_PAGO.
    ''' </summary>
    Public Tipo As String
    ''' <summary>
    ''' When True, Load reloads note IDNota through CargaAnterior instead of reading a new folio.
    ''' </summary>
    Public Editar As Boolean
    ''' <summary>
    ''' On entry, the note to reload; each successful GrabarAbierta or Grabar replaces it with the
    ''' ID of the record just written.
    ''' </summary>
    Public IDNota As Long
    Public Libre As Boolean
    ''' <summary>
    ''' One entry per product button, filled from INVENTARIO at indices 1..Indice-1; slot 0 stays
    ''' empty. The flags record whether PRESENTACIONES or EXTRAS rows exist for the product, and
    ''' LLegarA comes from the first extras row.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Imagen As String
        Dim Precio As Double
        Dim Presentaciones As Boolean
        Dim Extras As Boolean
        Dim LLegarA As Integer
    End Structure

    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    ''' <summary>
    ''' Caption and tag both hold the LINEA name; Evento matches the clicked button's Tag against
    ''' strTag to find which line image to light.
    ''' </summary>
    Private strCaption() As String
    Private strTag() As String
    ''' <summary>
    ''' Layout cursor shared by BotonDinamico and BotonProductos: each placed button advances
    ''' intLeft, so callers reset intLeft to Inc before drawing a new page.
    ''' </summary>
    Private Cont As Integer = 0
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    Private txtLinea As String
    Private Linea As String
    Private Marca As String
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Note type written as TIPO and as the REFERENCIA prefix ("PUBLICO-57" for folio 57), and the
    ''' key looked up in Ticket.ini by Imprimir.
    ''' </summary>
    Private NotaActual As String = "PUBLICO"
    Dim FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based page of product buttons; page p shows catalog indices 36*p+1 through 36*p+36.
    ''' </summary>
    Private Pagina As Integer = 0
    Private IDDetalle As Integer
    ''' <summary>
    ''' True when the form reloaded an existing open note; GrabarAbierta, btnPedido and the pay
    ''' button then delete that note's old rows.
    ''' </summary>
    Private AbiertaCargada As Boolean = False
    ''' <summary>
    ''' The value "[::]" hides btnGrabar at load; the text is also appended to the title and saved
    ''' with the note.
    ''' </summary>
    Public Observaciones As String = ""
    Public Direccion As String = ""
    ''' <summary>
    ''' Together with HayCredito and CreditoCxC, selects which payment form and client Grabar
    ''' writes.
    ''' </summary>
    Private VentaCredito As Boolean = False
    Private IDP As Long
    Private CreditoCxC As Boolean = False
    Private Fpago As String
    Private Partidas() As sPartidas
    Private Structure sPartidas
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim Precio1 As Double
        Dim Precio2 As Double
        Dim Precio3 As Double
        Dim Precio4 As Double
        Dim Precio5 As Double
    End Structure

    ''' <summary>
    ''' Sized to the product count of the current line, so the arrays have count+1 slots and index 0
    ''' is unused.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Private oBoton() As Button
    Private oBotonInv() As btnPedidos2.btnPedidos2
    Private lblPrecios() As Label
    ''' <summary>
    ''' Base image name per line button; the "bn.png" file is the idle look and the plain ".png"
    ''' file marks the selected line.
    ''' </summary>
    Private ImagenLinea() As String
    Private ContProv As Integer
    ''' <summary>
    ''' Image used by EventoInv when a product has no picture file of its own.
    ''' </summary>
    Private IconoLinea As String
    ''' <summary>
    ''' Margin in pixels used for the first row and column of product buttons and in the step
    ''' between them.
    ''' </summary>
    Private Inc As Integer = 6
    Private Total As Double
    Private PP() As String
    Private ContPart As Integer
    Private NoMeter As Boolean
    Private UltIndice As Integer
    ''' <summary>
    ''' One past the last filled catalog slot, so products run from 1 to Indice-1; for example, 40
    ''' products leave Indice at 41.
    ''' </summary>
    Private Indice As Integer = 0
    Private ContadorPaginas As Integer
    Private TotalPaginas As Integer
    Private Cuantos As Integer = 0


    ''' <summary>
    ''' Appends one row to the grid and recalculates the total. A row with code "---" is a separator
    ''' between rounds of items: it has an empty quantity, zero price and zero total.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Observaciones As String, ByVal Precio As Double, ByVal Status As String)
        Dim Ix As Integer

        ' When the first new item is added to a grid that already has rows, as happens with a
        ' reloaded note, a separator is inserted first. The recursive call passes "---" as the
        ' description, so it takes the Else branch and does not recurse again.
        If Not HayMovimiento And grid.Rows.Count > 0 And Descripcion <> "---" Then
            HayMovimiento = True
            Mete("---", "---", 1, "", 0, "A")
        Else
            HayMovimiento = True
        End If

        Beep()
        NoMeter = True
        grid.Rows.Add()
        grid.Item("DESCRIPCION", grid.Rows.Count - 1).Value = Descripcion
        ' Separator rows show no quantity, but TOTAL is still Precio * Cant, which is 0 * 1 = 0.
        If Codigo <> "---" Then
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = Cant
        Else
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = ""
        End If
        grid.Item("CODIGO", grid.Rows.Count - 1).Value = Codigo
        grid.Item("OBSERVACIONES", grid.Rows.Count - 1).Value = Observaciones
        grid.Item("PRECIO", grid.Rows.Count - 1).Value = Precio
        grid.Item("STATUS", grid.Rows.Count - 1).Value = Status
        ' TOTAL is a hidden column that Totales sums, so every row must carry it.
        grid.Item("TOTAL", grid.Rows.Count - 1).Value = Precio * Cant

        Ix = grid.Rows.Count - 1
        ' Selecting the new row and making it the current cell scrolls the grid to the last item.
        grid.Rows(Ix).Selected = True
        grid.CurrentCell = grid.Rows(Ix).Cells(0)

        ' The count includes separator rows.
        lblCuantos.Text = grid.Rows.Count
        Totales()
        NoMeter = False
    End Sub

    Private Sub frmComanda_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Marks the point of sale as no longer open in Conf.ini under section POS.
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", CStr(False))
    End Sub

    ''' <summary>
    ''' Recomputes Total from the hidden TOTAL column, where Val turns separator rows into 0. For
    ''' example, rows of 2 x 45.50 and 1 x 30 give 121, shown as "121.00". The raw number goes into
    ''' txtTotal.Tag, which the pay and cut handlers read back.
    ''' </summary>
    Private Sub Totales()
        Dim n As Integer
        Total = 0

        For n = 0 To grid.Rows.Count - 1
            Total = Total + Val(grid.Item("TOTAL", n).Value)
        Next

        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub

    Private Sub frmComanda_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Observaciones = "[::]" Then
            btnGrabar.Visible = False
        End If
        ' COMANDAPAGAR in Conf.ini decides whether this form offers direct payment; it defaults to
        ' False.
        Dim ForzoPago As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", CStr(False))
        btnPagar.Visible = ForzoPago
        If Tipo = "M" Then
            Me.Text = Me.Text & " MESA [" & Mesa & "] " & Observaciones
        Else
            Me.Text = Me.Text & " BARRA [" & Mesa & "] " & Observaciones
        End If
        txtFecha.Fecha = DameFechaPOS()
        'Configurar grid
        With grid
            ' Cells cannot be typed into. Quantity changes go through the dialog in the cell-click
            ' handler, and other code addresses the columns by name.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns(0).Width = 180
            .Columns.Add("CANTIDAD", "CANTIDAD")
            .Columns(1).Width = 75
            .Columns.Add("CODIGO", "CODIGO")
            .Columns(2).Visible = False
            .Columns.Add("OBSERVACIONES", "OBSERVACIONES")
            .Columns.Add("PRECIO", "PRECIO")
            .Columns.Add("STATUS", "STATUS")
            .Columns(5).Visible = False
            .Columns.Add("TOTAL", "TOTAL")
            .Columns(6).Visible = False

            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
            .RowTemplate.Height = 44
        End With

        txtUsuario.Texto = GlobalUsuario

        'Manejo de Botones dinamicos:

        Dim Conn As New clsConexiones.clsConexiones
        Dim DtBases As New DataTable
        Dim cn3 As New SqlClient.SqlConnection

        Conn.Conexion(cn3)

        ' One button per LINEAS row, in ORDEN order.
        DtBases = Conn.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cn3)

        cn3.Close()
        Dim Tot As Integer
        Tot = DtBases.Rows.Count

        ReDim strCaption(Tot)
        ReDim strTag(Tot)
        ReDim oBoton(Tot)
        Dim DtR As DataRow
        Dim Linea As String
        Dim Imagen As String

        ' Row 0 supplies the line shown at start, so LINEAS must hold at least one row.
        Linea = DtBases(0)("LINEA")
        Imagen = DtBases(0)("IMAGEN")
        Dim j As Integer = 0
        For Each DtR In DtBases.Rows
            ReDim Preserve Me.ImagenLinea(j)
            Me.ImagenLinea(j) = DtR("IMAGEN")
            strCaption(j) = DtR("LINEA")
            strTag(j) = DtR("LINEA")
            BotonDinamico(j)
            j += 1
        Next

        CargaVerdura(Linea, Imagen)

        ' A new order takes the next folio from Folios.fol; an edited order keeps the folio of
        ' note IDNota.
        If Editar = False Then
            DameFolio()
        Else
            AbiertaCargada = True
            CargaAnterior()
        End If
    End Sub

    ''' <summary>
    ''' Loads the folio and lines of open note IDNota. Lines come back in PARTIDAS.ID order, so the
    ''' grid shows them in the order they were saved.
    ''' </summary>
    Private Sub CargaAnterior()
        Dim Conn As New clsConexiones.clsConexiones
        Dim DtBases As New DataTable
        Dim cn3 As New SqlClient.SqlConnection
        Dim Sql As String

        Conn.Conexion(cn3)

        Sql = "SELECT FOLIO FROM CABEZAS WHERE ID=" & IDNota

        DtBases = Conn.LeerSQL(Sql, cn3)
        txtFolio.Texto = DtBases(0)(0)
        Sql = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.OBSERVACIONES, dbo.INVENTARIO.DESCRIPCION, " & _
                                                      "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO " & _
                         " FROM            dbo.CABEZAS INNER JOIN " & _
                            "dbo.PARTIDAS " & _
                            "ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                         " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
                         "WHERE dbo.CABEZAS.ID = " & IDNota & _
                    " ORDER BY dbo.PARTIDAS.ID"
        DtBases = Conn.LeerSQL(Sql, cn3)
        cn3.Close()
        Dim I As Integer = 0
        Total = 0

        For Each dtr As DataRow In DtBases.Rows
            grid.Rows.Add()
            grid.Item("CODIGO", I).Value = dtr("CODIGO")
            grid.Item("PRECIO", I).Value = dtr("PRECIO")

            ' Separator rows get empty quantity and total, which Totales and the save routines
            ' read as 0.
            If dtr("CODIGO") <> "---" Then
                grid.Item("CANTIDAD", I).Value = dtr("CANTIDAD")
                grid.Item("TOTAL", I).Value = grid.Item("PRECIO", I).Value * Val(grid.Item("CANTIDAD", I).Value)
            Else
                grid.Item("CANTIDAD", I).Value = ""
                grid.Item("TOTAL", I).Value = ""
            End If
            grid.Item("DESCRIPCION", I).Value = dtr("DESCRIPCION")
            grid.Item("OBSERVACIONES", I).Value = dtr("OBSERVACIONES")
            ' "X" marks rows that were already saved and printed; the edit and delete handlers
            ' refuse those rows.
            grid.Item("STATUS", I).Value = "X"

            I += 1
            ' Separators were stored with quantity 0 by GrabarAbierta, so they add nothing here.
            Total = Total + (dtr("CANTIDAD") * dtr("PRECIO"))
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub
    ''' <summary>
    ''' Places line button intIndice in a single row across panelTop. Each button is 84 px wide, and
    ''' the next one starts 82 px further right, so buttons 0, 1 and 2 land at x = 0, 82 and 164
    ''' when intLeft starts at 0.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice

        Dim intAltura As Integer = 72

        intTop = 2
        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = intAltura + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        If strTag(intIndice) = "SALIR" Then
            ' Replacing "\" with the platform separator keeps the path valid where the separator
            ' differs.
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            ' Without the idle image file, the button shows its text only.
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        Me.panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        ' All line buttons share Evento, which tells them apart by Tag.
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft = intLeft + (intAltura + 10)
    End Sub
    ''' <summary>
    ''' Returns every line button to its idle "bn" image before one is lit. Each old image is
    ''' disposed first, because Image.FromFile holds the file open until disposal.
    ''' </summary>
    Private Sub TodosBN()
        Dim I As Integer = 0
        For I = 0 To UBound(ImagenLinea)
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(I) & "bn.png") Then
                If oBoton(I).Image IsNot Nothing Then oBoton(I).Image.Dispose()
                oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(I) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the products of the starting line and draws its first page. It matches Evento except
    ''' for lighting button 0 and setting the fallback icon.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = "1a"

        If File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        grid.Rows.Clear()

        ' BotonDinamico left intLeft at the far right of the line row, so the product layout
        ' restarts at the margin.
        intLeft = Inc

        Dim Conn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Conn.Conexion(cn)
        Dim Dt As New DataTable
        Dt = Conn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO, " & _
                          " TXTLIBRE3, TXTLIBRE4, " & _
                          " TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO " & _
                          "WHERE LINEA='" & Replace(Linea, "'", "''") & "' " & "ORDER BY NUMLIBRE1, DESCRIPCION", cn)


        Dim Dt2 As New DataTable
        ReDim oBotonInv(Dt.Rows.Count)
        ReDim lblPrecios(Dt.Rows.Count)
        ' Catalog slots start at 1 to match the button indices that BotonProductos and EventoInv
        ' use.
        ReDim Catalogo(Dt.Rows.Count)
        Indice = 1
        PanelTodos.Controls.Clear()
        For Each dtrf As Object In Dt.Rows
            Catalogo(Indice).Codigo = dtrf("CODIGO")
            Catalogo(Indice).Precio = dtrf("PRECIO")
            Catalogo(Indice).Imagen = dtrf("TXTLIBRE1")
            Catalogo(Indice).Descripción = dtrf("DESCRIPCION")
            ' Two lookups per product decide the dialog a click opens: any PRESENTACIONES row
            ' means a size choice, and any EXTRAS row means an extras choice.
            Dt2 = Conn.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1" & _
                    " FROM            dbo.INVENTARIO INNER JOIN " & _
                             " dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " & _
                    " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(dtrf("CODIGO"), "'", "''") & "'", cn)

            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Dt2 = Conn.LeerSQL("SELECT  dbo.EXTRAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, " & _
                               "dbo.INVENTARIO.LLEGARA" & _
                    " FROM            dbo.INVENTARIO INNER JOIN " & _
                             " dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGOPADRE " & _
                    " WHERE dbo.EXTRAS.CODIGOPADRE = '" & Replace(dtrf("CODIGO"), "'", "''") & "'", cn)

            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Extras = True
                ' Only the first extras row's LLEGARA is kept; frmExtrasBebidas receives it as
                ' LlegarA.
                Catalogo(Indice).LLegarA = Dt2(0)("LLEGARA")
            Else
                Catalogo(Indice).Extras = False
                Catalogo(Indice).LLegarA = 0
            End If

            Indice = Indice + 1
        Next
        cn.Close()


        Dim j As Integer
        ' Draws at most 36 buttons. With 10 products, Indice is 11 and the loop exits at j = 11,
        ' leaving btnSig off. With 40 products, Indice is 41 and the loop ends with j = 37, which
        ' is less than 41, so btnSig is enabled.
        For j = 1 To 36
            If j < Indice Then
                BotonProductos(j)
            Else
                Exit For
            End If
        Next

        If j < Indice Then
            Pagina = 0
            UltIndice = j
            btnSig.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Click handler for every line button. It lights the clicked line, reloads Catalogo from that
    ''' line's products and draws page 0.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Desc As String = sender.text

        TodosBN()

        ' Both paging buttons start disabled; the check after drawing enables btnSig only when
        ' more than 36 products exist.
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = Desc

        Linea = sender.tag

        For ixL As Integer = 0 To UBound(ImagenLinea)
            If Linea = strTag(ixL) Then
                Dim Imagen As String = ImagenLinea(ixL)
                If File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
                    oBoton(ixL).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For
            End If
        Next
        intLeft = Inc
        Dim Conn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Conn.Conexion(cn)
        Dim Dt As New DataTable

        Dt = Conn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO, " & _
                               " TXTLIBRE3, TXTLIBRE4, " & _
                               " TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO " & _
                               "WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", cn)

        Dim Dt2 As New DataTable

        ReDim oBotonInv(Dt.Rows.Count)
        ReDim lblPrecios(Dt.Rows.Count)
        ReDim Catalogo(Dt.Rows.Count)

        PanelTodos.Controls.Clear()
        ' Resetting Indice and Pagina before filling keeps the catalog 1-based and paging at the
        ' first page.
        Indice = 1
        Pagina = 0
        For Each dtrf As Object In Dt.Rows
            Catalogo(Indice).Codigo = dtrf("CODIGO")
            Catalogo(Indice).Precio = dtrf("PRECIO")
            Catalogo(Indice).Imagen = dtrf("TXTLIBRE1")
            Catalogo(Indice).Descripción = dtrf("DESCRIPCION")

            Dt2 = Conn.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1" & _
                    " FROM            dbo.INVENTARIO INNER JOIN " & _
                             " dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " & _
                    " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(dtrf("CODIGO"), "'", "''") & "'", cn)

            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Dt2 = Conn.LeerSQL("SELECT  dbo.EXTRAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, " & _
                               "dbo.INVENTARIO.LLEGARA" & _
                    " FROM            dbo.INVENTARIO INNER JOIN " & _
                             " dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGOPADRE " & _
                    " WHERE dbo.EXTRAS.CODIGOPADRE = '" & Replace(dtrf("CODIGO"), "'", "''") & "'", cn)

            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Extras = True
                Catalogo(Indice).LLegarA = Dt2(0)("LLEGARA")
            Else
                Catalogo(Indice).Extras = False
                Catalogo(Indice).LLegarA = 0
            End If

            Indice += 1
        Next
        cn.Close()

        Dim j As Integer
        ' Pagina was just set to 0, so the bound is 36, the same as in CargaVerdura.
        For j = 1 To 36 * Pagina + 36
            If j < Indice Then
                BotonProductos(j)
            Else
                Exit For
            End If
        Next

        If j < Indice Then
            Pagina = 0
            UltIndice = j
            btnSig.Enabled = True
        End If

        ' Focus returns to the code box after each touch so scanner or keyboard input keeps
        ' working.
        txtCodigo.Enfoca()

    End Sub
    ''' <summary>
    ''' Creates and places the button for catalog index intIndice. Its position depends on intLeft
    ''' and intTop left by the previous call, so a page must be drawn in order from its first slot.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice

        ' Reduces the 1-based product index to its slot 1..36 on the current page. For example,
        ' index 40 gives slot 4 on page 2.
        Cont = ((Cont - 1) Mod 36) + 1
        ' Slots 1 to 6 form the top row. Slots 7, 13, 19, 25 and 31 each start a new row 94 px
        ' lower, which is the 92 px button plus 2, at the left margin. Slot 8 is therefore at top
        ' 100. The 37 case never occurs after the Mod.
        If Cont <= 6 Then
            intTop = 0 + Inc
        Else
            If Cont = 7 Or Cont = 13 Or Cont = 19 Or Cont = 25 Or Cont = 31 Or Cont = 37 Then
                intTop = intTop + 94
                intLeft = 0 + Inc
            End If
        End If

        Dim Imagen As String
        Dim ImagenDefault As Boolean = False

        ' Dir returns an empty string for a missing file, so a product whose picture is absent
        ' falls back to none.png.
        If Catalogo(intIndice).Imagen <> "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\none.png"
                ImagenDefault = True
            End If
        Else
            Imagen = AppPath() & "\Imagen\none.png"
            ImagenDefault = True
        End If

        oBotonInv(intIndice) = New btnPedidos2.btnPedidos2
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 92

        oBotonInv(intIndice).Location = New Point(intLeft, intTop)

        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = Imagen
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Visible = True

        ' Buttons on the default picture keep their default color.
        If ImagenDefault Then
        Else
            ' A real image plus a description ending in "KG" or "CJ" tints the button.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            Else
                If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "CJ" Then
                    oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
                End If
            End If
        End If
        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral

        ' EventoInv looks up the product with Val(sender.tag), so the button's Tag must carry the
        ' catalog index.
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoInv
        ' Each following button moves right by the sample width plus 2 px.
        intLeft = intLeft + (btnMuestra.Width + Inc - 4)

    End Sub

    ''' <summary>
    ''' Routes a product click into one of three flows. Products with presentations ask for a size
    ''' and a quantity. Products with extras add the main item and each chosen extra. Any other
    ''' product asks for observations and quantity. Each accepted flow ends in Mete.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As System.EventArgs, ByVal Indice As Integer)

        Dim Imagen As String


        ' A product without its own picture file uses the current line icon in the observations
        ' dialog.
        If Not Catalogo(Val(sender.tag)).Imagen = "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        ' The presentation path always leaves the handler here. The product is added with the
        ' chosen presentation's description as its observation and that presentation's price.
        If Catalogo(Val(sender.tag)).Presentaciones Then
            Dim FPres As New frmPresentacionBebida
            FPres.CodigoPadre = Catalogo(Val(sender.tag)).Codigo
            FPres.ShowDialog()
            If FPres.Ok Then
                Dim F As New frmCantidades
                F.Descripcion = FPres.Descripcion
                F.ShowDialog()
                If Not F.Ok Then Exit Sub
                Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, F.Cantidad, FPres.Descripcion, CDbl(FPres.Precio), "A")
            End If
            Exit Sub
        End If

        If Catalogo(Val(sender.TAG)).Extras Then
            Dim FRE As New frmExtrasBebidas()
            FRE.CodigoPadre = Catalogo(Val(sender.tag)).Codigo
            FRE.LlegarA = Catalogo(Val(sender.tag)).LLegarA
            FRE.ShowDialog()
            If FRE.Ok Then
                ' The main product is added once at its catalog price, and its description is
                ' repeated as the observation.
                Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, 1, Catalogo(Val(sender.tag)).Descripción, Catalogo(Val(sender.tag)).Precio, "A")
                ' The dialog offers ten extra slots; empty codes are skipped, and each chosen
                ' extra becomes its own row at price 0.
                If FRE.Codigo1 <> "" Then
                    Mete(FRE.Codigo1, FRE.Descripcion1, 1, "", 0, "A")
                End If
                If FRE.Codigo2 <> "" Then
                    Mete(FRE.Codigo2, FRE.Descripcion2, 1, "", 0, "A")
                End If
                If FRE.Codigo3 <> "" Then
                    Mete(FRE.Codigo3, FRE.Descripcion3, 1, "", 0, "A")
                End If
                If FRE.Codigo4 <> "" Then
                    Mete(FRE.Codigo4, FRE.Descripcion4, 1, "", 0, "A")
                End If
                If FRE.Codigo5 <> "" Then
                    Mete(FRE.Codigo5, FRE.Descripcion5, 1, "", 0, "A")
                End If
                If FRE.Codigo6 <> "" Then
                    Mete(FRE.Codigo6, FRE.Descripcion6, 1, "", 0, "A")
                End If
                If FRE.Codigo7 <> "" Then
                    Mete(FRE.Codigo7, FRE.Descripcion7, 1, "", 0, "A")
                End If
                If FRE.Codigo8 <> "" Then
                    Mete(FRE.Codigo8, FRE.Descripcion8, 1, "", 0, "A")
                End If
                If FRE.Codigo9 <> "" Then
                    Mete(FRE.Codigo9, FRE.Descripcion9, 1, "", 0, "A")
                End If
                If FRE.Codigo10 <> "" Then
                    Mete(FRE.Codigo10, FRE.Descripcion10, 1, "", 0, "A")
                End If
            End If
        Else
            Dim FObser As New frmObservacionesPlatillo
            FObser.Descripcion = Catalogo(Val(sender.tag)).Imagen
            FObser.Codigo = Catalogo(Val(sender.tag)).Codigo
            FObser.Descripcion = Catalogo(Val(sender.tag)).Descripción
            FObser.Imagen = Imagen
            FObser.ShowDialog()
            ' The "ESP" code has no fixed price: after the observations dialog, the price is typed
            ' in frmPreciosComanda.
            If FObser.Ok And Catalogo(Val(sender.tag)).Codigo = "ESP" Then
                Dim FCant As New frmPreciosComanda
                FCant.Codigo = "ESP"
                FCant.Descripcion = FObser.Observaciones
                FCant.ShowDialog()
                ' Cancelling or entering 0 leaves the grid unchanged.
                If Not FCant.Ok Or FCant.Cantidad = 0 Then
                    Exit Sub
                End If
                ' The typed price is stored in the catalog entry, so Mete below and later clicks
                ' on this product use it until the line is reloaded.
                Catalogo(Val(sender.tag)).Precio = FCant.Cantidad
            End If
            If FObser.Ok Then
                Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, FObser.Cantidad, FObser.Observaciones, Catalogo(Val(sender.tag)).Precio, "A")
            End If
            txtCodigo.Enfoca()
            FObser = Nothing
        End If
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click

        ' An order with nothing added since opening closes without writing anything.
        If Not HayMovimiento Then
            Close()
        Else
            Dim Resultado As Integer = GrabarAbierta()

            If Resultado > 0 Then
                'Imprimir Comanda 
                Dim Clase As New clsTermica80.clsTermica
                Dim ComandaNueva As Boolean
                ' COMANDA58 in Conf.ini selects the 58 mm print routine instead of the 80 mm one.
                ComandaNueva = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA58", CStr(False)))
                If ComandaNueva Then
                    Clase.ImprimeComanda58(IDNota, Mesa, Observaciones)
                Else
                    Clase.ImprimeComanda80(IDNota, Mesa, Observaciones)
                End If
            End If

            Ok = True
            Libre = False
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Resets the grid, the counters and the totals for the next order.
    ''' </summary>
    Public Sub NuevaNota()
        Me.Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ReDim Partidas(0)

        txtTotal.Text = "0"
        txtTotal.Tag = 0
        Total = 0

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DameFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        ' Reads the next folio from Folios.fol, defaulting to "1" when the key is absent.
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub

    Private Sub GrabaFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        ' Stores the displayed folio plus one, so 57 becomes 58, unless the file already holds a
        ' higher folio.
        If Val(txtFolio.Texto) + 1 > Val(ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")) Then
            EscribirDatosIni(Archivo, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Prints a ticket for IDNota. The Ticket.ini TICKET section, keyed by NotaActual, gives the
    ''' layout file path. A missing key or file shows a message and stops, and any exception is
    ''' shown as a message.
    ''' </summary>
    Private Sub Imprimir()
        Try
            Dim Archivo As String
            Archivo = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Archivo) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If

            If Not File.Exists(Archivo) Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Archivo, "", True, False, True)
                Exit Sub
            End If

            Dim Clase As New clsTicketPos

            Clase.Reimpresion = False
            Clase.IDVenta = IDNota
            Clase.Pago = Val(lblPago.Tag)
            Clase.Cambio = Cambio
            Clase.Ruta = Archivo

            Clase.Imprime(TIPOCAJA)

            Clase = Nothing

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Structure DetalleImpuestos
        Public Precio As Double
        Public IEPS As Double
        Public IVA As Double
    End Structure

    ''' <summary>
    ''' Splits a gross price into its base, IEPS and IVA, with IVA charged on base plus IEPS. For
    ''' 100 with 8 and 16 percent: base = 100 / 1.08 / 1.16 = 79.82, IEPS = 6.39, IVA = 86.21 * 0.16
    ''' = 13.79, which sum back to 100. With both rates 0, the price is returned unchanged and no
    ''' tax is added.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        Dim Detalle As New DetalleImpuestos

        Detalle.Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        Detalle.IEPS = Detalle.Precio * (PORC_IEPS / 100)
        If PORC_IVA > 0 Then
            Detalle.IVA = (Detalle.Precio + Detalle.IEPS) * (PORC_IVA / 100)
        End If

        Return Detalle

    End Function

    ''' <summary>
    ''' Writes a paid sale in one transaction: an optional inventory exit, the header, the lines,
    ''' the income rows and the customer balance. It returns the new note ID, or 0 when no
    ''' connection opens.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, Optional ByVal TipoNota As String = "CONT") As Long
        Dim Cliente As String
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Clase As clsNotas
        Dim TablaCabeza As clsCrearTablas.clsCrearTablas
        Dim Cn As New SqlClient.SqlConnection
        Dim IDCabeza As Long = 0
        Dim Trans As SqlClient.SqlTransaction
        Dim IVAGlobal As String
        Dim STMaximo As Double = 0
        Dim TotalVenta As Double = 0

        Dim VieneDeAbierta As Boolean = False
        Dim IDAbierta As Long
        Dim Costo As Double
        Dim Cont As Integer = 0

        If Not Conexion.Conexion(Cn) Then Exit Function

        ' Every write below takes Cn and Trans, so all of them commit together at the end.
        Trans = Cn.BeginTransaction("COMPRA")

        STMaximo = 0
        IVAGlobal = ""

        ' When GloCadaVenta is on, each real line, neither empty nor "---", is added as an
        ' inventory exit under the same folio inside this transaction. STMaximo still sums price
        ' times quantity over all rows.
        If GloCadaVenta Then

            Dim Clase2 As New clsMinv.clsMinv
            Clase2.Inicializa(False, True)
            Clase2.CostoPromedio = False
            Clase2.UltimoCosto = False
            For Ix As Integer = 0 To grid.Rows.Count - 1

                Codigo = grid.Item("CODIGO", Ix).Value
                Dim CodigoSalida As String = Codigo
                Dim Precio As Double = CDbl(grid.Item("PRECIO", Ix).Value)
                Cantidad = Val(grid.Item("CANTIDAD", Ix).Value)
                STMaximo = STMaximo + (grid.Item("PRECIO", Ix).Value * Cantidad)
                If Len(Codigo) > 0 And Codigo <> "---" Then
                    Clase2.AddPartida("V", Codigo, Cantidad, 0, Precio, DameFechaPOS, "MOSTR",
                "", txtUsuario.Texto, "", NotaActual, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "I", 0)
                End If
            Next
            Clase2.SalidaAtomica(DameFechaPOS, CLng(txtFolio.Texto), Cn, Trans, False, False, True)
        End If


        TablaCabeza = New clsCrearTablas.clsCrearTablas
        Dim TDcabeza As DataTable
        TDcabeza = TablaCabeza.Cabeza

        Dim DCabeza As DataRow
        DCabeza = TDcabeza.NewRow
        DCabeza("TIPO") = NotaActual
        DCabeza("FECHA") = txtFecha.Fecha

        DCabeza("FOLIO") = txtFolio.Texto
        DCabeza("HORA") = TimeOfDay
        DCabeza("USUARIO") = txtUsuario.Texto
        DCabeza("CLIENTE") = txtCliente.Texto
        DCabeza("CAJA") = GlobalCaja


        DCabeza("STATUS") = "A"
        DCabeza("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        DCabeza("SUBTOTAL_ANTES_DESC") = Total
        DCabeza("DESCUENTO_PORC") = 0
        DCabeza("DESCUENTO_MONTO") = 0
        DCabeza("SUBTOTAL_DESP_DESC") = Total
        DCabeza("IVA") = 0
        DCabeza("IEPS") = 0
        DCabeza("TOTAL") = Total
        DCabeza("TOTALANTESDESC") = STMaximo
        DCabeza("TOTALPRECIO1") = Total
        DCabeza("PAGO") = Total
        DCabeza("CAMBIO") = 0

        ' Credit sales record only the cash part as PAGO. For example, a total of 500 with
        ' MontoCredito 200 stores PAGO 300. VentaCredito or HayCredito uses the caller's TipoNota
        ' as the payment form, CreditoCxC uses "CRED", and anything else uses "CONT".
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            DCabeza("CLIENTE") = ClienteCredito
            DCabeza("PAGO") = Total - MontoCredito
            DCabeza("CAMBIO") = 0
        Else
            If CreditoCxC Then
                Fpago = "CRED"
                DCabeza("CLIENTE") = ClienteCredito
                DCabeza("PAGO") = Total - MontoCredito
                DCabeza("CAMBIO") = 0
            Else
                DCabeza("CLIENTE") = txtCliente.Texto
                Fpago = "CONT"
            End If
        End If
        ' Cash sales are always stored under the counter client "MOSTR".
        If Not (VentaCredito Or HayCredito Or CreditoCxC) Then DCabeza("CLIENTE") = "MOSTR"
        DCabeza("FORMA_PAGO") = Fpago
        DCabeza("OBSERVACIONES") = Observaciones
        DCabeza("VENDEDOR") = ""
        TDcabeza.Rows.Add(DCabeza)


        Dim TDpar As New DataTable
        Dim DrPar As DataRow

        Dim Consignacion As Boolean = False
        TDpar = TablaCabeza.Partidas(False, Consignacion)
        Dim CostoPartida As Double = 0

        ' One line per grid row, separators included, with zero taxes and discounts. Cost is read
        ' through the open transaction.
        For Ix As Integer = 0 To grid.Rows.Count - 1

            Cantidad = Val(grid.Item("CANTIDAD", Ix).Value)
            Dim Producto As String = grid.Item("DESCRIPCION", Ix).Value
            Codigo = grid.Item("CODIGO", Ix).Value
            Dim CodigoSalida As String = Codigo

            DrPar = TDpar.NewRow

            DrPar("TIPO_PROCTO") = "I"
            DrPar("NUM_PARTIDA") = Ix + 1
            DrPar("CODIGO") = Codigo
            DrPar("PRECIO_LISTA") = grid.Item("PRECIO", Ix).Value
            DrPar("PRECIO_SIVA") = grid.Item("PRECIO", Ix).Value
            DrPar("CANTIDAD") = Cantidad
            DrPar("SUBTOTAL_ANTES_DESC") = grid.Item("PRECIO", Ix).Value * Cantidad
            DrPar("DESCUENTO_UNI") = 0
            DrPar("IVA_PORC") = 0
            DrPar("IEPS_PORC") = 0
            DrPar("DESCUENTO_PORC") = 0
            DrPar("UMEDIDA") = "KG"
            DrPar("PRECIO_CON_DESC") = grid.Item("PRECIO", Ix).Value
            DrPar("DESCUENTO") = 0
            DrPar("SUBTOTAL_DESP_DESC") = grid.Item("PRECIO", Ix).Value * Cantidad
            DrPar("IVA") = 0
            DrPar("IEPS") = 0
            DrPar("TOTAL") = grid.Item("PRECIO", Ix).Value * Cantidad
            DrPar("PRECIO1") = grid.Item("PRECIO", Ix).Value
            Costo = Conexion.DameCosto(Codigo, Cn, Trans, 0)
            DrPar("COSTO") = Costo
            DrPar("OBSERVACIONES") = grid.Item("OBSERVACIONES", Ix).Value
            DrPar("PRECIO_POLITICA") = grid.Item("PRECIO", Ix).Value
            TDpar.Rows.Add(DrPar)
            CostoPartida = CostoPartida + CDbl(grid.Item("PRECIO", Ix).Value) * Cantidad

        Next

        ' TOTALPRECIO1 is replaced by the sum of price times quantity over the lines.
        TDcabeza.Rows(0)("TOTALPRECIO1") = CostoPartida

        Clase = New clsNotas
        IDNota = Clase.GrabaDoctoAtomico(TDcabeza, TDpar, Cn, Trans, False, False)

        If Len(Direccion) > 0 Then
            ' Address and observations are written after the insert because they need the new ID.
            Conexion.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, Cn, Trans)
        End If

        If Len(Observaciones) > 0 Then
            Conexion.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & IDNota, Cn, Trans)
        End If

        ' Income rows from dtFPago are stored against the new note.
        Clase.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, Cn, Trans, IDNota, True)

        If VentaCredito Or HayCredito Or CreditoCxC Then
            ' The credited amount is added to the customer's balance in CLIENTES.
            Conexion.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & MontoCredito & " WHERE CLAVE='" & Replace(ClienteCredito, "'", "''") & "'", Cn, Trans)
        End If

        If btnPedido.Visible And btnPedido.Text = "Pedidos" Then
            If Len(Direccion) = 0 Then Direccion = ""
            Conexion.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, Cn, Trans)
        End If

        Clase = Nothing

        Trans.Commit()
        Cn.Close()

        Grabar = 1

        ' Cleared only after the commit, so a failed write keeps the entered address and
        ' observations.
        Direccion = ""
        Observaciones = ""
        IDP = 0
        Return IDNota
    End Function


    ''' <summary>
    ''' Saves the grid as an open note with status "M" in one transaction. It returns the new ID, or
    ''' 0 when no connection opens. On success it advances the folio and clears the form.
    ''' </summary>
    Private Function GrabarAbierta() As Long
        Dim tablaNotas As String
        Dim tablaPartidas As String
        ' The COBROS cash type writes to CABEZAS_PAGOS and PARTIDAS_PAGOS and flags the document as
        ' a payment.
        If TIPOCAJA = "COBROS" Then
            tablaNotas = "CABEZAS_PAGOS"
            tablaPartidas = "PARTIDAS_PAGOS"
        Else
            tablaNotas = "CABEZAS"
            tablaPartidas = "PARTIDAS"
        End If

        Dim Cantidad As Double
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Clase As clsNotas
        Dim TablaCabeza As clsCrearTablas.clsCrearTablas
        Dim Cn As New SqlClient.SqlConnection
        Dim IDCabeza As Long = 0
        Dim Trans As SqlClient.SqlTransaction
        Dim STMaximo As Double = 0
        Dim TotalVenta As Double = 0
        Dim Fecha As Date

        Dim VieneDeAbierta As Boolean = False
        Dim IDAbierta As Long
        Dim Costo As Double
        Dim Cont As Integer = 0

        If Not Conexion.Conexion(Cn) Then Exit Function

        Trans = Cn.BeginTransaction("ABIERTA")
        Fecha = txtFecha.Fecha


        ' A reloaded note is replaced whole: its old header and lines are deleted inside the same
        ' transaction, and a new record with a new ID is written below.
        If AbiertaCargada Then
            Conexion.EjecutaSQLAtomico("DELETE FROM " & tablaNotas & " WHERE ID=" & IDNota, Cn, Trans)
            Conexion.EjecutaSQLAtomico("DELETE FROM " & tablaPartidas & " WHERE IDVENTA=" & IDNota, Cn, Trans)
        End If


        TablaCabeza = New clsCrearTablas.clsCrearTablas
        Dim TDcabeza As DataTable
        TDcabeza = TablaCabeza.Cabeza

        Dim DCabeza As DataRow
        DCabeza = TDcabeza.NewRow
        DCabeza("TIPO") = NotaActual
        DCabeza("FECHA") = Fecha

        DCabeza("FOLIO") = txtFolio.Texto
        DCabeza("HORA") = TimeOfDay
        DCabeza("USUARIO") = txtUsuario.Texto
        DCabeza("CLIENTE") = "MOSTR"
        DCabeza("CAJA") = GlobalCaja

        ' "M" marks the note as open. The table number goes into VENDEDOR and SUCURSAL, and PAGO
        ' stays 0 until payment.
        DCabeza("STATUS") = "M"
        DCabeza("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        DCabeza("DOCTO_VENTA") = "Mesero"
        DCabeza("OBSERVACIONES") = Observaciones
        DCabeza("VENDEDOR") = Mesa
        DCabeza("SUCURSAL") = Mesa

        DCabeza("SUBTOTAL_ANTES_DESC") = Total
        DCabeza("DESCUENTO_PORC") = 0
        DCabeza("DESCUENTO_MONTO") = 0
        DCabeza("SUBTOTAL_DESP_DESC") = Total
        DCabeza("IVA") = 0
        DCabeza("IEPS") = 0
        DCabeza("TOTAL") = Total
        DCabeza("TOTALANTESDESC") = STMaximo
        DCabeza("TOTALPRECIO1") = 0
        DCabeza("PAGO") = 0
        DCabeza("CAMBIO") = 0
        DCabeza("FORMA_PAGO") = Tipo
        TDcabeza.Rows.Add(DCabeza)

        Dim TDpar As New DataTable
        Dim DrPar As DataRow

        TDpar = TablaCabeza.Partidas(False, False)
        Dim NPart As Integer = 0
        Dim CostoPartida As Double = 0

        For Ix As Integer = 0 To grid.Rows.Count - 1
            ' Both tax rates are 0, so the net price equals the grid price.
            Dim Precios As DetalleImpuestos = PrecioSINImp(grid.Item(grid.Columns("PRECIO").Index, Ix).Value, 0, 0)
            Cantidad = Val(grid.Item(grid.Columns("CANTIDAD").Index, Ix).Value)
            Dim Producto As String = grid.Item(grid.Columns("DESCRIPCION").Index, Ix).Value
            DrPar = TDpar.NewRow

            DrPar("TIPO_PROCTO") = "I"
            DrPar("NUM_PARTIDA") = Ix + 1
            DrPar("CODIGO") = grid.Item(grid.Columns("CODIGO").Index, Ix).Value
            DrPar("PRECIO_LISTA") = grid.Item(grid.Columns("PRECIO").Index, Ix).Value
            DrPar("PRECIO_SIVA") = Precios.Precio
            ' Separator rows have an empty quantity and are stored as 0.
            If Val(grid.Item("CANTIDAD", Ix).Value) > 0 Then
                DrPar("CANTIDAD") = grid.Item(grid.Columns("CANTIDAD").Index, Ix).Value
            Else
                DrPar("CANTIDAD") = 0
            End If
            DrPar("SUBTOTAL_ANTES_DESC") = Precios.Precio * Cantidad
            DrPar("DESCUENTO_UNI") = 0
            DrPar("IVA_PORC") = 0
            DrPar("IEPS_PORC") = 0
            DrPar("DESCUENTO_PORC") = 0
            DrPar("UMEDIDA") = "NA"
            DrPar("PRECIO_CON_DESC") = Precios.Precio
            DrPar("DESCUENTO") = 0
            DrPar("SUBTOTAL_DESP_DESC") = Precios.Precio * Cantidad
            DrPar("IVA") = Precios.IVA * Cantidad
            DrPar("IEPS") = Precios.IEPS * Cantidad
            DrPar("TOTAL") = Precios.Precio * Cantidad
            DrPar("PRECIO1") = grid.Item(grid.Columns("PRECIO").Index, Ix).Value
            DrPar("OBSERVACIONES") = grid.Item("OBSERVACIONES", Ix).Value


            DrPar("COSTO") = Costo
            Dim Precio As Double = CDbl(grid.Item(grid.Columns("PRECIO").Index, Ix).Value)
            ' AUX keeps each row's grid status, "A" for new and "X" for rows reloaded from a saved
            ' note.
            DrPar("AUX") = grid.Item("STATUS", Ix).Value
            DrPar("PRECIO_POLITICA") = Precio
            TDpar.Rows.Add(DrPar)

            If grid.Item("STATUS", Ix).Value = "" Then NPart += 1

        Next

        Clase = New clsNotas
        Dim EsPago As Boolean = False

        ' The COBROS cash type flags the document as a payment, matching the tables chosen at the
        ' top.
        If TIPOCAJA = "COBROS" Then
            EsPago = True
        End If

        IDNota = Clase.GrabaDoctoAtomico(TDcabeza, TDpar, Cn, Trans, EsPago, False)

        Clase = Nothing

        Trans.Commit()
        Cn.Close()
        Me.Cursor = Cursors.Default

        ' GrabaFolio and NuevaNota run before btnGrabar prints, but the print call uses IDNota,
        ' which this method has already set.
        If IDNota > 0 Then
            GrabaFolio()
            NuevaNota()
        End If

        Return IDNota

    End Function

    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txtCodigo.Enfoca()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer fires once and only returns focus to the code box.
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Y cut needs the CorteY access right and is refused while the current order has a
        ' positive total.
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub

        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If


        Dim F As New frmCorteY2020
        F.ShowDialog()

        txtCodigo.Enfoca()

    End Sub

    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Confirmation is asked only when something was added and the grid still has rows.
        If Not HayMovimiento Then
            Me.Close()
        Else
            If grid.Rows.Count = 0 Then
                Me.Close()
            Else
                If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) Then
                    Me.Close()
                Else
                    txtCodigo.Enfoca()
                End If
            End If
        End If

    End Sub

    Private Sub lista_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim n As Integer = 0

        If n = -1 Then Exit Sub

        If n Mod 2 = 1 Then n = n - 1

        Dim Indice As Integer = n
        Dim Indice2 As Integer
        n = n \ 2

        Dim FEDit As New frmEditar
        FEDit.Descripcion = Partidas(n).Descripcion
        FEDit.Cantidad = Partidas(n).Cantidad
        FEDit.ShowDialog()
        If FEDit.Ok Then
            Total = Total - (Partidas(n).Cantidad * Partidas(n).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart -= 1
            ' Shifts each later entry down one slot to close the gap left by entry n.
            For Indice2 = n To ContPart - 1
                Partidas(Indice2) = Partidas(Indice2 + 1)
            Next
        End If


        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Redraws the previous full page. No bound check against Indice is needed, because every page
    ''' before the last holds all 36 products; going from page 1 to 0 draws indices 1 through 36.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1

        Dim Ix As Integer

        Ix = 36 * Pagina + 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Do

            BotonProductos(Ix)

            Ix += 1
            If Ix = (36 * Pagina + 36) + 1 Then Exit Do
        Loop

        If Pagina = 0 Then btnAnt.Enabled = False


        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws the next page, stopping at 36 buttons or the last product. With 80 products (Indice
    ''' 81), page 1 draws 37 to 72 and leaves btnSig on because 73 is less than 81; page 2 draws 73
    ''' to 80 and turns it off.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1

        Dim Ix As Integer
        intLeft = Inc

        PanelTodos.Controls.Clear()

        Ix = 36 * Pagina + 1
        Do While Ix <= 36 * Pagina + 36 And Ix < Indice

            BotonProductos(Ix)

            Ix += 1
        Loop

        If Ix < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If

        btnAnt.Enabled = True

    End Sub
    ''' <summary>
    ''' Draws text on a print page. Right alignment places it against the right and bottom edges of
    ''' an 80 px wide box starting at X, Y. Any other alignment, center included, draws from the
    ''' point X, Y.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim FuenteImp As New Font("Arial", Tamaño)
        Dim StringF As New StringFormat

        If Alineación = sAlineacion.Derecha Then
            StringF.Alignment = StringAlignment.Far
            StringF.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, FuenteImp, Brushes.Black, New Rectangle(X, Y, 80, FuenteImp.Height), StringF)
        Else
            e.Graphics.DrawString(Texto, FuenteImp, Brushes.Black, X, Y)
        End If
        FuenteImp.Dispose() : StringF.Dispose()
    End Sub

    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim FCre As New frmCreditos
        FCre.Show()


    End Sub

    ''' <summary>
    ''' Stores the current order as a delivery sale. A zero total is refused. The delivery dialog
    ''' supplies address, observations, income rows and note type, and on success two copies are
    ''' printed and the form is reset.
    ''' </summary>
    Private Sub btnPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim VenderConPrecio0 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", CStr(False))

        If Total = 0 Then
            Mensaje.Mensaje("No puedes registrar un pedido en 0", "", True, False, True)
            Exit Sub
        End If


        FPP = New frmDatosPedido
        FPP.TotalaPagar = Total
        FPP.Referencia = NotaActual & "-" & txtFolio.Texto
        FPP.ShowDialog()
        If FPP.Ok Then
            Direccion = FPP.Direccion
            Observaciones = FPP.Observaciones


            ' A reloaded open note is deleted on its own connection, outside the sale's
            ' transaction, before Grabar writes the sale.
            If AbiertaCargada Then
                Dim Conn As New clsConexiones.clsConexiones
                Dim cn As New SqlClient.SqlConnection
                Conn.Conexion(cn)
                If TIPOCAJA = "COBROS" Then
                    Conn.EjecutaSQL("DELETE FROM CABEZAS_PAGOS WHERE ID=" & IDNota, cn)
                    Conn.EjecutaSQL("DELETE FROM PARTIDAS_PAGOS WHERE IDVENTA=" & IDNota, cn)
                Else
                    Conn.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, cn)
                    Conn.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, cn)
                End If

                cn.Close()
            End If


            Me.Cursor = Cursors.WaitCursor
            IDNota = Grabar(FPP.dtIng, FPP.TipoNota)

            If IDNota > 0 Then
                ' Two copies of PrintSysalor are printed.
                PrintSysalor.PrinterSettings.Copies = 2
                PrintSysalor.Print()
                GrabaFolio()
                NuevaNota()
                Me.Cursor = Cursors.Default
            End If

        End If

    End Sub

    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim F As New frmConsultasPedidos2
        F.Show()
    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Clase As New clsInventario.clsInventario
        Clase.NuevoCodigoTouch(True)
    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Clase As New clsClientes.clsClientes
        Clase.NuevoCliente(False)
    End Sub

    Private Sub btnPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim F As New frmCargarPedidos2
        F.ShowDialog()
    End Sub

    ''' <summary>
    ''' Edits the touched row's quantity, or removes the row, through frmPreciosComanda. Rows
    ''' already saved ("X") and separators are left alone.
    ''' </summary>
    Private Sub GridListado_CellContentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid.CellContentClick
        If grid.Rows.Count = 0 OrElse grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then Exit Sub

        Dim Indice As Integer = grid.CurrentRow.Index

        If Indice = -1 Then Exit Sub

        If grid.Item("STATUS", Indice).Value = "X" Then Exit Sub 'No se puede modificar hasta que haya imprimido comanda
        If grid.Item("CODIGO", Indice).Value = "---" Then Exit Sub

        Dim FE As New frmPreciosComanda
        FE.Descripcion = grid.Item("DESCRIPCION", Indice).Value
        FE.Cantidad = grid.Item("CANTIDAD", Indice).Value
        FE.Codigo = grid.Item("CODIGO", Indice).Value
        FE.Ver = True
        FE.ShowDialog()

        If FE.Quitar Then
            NoMeter = True
            ' The count is lowered before removal because it is taken while the row is still in
            ' the grid.
            lblCuantos.Text = grid.Rows.Count - 1
            grid.Rows.RemoveAt(Indice)
            NoMeter = False
        ElseIf FE.Ok Then
            grid.Item("CANTIDAD", Indice).Value = FE.Cantidad
            grid.Item("TOTAL", Indice).Value = grid.Item("CANTIDAD", Indice).Value * grid.Item("PRECIO", Indice).Value
        End If
        ' Runs after either outcome, so the total always matches the grid.
        Totales()
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Takes payment for the whole order, stores it as a sale through Grabar, removes the open
    ''' note, opens the drawer, prints when requested and releases the table.
    ''' </summary>
    Private Sub btnMovs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPagar.Click
        Dim FPag As New frmPagoSysalor
        FPag.Total = Val(txtTotal.Tag)

        FPag.ShowDialog()
        If Not FPag.Ok Then
            txtCodigo.Enfoca()
            Exit Sub
        End If
        Direccion = FPag.Direccion 'Ponemos aqui la observacion.
        Dim SumaPagos As Double
        Dim ImprimirTicket As Boolean

        ' The income amount is always the full order total; Pago and Cambio from the dialog are
        ' only shown on screen.
        SumaPagos = Val(txtTotal.Tag)
        ImprimirTicket = FPag.Imprimir
        Pago = FPag.Pago
        Cambio = FPag.Cambio
        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Pago, "#,##0.00")

        Me.Cursor = Cursors.WaitCursor

        'Necesitamos crear un datatable de ingresos y grabarlo.
        Dim DtIng As New DataTable("INGRESOS")
        DtIng.Columns.Add("TIPO")
        DtIng.Columns.Add("CONCEPTO")
        DtIng.Columns.Add("REFERENCIA")
        Dim ColCantidad As New DataColumn("CANTIDAD")
        ColCantidad.DataType = System.Type.GetType("System.Double")
        DtIng.Columns.Add(ColCantidad)
        Dim ColImporte As New DataColumn("IMPORTE")
        ColImporte.DataType = System.Type.GetType("System.Double")
        DtIng.Columns.Add(ColImporte)
        DtIng.Columns.Add("STATUS")
        Dim r As DataRow
        r = DtIng.NewRow
        r("TIPO") = "I"
        r("REFERENCIA") = txtFolio.Texto
        ' FPag.Grande records the income as CREDITO and also skips the ticket below; otherwise the
        ' income is cash, EFECT.
        If FPag.Grande Then
            r("CONCEPTO") = "CREDITO"
        Else
            r("CONCEPTO") = "EFECT"
        End If
        r("CANTIDAD") = SumaPagos
        r("IMPORTE") = SumaPagos
        r("STATUS") = "A"
        DtIng.Rows.Add(r)
        Dim Conn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        ' The previous ID is kept to restore IDNota if the save fails and to delete the old open
        ' note once the sale is stored.
        Dim IDAnterior As Long = IDNota
        IDNota = Grabar(DtIng, "CONT")
        If IDNota = 0 Then
            IDNota = IDAnterior
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No se pudo grabar la venta.", "", True, False, True)
            txtCodigo.Enfoca()
            Exit Sub
        End If
        Conn.Conexion(cn)
        ' A reloaded open ticket is deleted on its own connection once Grabar has stored the
        ' paid sale as a new record.
        If AbiertaCargada Then
            Conn.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDAnterior, cn)
            Conn.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDAnterior, cn)

            cn.Close()
        End If
        Dim ImpresionComanda As New LibPrintTicketMatriz.Class1.CreaTicket
        Dim Impresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        ImpresionComanda.impresora = Impresora
        ' The drawer opens on the printer named by IMPRESORAPOS in Conf.ini, whether or not a
        ' ticket is printed.
        ImpresionComanda.AbreCajon()

        If FPag.Grande Then

        Else
            If ImprimirTicket Then
                ' The ticket is printed only when the dialog asked for it and IMPRIME2020 is on in
                ' Conf.ini.
                Dim Imprime2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", CStr(False))
                If Imprime2020 Then
                    Dim Clase As New clsTermica80.clsTermica
                    Clase.Imprime(IDNota, False, False)

                End If
            End If
        End If

        ' Advances the folio, clears the grid and shows the next folio before the form closes.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        Conn.Conexion(cn)
        ' A LIBERAR row with the table and its type marks the table as free.
        Conn.EjecutaSQL("INSERT INTO LIBERAR (MESA, TIPO) VALUES (" & Me.Mesa & ",'" & Replace(Me.Tipo, "'", "''") & "')", cn)
        cn.Close()
        Me.Cursor = Cursors.Default
        Me.Ok = True
        Libre = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Adds a separator row by hand. Nothing is added to an empty grid or after a row that is
    ''' already a separator, so two separators never sit together.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click

        Dim Indice As Integer = grid.Rows.Count

        If Indice = 0 Then Exit Sub
        Indice = Indice - 1

        If grid.Item("CODIGO", Indice).Value = "---" Then Exit Sub

        Mete("---", "---", 1, "", 0, "A")

    End Sub

    Private Sub btnDelPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPartida.Click
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then Exit Sub

        Dim Indice As Integer = grid.CurrentRow.Index

        If Indice = -1 Then Exit Sub

        ' Same guards as the edit handler: saved rows and separators cannot be deleted.
        If grid.Item("STATUS", Indice).Value = "X" Then Exit Sub 'No se puede modificar hasta que haya imprimido comanda
        If grid.Item("CODIGO", Indice).Value = "---" Then Exit Sub
        If Not Mensaje.Mensaje("¿Eliminar la partida seleccionada?", "", True, True, True) Then Exit Sub

        grid.Rows.RemoveAt(Indice)

        Dim n As Integer = 0
        Total = 0

        ' The total is rebuilt from price times quantity, and separators add 0 because their price
        ' is 0.
        For n = 0 To grid.Rows.Count - 1
            Total = Total + (grid.Item("PRECIO", n).Value * Val(grid.Item("CANTIDAD", n).Value))
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total

    End Sub

    Private Sub btnConsulta_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opening the orders query requires access right 655.
        If Acceso.Acceso(655, False, "") Then
            Dim F As New frmConsultasPedidos2
            F.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

    End Sub

    Private Sub PanelTodos_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTodos.Paint

    End Sub

    Private Sub GridListado_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub panelTop_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelTop.Paint

    End Sub

    Private Sub btnMuestra_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMuestra.Click

    End Sub
End Class

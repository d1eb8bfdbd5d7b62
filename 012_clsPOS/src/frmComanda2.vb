''' <summary>
''' A touch screen form for taking a table or bar order. Product lines from LINEAS appear as buttons
''' across the top, and the products of the chosen line appear as a paged grid of buttons filled
''' from INVENTARIO. Every chosen item goes through Mete into the order grid, and the running total
''' lives in Total and in txtTotal.Tag. Saving takes one of two paths: GrabarAbierta stores the
''' order as an open note with STATUS M, while the pay button builds an INGRESOS table, lets Grabar
''' write a paid sale in a single transaction, and then adds a LIBERAR row for the table. When
''' Editar is set, Load reloads the note IDNota through CargaAnterior, and later saves delete and
''' rewrite that note.
''' </summary>
Public Class frmComanda2
    ''' <summary>
    ''' Starts False and turns True on the first Mete call of the session. While it is still False,
    ''' the save and close buttons close the form without writing anything. Mete also reads it to
    ''' insert one "---" separator before the first new item when the grid already holds rows.
    ''' </summary>
    Dim HayMovimiento As Boolean = False
    Public Ok As Boolean
    Public Mesa As Integer
    Public Tipo As String
    Public Editar As Boolean
    Public IDNota As Long
    Public Libre As Boolean
    ''' <summary>
    ''' Caption and tag of each line button, indexed like oBoton. Load sizes both arrays to the
    ''' LINEAS row count before BotonDinamico reads them.
    ''' </summary>
    Dim strCaption() As String
    Dim strTag() As String
    ''' <summary>
    ''' Scratch index that BotonDinamico and BotonProductos both overwrite; it holds no state
    ''' between calls.
    ''' </summary>
    Dim Cont As Integer = 0
    ''' <summary>
    ''' Running placement of the next dynamic button. BotonDinamico moves intLeft along panelTop,
    ''' and BotonProductos reuses both fields for PanelTodos. Any caller that lays out a new product
    ''' page therefore resets intLeft to Inc first.
    ''' </summary>
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim txtLinea As String
    Private Linea As String
    Dim Marca As String
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Note type written into TIPO and REFERENCIA of every saved header; Imprimir also uses it as
    ''' the key in Ticket.ini.
    ''' </summary>
    Private NotaActual As String = "PUBLICO"
    Private FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based page of the product button grid; btnSig and btnAnt move it by one.
    ''' </summary>
    Private Pagina As Integer = 0
    Dim IDDetalle As Integer
    ''' <summary>
    ''' True only when Load reloaded an existing note. GrabarAbierta, btnPedido and the pay button
    ''' then remove the old CABEZAS and PARTIDAS rows of that note.
    ''' </summary>
    Dim AbiertaCargada As Boolean = False
    Public Observaciones As String = ""
    Public Direccion As String = ""
    ''' <summary>
    ''' VentaCredito and CreditoCxC pick the FORMA_PAGO and CLIENTE that Grabar writes, and whether
    ''' Grabar adds MontoCredito to the client's SALDO.
    ''' </summary>
    Dim VentaCredito As Boolean = False
    Dim IDP As Long
    Dim CreditoCxC As Boolean = False
    Private Fpago As String
    ''' <summary>
    ''' Appends one order row with its description, quantity, code, observation, price, status and
    ''' TOTAL = Precio * Cant, so 2 at 35.50 gives 71. The method then selects the new row, updates
    ''' the row counter and recomputes the total through Totales. A "---" code marks a separator
    ''' row: its quantity stays blank and its price is 0, so it adds nothing to the total.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Observaciones As String, ByVal Precio As Double, ByVal Status As String)

        ' The recursive call adds the separator. Because it passes "---" as the description, it
        ' falls into the Else branch and cannot recurse again. For example, an edited order with 3
        ' loaded rows gets the separator as row 4 and the first new product as row 5.
        If HayMovimiento = False And grid.Rows.Count > 0 And Descripcion <> "---" Then
            HayMovimiento = True
            Mete("---", "---", 1, "", 0, "A")
        Else
            HayMovimiento = True
        End If
        ' NoMeter stays True while the row is built and goes back to False at the end.
        Beep()
        NoMeter = True
        grid.Rows.Add()
        grid.Item("DESCRIPCION", grid.Rows.Count - 1).Value = Descripcion
        ' Separators keep CANTIDAD blank, which is how CargaAnterior, Grabar and the delete
        ' handlers recognise them through Val as quantity 0.
        If Codigo <> "---" Then
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = Cant
        Else
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = ""
        End If

        grid.Item("CODIGO", grid.Rows.Count - 1).Value = Codigo
        grid.Item("OBSERVACIONES", grid.Rows.Count - 1).Value = Observaciones
        grid.Item("PRECIO", grid.Rows.Count - 1).Value = Precio
        grid.Item("STATUS", grid.Rows.Count - 1).Value = Status
        grid.Item("TOTAL", grid.Rows.Count - 1).Value = Precio * Cant
        Dim x1 As Integer = grid.Rows.Count - 1
        grid.Rows(x1).Selected = True
        ' Setting CurrentCell scrolls the grid so the row just added is visible.
        grid.CurrentCell = grid.Rows(x1).Cells(0)

        lblCuantos.Text = grid.Rows.Count
        Totales()
        NoMeter = False
    End Sub
    Private Sub frmComanda2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, whether saved or not, writes ABIERTO as False in the POS section of
        ' Conf.ini.
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    ''' <summary>
    ''' Rebuilds Total from the hidden TOTAL column. Val turns the blank or empty totals of
    ''' separator rows into 0. The raw number goes into txtTotal.Tag, which the pay and cut buttons
    ''' read back.
    ''' </summary>
    Private Sub Totales()
        Total = 0
        For x = 0 To grid.Rows.Count - 1
            Total = Total + Val(grid.Item("TOTAL", x).Value)
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub
    ''' <summary>
    ''' One product button's data. Presentaciones and Extras decide which dialog EventoInv opens,
    ''' and LLegarA is handed to the extras dialog.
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
    ''' <summary>
    ''' Item layout for the Partidas array, which only NuevaNota and lista_Click1 touch.
    ''' </summary>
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
    ''' Alignment choice for ImprimeTexto; only Derecha changes how the text is drawn.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum


    Private Partidas() As sPartidas
    ''' <summary>
    ''' Catalogo and oBotonInv are 1-based: slot 0 is never filled, and ReDim to the row count
    ''' leaves exactly one slot per product from 1 up.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Dim oBoton() As Button
    Private oBotonInv() As btnComanda.btnComanda
    Private lblPrecios() As Label
    Private ImagenLinea() As String
    Private ContProv As Integer
    Private IconoLinea As String
    ''' <summary>
    ''' Margin and spacing in pixels that the product button layout uses for the first column and
    ''' first row.
    ''' </summary>
    Private Inc As Integer = 6
    Private Total As Double
    Private PP() As String
    Private ContPart As Integer
    Private NoMeter As Boolean
    ''' <summary>
    ''' Set to the first product index that did not fit on the first page when a line loads.
    ''' </summary>
    Private UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo slot after a line loads, so the layout loops stop at x
    ''' &lt; Indice. Ten products leave it at 11.
    ''' </summary>
    Private Indice As Integer = 0
    Private ContadorPaginas As Integer
    Private TotalPaginas As Integer
    Private Cuantos As Integer = 0
    ''' <summary>
    ''' Prepares the form: it hides buttons according to Observaciones and Conf.ini, sets up the
    ''' grid columns, creates one button per row of LINEAS, and shows the products of the first
    ''' line. It then either reads the next folio for a new order or reloads the note given by
    ''' IDNota.
    ''' </summary>
    Private Sub frmComanda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Rs As DataRow
        Dim Codigo As String
        ' An Observaciones value of "[::]" hides both save buttons, so the order can only be paid
        ' or closed.
        If Observaciones = "[::]" Then
            btnGrabar.Visible = False
            btnSoloAregar.Visible = False

        End If
        ' COMANDAPAGAR in Conf.ini, default False, decides whether the pay button shows.
        Dim Pagar As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDAPAGAR", False)
        btnPagar.Visible = Pagar
        If Tipo = "M" Then
            Me.Text = Me.Text & " MESA [" & Mesa & "] " & Observaciones
        Else
            Me.Text = Me.Text & " BARRA [" & Mesa & "] " & Observaciones
        End If
        txtFecha.Fecha = DameFechaPOS()

        With grid
            ' modificar las propiedades para hacerlo de solo lectura
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' With EditProgrammatically the user cannot type into cells. Rows change only through
            ' Mete, CargaAnterior and the dialogs opened from the grid handlers.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns(0).Width = 180
            .Columns.Add("CANTIDAD", "CANTIDAD")
            .Columns(1).Width = 75
            .Columns.Add("PRECIO", "PRECIO")
            .Columns.Add("CODIGO", "CODIGO")
            ' CODIGO, STATUS and TOTAL are hidden but still carry the data that saving, totals and
            ' edit rules read.
            .Columns("CODIGO").Visible = False
            .Columns.Add("OBSERVACIONES", "OBSERVACIONES")
            .Columns.Add("STATUS", "STATUS")
            .Columns("STATUS").Visible = False
            .Columns.Add("TOTAL", "TOTAL")
            .Columns("TOTAL").Visible = False
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
            .RowTemplate.Height = 44
        End With

        txtUsuario.Texto = GlobalUsuario

        Dim clsC As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim ConN = New SqlClient.SqlConnection
        clsC.Conexion(ConN)
        dt = clsC.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", ConN)
        ConN.Close()
        Dim TotalRegistros As Integer = dt.Rows.Count
        ' ReDim (n) makes n + 1 slots, one more than there are lines.
        ReDim strCaption(TotalRegistros)
        ReDim strTag(TotalRegistros)
        ReDim oBoton(TotalRegistros)
        ' Reading dt(0) requires at least one LINEAS row; with none the indexer throws before any
        ' button exists.
        Dim PrimeraLinea As String = dt(0).Item("LINEA")
        Dim PrimerImagen As String = dt(0).Item("IMAGEN")
        Dim intCont As Integer = 0
        For Each Rs In dt.Rows
            ReDim Preserve ImagenLinea(intCont)
            ImagenLinea(intCont) = Rs("IMAGEN")
            strCaption(intCont) = Rs("LINEA")
            strTag(intCont) = Rs("LINEA")
            BotonDinamico(intCont)
            intCont += 1
        Next
        ' CargaVerdura clears the grid, so it has to run before CargaAnterior fills it with the
        ' saved rows.
        CargaVerdura(PrimeraLinea, PrimerImagen)
        ' A new order takes its folio from Folios.fol. An edited order shows the total button and
        ' marks AbiertaCargada so later saves replace the old note.
        If Not Editar Then
            btnTotal.Visible = False
            DameFolio()
        Else
            btnTotal.Visible = True
            AbiertaCargada = True
            CargaAnterior()
        End If
    End Sub
    ''' <summary>
    ''' Reloads a saved note: it reads the folio from CABEZAS and then the items in PARTIDAS.ID
    ''' order, taking descriptions from INVENTARIO. Every row gets STATUS "X", so the grid click
    ''' handler ignores it and deleting it asks for confirmation first. HayMovimiento is left
    ''' unchanged, so closing without adding anything writes nothing.
    ''' </summary>
    Private Sub CargaAnterior()
        Dim clsC As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim ConN = New SqlClient.SqlConnection
        Dim SQL As String
        clsC.Conexion(ConN)
        SQL = "SELECT FOLIO FROM CABEZAS WHERE ID=" & IDNota
        dt = clsC.LeerSQL(SQL, ConN)
        ' dt(0) needs the header row to exist for IDNota; a missing note throws here.
        txtFolio.Texto = dt(0).Item(0)
        ' With the INNER JOIN on INVENTARIO, a saved row, separators included, comes back only
        ' when its CODIGO has an inventory record.
        SQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.OBSERVACIONES, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO " & _
        " FROM            dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
        " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.CABEZAS.ID = " & IDNota & " ORDER BY dbo.PARTIDAS.ID"
        dt = clsC.LeerSQL(SQL, ConN)
        ConN.Close()
        Dim Cont As Integer = 0
        Dim Rs As DataRow
        Total = 0
        For Each Rs In dt.Rows
            grid.Rows.Add()
            grid.Item("CODIGO", Cont).Value = Rs("CODIGO")
            grid.Item("PRECIO", Cont).Value = Rs("PRECIO")
            ' Separators get blank CANTIDAD and TOTAL, the same shape Mete gives them.
            If Rs("CODIGO") <> "---" Then
                grid.Item("CANTIDAD", Cont).Value = Rs("CANTIDAD")
                grid.Item("TOTAL", Cont).Value = grid.Item("PRECIO", Cont).Value * Val(grid.Item("CANTIDAD", Cont).Value)
            Else
                grid.Item("CANTIDAD", Cont).Value = ""
                grid.Item("TOTAL", Cont).Value = ""
            End If
            grid.Item("DESCRIPCION", Cont).Value = Rs("DESCRIPCION")
            grid.Item("OBSERVACIONES", Cont).Value = Rs("OBSERVACIONES")
            grid.Item("STATUS", Cont).Value = "X"
            Cont += 1
            ' Total is built from the stored quantity times price rather than through Totales.
            Total += Rs("CANTIDAD") * Rs("PRECIO")
        Next

        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total

    End Sub

    ''' <summary>
    ''' Creates one line button at the current intLeft and tag strTag(intIndice), then moves intLeft
    ''' by 72 + 10 = 82. Starting from 0, buttons land at left 0, 82, 164 and so on. A SALIR tag
    ''' uses salir.png; any other line uses its "&lt;IMAGEN&gt;bn.png" file when it exists. Clicks
    ''' go to Evento.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim tamañoBoton As Integer = 72
        Dim NoImagen As Boolean

        intTop = 2

        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = tamañoBoton + 20
        oBoton(intIndice).Height = btnMuestra.Height + 36
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        oBoton(intIndice).ImageAlign = ContentAlignment.BottomCenter

        If strTag(intIndice) = "SALIR" Then
            ' The replace turns the backslashes of the built path into the platform separator
            ' before loading.
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If

        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))

        ' A button captioned SALIR is coloured coral.
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        AddHandler oBoton(intIndice).Click, AddressOf Evento

        intLeft = intLeft + tamañoBoton + 10


    End Sub

    ''' <summary>
    ''' Puts the "bn" image back on every line button whose file exists. The old image is disposed
    ''' first, because Image.FromFile keeps its file open until the image is disposed.
    ''' </summary>
    Private Sub TodosBN()
        For x = 0 To UBound(ImagenLinea)
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(x) & "bn.png") Then
                If oBoton(x).Image IsNot Nothing Then oBoton(x).Image.Dispose()
                oBoton(x).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(x) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows the products of a line, used by Load for the first line. It gives button 0 its plain
    ''' image, clears the order grid, and loads every product of the line into Catalogo with its
    ''' presentation and extras flags. It then lays out the first page of COLUMNAS x RENGLONES
    ''' buttons. With 8 x 8 and 70 products, buttons 1 to 64 are placed, x stops at 65 &lt; 71, and
    ''' btnSig turns on.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, Imagen As String)
        ' IconoLinea "1a" is the fallback image name that EventoInv uses when a product has no
        ' image.
        IconoLinea = "1a"
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        grid.Rows.Clear()
        ' Resets the column so the first product button starts at the left margin.
        intLeft = Inc
        Dim clsC As New clsConexiones.clsConexiones
        Dim ConN As New SqlClient.SqlConnection
        clsC.Conexion(ConN)
        Dim dt As New DataTable
        Dim Rs As DataRow
        dt = clsC.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", ConN)
        Dim dtPresentaciones As New DataTable

        Dim NoImagen As Boolean = False
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)
        ' Filling starts at 1 because slot 0 of Catalogo stays unused.
        Indice = 1
        PanelTodos.Controls.Clear()


        For Each Rs In dt.Rows
            Catalogo(Indice).Codigo = Rs("CODIGO")
            Catalogo(Indice).Precio = Rs("PRECIO")
            Catalogo(Indice).Imagen = Rs("TXTLIBRE1")
            Catalogo(Indice).Descripción = Rs("DESCRIPCION")

            ' Each product costs two more queries on the same connection, one against
            ' PRESENTACIONES and one against EXTRAS, so a line of n products runs 2n + 1 queries.
            dtPresentaciones = clsC.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1" & _
                                        " FROM            dbo.INVENTARIO INNER JOIN " & _
                                        " dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " & _
                                        " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Rs("CODIGO"), "'", "''") & "'", ConN)
            If dtPresentaciones.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If

            dtPresentaciones = clsC.LeerSQL("SELECT  dbo.EXTRAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.LLEGARA" & _
                            " FROM            dbo.INVENTARIO INNER JOIN " & _
                            " dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGOPADRE " & _
                            " WHERE dbo.EXTRAS.CODIGOPADRE = '" & Replace(Rs("CODIGO"), "'", "''") & "'", ConN)
            If dtPresentaciones.Rows.Count > 0 Then
                Catalogo(Indice).Extras = True
                ' LLegarA comes from the first extras row only.
                Catalogo(Indice).LLegarA = dtPresentaciones(0).Item("LLEGARA")
            Else
                Catalogo(Indice).Extras = False
                Catalogo(Indice).LLegarA = 0
            End If
            Indice += 1
        Next
        ConN.Close()

        Dim Limite As Integer
        Dim Cuantos As Integer
        Dim TotalRegistros As Integer


        Cuantos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Limite = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 8)
        TotalRegistros = Cuantos * Limite
        Dim x As Integer = 1
        ' Stops at page capacity or after the last product, whichever comes first.
        Do While x <= TotalRegistros And x < Indice
            BotonProductos(x)
            x += 1
        Loop
        ' Only a line larger than one page turns the next-page button on.
        If x < Indice Then
            Pagina = 0
            UltIndice = x
            btnSig.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Handles a click on a line button. It resets every line button to its bn image, gives the
    ''' clicked one its plain image by matching the tag, reloads Catalogo for that line just as
    ''' CargaVerdura does, and lays out the first page. Unlike CargaVerdura it leaves the order grid
    ''' untouched, so items already taken stay.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As EventArgs)

        ' The sender is used late-bound; its Text is the caption and its Tag the LINEA value that
        ' BotonDinamico set.
        Dim StrL As String = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = StrL
        Linea = sender.tag
        For x = 0 To UBound(ImagenLinea)
            ' Only the first matching tag is highlighted; Exit For stops the search there.
            If Linea = strTag(x) Then
                Dim strImagen = ImagenLinea(x)
                If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & strImagen & ".png") Then
                    oBoton(x).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & strImagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For

            End If
        Next
        ' Resets the column before the new product buttons are placed.
        intLeft = Inc
        Dim clsC As New clsConexiones.clsConexiones
        Dim ConN As New SqlClient.SqlConnection
        clsC.Conexion(ConN)
        Dim dt As New DataTable
        Dim Rs As DataRow
        dt = clsC.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", ConN)
        Dim dtPresentaciones As New DataTable
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)

        PanelTodos.Controls.Clear()
        Indice = 1
        ' Pagina goes back to 0 so the paging buttons count from the first page of the new line.
        Pagina = 0
        For Each Rs In dt.Rows
            Catalogo(Indice).Codigo = Rs("CODIGO")
            Catalogo(Indice).Precio = Rs("PRECIO")
            Catalogo(Indice).Imagen = Rs("TXTLIBRE1")
            Catalogo(Indice).Descripción = Rs("DESCRIPCION")

            dtPresentaciones = clsC.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1" & _
                                        " FROM            dbo.INVENTARIO INNER JOIN " & _
                                        " dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " & _
                                        " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Rs("CODIGO"), "'", "''") & "'", ConN)
            If dtPresentaciones.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            dtPresentaciones = clsC.LeerSQL("SELECT  dbo.EXTRAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1, dbo.INVENTARIO.LLEGARA" & _
                            " FROM            dbo.INVENTARIO INNER JOIN " & _
                            " dbo.EXTRAS ON dbo.INVENTARIO.CODIGO = dbo.EXTRAS.CODIGOPADRE " & _
                            " WHERE dbo.EXTRAS.CODIGOPADRE = '" & Replace(Rs("CODIGO"), "'", "''") & "'", ConN)
            If dtPresentaciones.Rows.Count > 0 Then
                Catalogo(Indice).Extras = True
                Catalogo(Indice).LLegarA = dtPresentaciones(0).Item("LLEGARA")
            Else
                Catalogo(Indice).Extras = False
                Catalogo(Indice).LLegarA = 0
            End If

            Indice += 1
        Next
        ConN.Close()

        Dim j As Integer = 1
        Do While j <= 130 * Pagina + 130 And j < Indice
            BotonProductos(j)
            j += 1
        Loop
        If j < Indice Then
            Pagina = 0
            UltIndice = j
            btnSig.Enabled = True

        End If
        ' Focus returns to the code box after every line change.
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Places product button intIndice inside PanelTodos, reusing intLeft and intTop from the
    ''' previous call, so calls must come in increasing order after intLeft is reset. Buttons in the
    ''' first row of a page get top Inc. A button that starts a later row moves top down 120 and
    ''' left back to Inc. Otherwise left grows by btnMuestra.Width + Inc - 4. With 8 columns,
    ''' buttons 1 to 8 sit at top 6 and button 9 starts a new row at top 126, left 6.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Dim Cuantos As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Dim NoImagen As Boolean
        Dim Limite As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 8)
        Cont = intIndice
        ' Reduces the index to its position within its page. With 8 by 8, index 70 is on the
        ' second page and becomes 70 - 64 = 6.
        Dim strImagen As String
        Cont = ((Cont - 1) Mod (Cuantos * Limite)) + 1

        If Cont <= Cuantos Then
            intTop = 0 + Inc
        ElseIf Cont = Cuantos + 1 Or Cont = Cuantos * 2 + 1 Or Cont = Cuantos * 3 + 1 Or Cont = Cuantos * 4 + 1 Or Cont = Cuantos * 5 + 1 Or Cont = Cuantos * 6 + 1 Or Cont = Cuantos * 7 + 1 Or Cont = Cuantos * 8 + 1 Or Cont = Cuantos * 9 + 1 Then
            intTop = intTop + 120
            intLeft = 0 + Inc
        End If

        NoImagen = False
        ' The image file is TXTLIBRE1 plus ".png" under Imagen. A blank name or a missing file
        ' falls back to none.png and sets NoImagen.
        If Catalogo(intIndice).Imagen <> "" Then
            strImagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            ' Dir returns "" when no file matches the path.
            If Dir(strImagen, FileAttribute.Normal) = "" Then
                strImagen = AppPath() & "\Imagen\none.png"
                NoImagen = True
            End If
        Else
            strImagen = AppPath() & "\Imagen\none.png"
            NoImagen = True
        End If

        oBotonInv(intIndice) = New btnComanda.btnComanda
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 92
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = strImagen
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Visible = True
        ' Buttons without an image keep their default colour; only buttons with an image get a
        ' tint.
        If NoImagen Then
        Else
            ' The last two characters choose the tint: KG peach, CJ light blue.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "CJ" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
            End If
        End If
        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        ' btnClick carries the product index as a third argument, which EventoInv receives.
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoInv

        intLeft = intLeft + btnMuestra.Width + Inc - 4
    End Sub

    ''' <summary>
    ''' Adds the tapped product, choosing the dialog from its Catalogo flags. With presentations,
    ''' the user picks one and a quantity, and the item is added with the presentation's description
    ''' as the observation and the presentation's price. With extras, the base item goes in at
    ''' quantity 1, followed by up to ten chosen extras at price 0. Otherwise an observations dialog
    ''' supplies quantity and notes. The catalog slot is found from the sender's Tag through Val.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As EventArgs, ByVal Indice As Integer)
        Dim frmObs As frmObservacionesPlatillo
        Dim strImagen As String
        Dim frmPres As frmPresentacionBebida
        Dim frmCant As frmCantidades
        Dim frmExtras As frmExtrasBebidas
        Dim frmPrecios As frmPreciosComanda

        ' A missing product image falls back to the line icon named by IconoLinea.
        If Catalogo(CInt(Val(sender.tag))).Imagen <> "" Then
            strImagen = AppPath() & "\Imagen\" & Catalogo(CInt(Val(sender.tag))).Imagen & ".png"
            If Dir(strImagen, FileAttribute.Normal) = "" Then strImagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
        Else
            strImagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        If Catalogo(CInt(Val(sender.tag))).Presentaciones Then
            frmPres = New frmPresentacionBebida
            frmPres.CodigoPadre = Catalogo(CInt(Val(sender.tag))).Codigo
            frmPres.ShowDialog()
            If frmPres.Ok Then
                frmCant = New frmCantidades
                frmCant.Descripcion = frmPres.Descripcion
                frmCant.ShowDialog()
                ' Cancelling the quantity dialog returns without adding anything.
                If Not frmCant.Ok Then Exit Sub
                Mete(Catalogo(CInt(Val(sender.tag))).Codigo, Catalogo(CInt(Val(sender.tag))).Descripción, frmCant.Cantidad, frmPres.Descripcion, frmPres.Precio, "A")
            End If
        Else
            If Catalogo(CInt(Val(sender.TAG))).Extras Then
                frmExtras = New frmExtrasBebidas
                frmExtras.CodigoPadre = Catalogo(CInt(Val(sender.tag))).Codigo
                frmExtras.LlegarA = Catalogo(CInt(Val(sender.tag))).LLegarA
                frmExtras.ShowDialog()
                If frmExtras.Ok Then
                    ' The base item's own description is also passed as its observation.
                    Mete(Catalogo(CInt(Val(sender.tag))).Codigo, Catalogo(CInt(Val(sender.tag))).Descripción, 1, Catalogo(CInt(Val(sender.tag))).Descripción, Catalogo(CInt(Val(sender.tag))).Precio, "A")
                    ' Extras are added as rows with price 0, so only the parent item counts toward
                    ' the total.
                    If frmExtras.Codigo1 <> "" Then Mete(frmExtras.Codigo1, frmExtras.Descripcion1, 1, "", 0, "A")
                    If frmExtras.Codigo2 <> "" Then Mete(frmExtras.Codigo2, frmExtras.Descripcion2, 1, "", 0, "A")
                    If frmExtras.Codigo3 <> "" Then Mete(frmExtras.Codigo3, frmExtras.Descripcion3, 1, "", 0, "A")
                    If frmExtras.Codigo4 <> "" Then Mete(frmExtras.Codigo4, frmExtras.Descripcion4, 1, "", 0, "A")
                    If frmExtras.Codigo5 <> "" Then Mete(frmExtras.Codigo5, frmExtras.Descripcion5, 1, "", 0, "A")
                    If frmExtras.Codigo6 <> "" Then Mete(frmExtras.Codigo6, frmExtras.Descripcion6, 1, "", 0, "A")
                    If frmExtras.Codigo7 <> "" Then Mete(frmExtras.Codigo7, frmExtras.Descripcion7, 1, "", 0, "A")
                    If frmExtras.Codigo8 <> "" Then Mete(frmExtras.Codigo8, frmExtras.Descripcion8, 1, "", 0, "A")
                    If frmExtras.Codigo9 <> "" Then Mete(frmExtras.Codigo9, frmExtras.Descripcion9, 1, "", 0, "A")
                    If frmExtras.Codigo10 <> "" Then Mete(frmExtras.Codigo10, frmExtras.Descripcion10, 1, "", 0, "A")
                End If
            Else
                frmObs = New frmObservacionesPlatillo
                frmObs.Descripcion = Catalogo(CInt(Val(sender.tag))).Imagen
                frmObs.Codigo = Catalogo(CInt(Val(sender.tag))).Codigo
                frmObs.Descripcion = Catalogo(CInt(Val(sender.tag))).Descripción
                frmObs.Imagen = strImagen
                frmObs.ShowDialog()
                ' The code "ESP" asks for a price after the observations dialog, passing the
                ' observation text as the description.
                If frmObs.Ok And Catalogo(CInt(Val(sender.tag))).Codigo = "ESP" Then
                    frmPrecios = New frmPreciosComanda
                    frmPrecios.Codigo = "ESP"
                    frmPrecios.Descripcion = frmObs.Observaciones
                    frmPrecios.ShowDialog()
                    ' Cancelling or entering 0 returns without adding the item.
                    If Not frmPrecios.Ok Or frmPrecios.Cantidad = 0 Then Exit Sub
                    ' The price entered is written into Catalogo, so later taps on the same slot
                    ' start from it until the line reloads.
                    Catalogo(CInt(Val(sender.tag))).Precio = frmPrecios.Cantidad
                End If
                If frmObs.Ok Then
                    Mete(Catalogo(CInt(Val(sender.tag))).Codigo, Catalogo(CInt(Val(sender.tag))).Descripción, frmObs.Cantidad, frmObs.Observaciones, Catalogo(CInt(Val(sender.tag))).Precio, "A")
                End If
                txtCodigo.Enfoca()
                frmObs = Nothing
            End If
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sends the order to the kitchen. An empty grid does nothing, and an order with no new items
    ''' just closes. Otherwise GrabarAbierta stores the open note, a positive ID prints the order
    ''' ticket, and Ok with Libre = False tells the caller the table is still in use.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        'Determina si fue un apertura o solo de añadir
        If grid.Rows.Count = 0 Then Exit Sub
        If Not HayMovimiento Then
            Close()
        Else
            Dim x As Integer = GrabarAbierta()
            If x > 0 Then
                Dim ti As New clsTermica80.clsTermica
                ti.ImprimeComanda80Dos(IDNota, Mesa, Observaciones)
            End If
            Ok = True
            Libre = False
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Clears the grid, the row counter, the totals and Partidas so a new order can start;
    ''' GrabarAbierta and the pay and pedido handlers call it after a successful save.
    ''' </summary>
    Public Sub NuevaNota()

        Cursor = Cursors.WaitCursor
        lblCuantos.Text = CStr(0)
        grid.Rows.Clear()

        ContPart = 0
        ReDim Partidas(0)
        txtTotal.Text = "0"
        txtTotal.Tag = 0
        Total = 0
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows the next folio from Folios.fol, with "1" when the key is absent.
    ''' </summary>
    Private Sub DameFolio()
        Dim Archivo As String = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub
    Private Sub GrabaFolio()
        Dim Archivo As String = AppPath() & "\Folios.fol"
        ' Stores the shown folio plus one, unless the file already holds a higher folio; a
        ' non-numeric folio reads as 0 and stores 1.
        If Val(txtFolio.Texto) + 1 > Val(ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")) Then
            EscribirDatosIni(Archivo, "DATOS", "FOLIO", CStr(Val(txtFolio.Texto) + 1))
        End If
    End Sub

    ''' <summary>
    ''' Prints the customer ticket. The layout path is looked up in Ticket.ini under NotaActual, and
    ''' a message appears when that key is empty or the file is missing. Any exception during
    ''' printing is shown as a message instead of propagating.
    ''' </summary>
    Private Sub Imprimir()
        Try
            Dim strRuta = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(strRuta) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, , True)
                Exit Sub
            End If
            If Not IO.File.Exists(strRuta) Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & strRuta, "", True, , True)
                Exit Sub
            End If
            Dim ticket As New clsTicketPos
            ticket.Reimpresion = False
            ticket.IDVenta = IDNota
            ticket.Pago = Val(lblPago.Tag)
            ticket.Cambio = Cambio
            ticket.Ruta = strRuta
            ticket.Imprime(TIPOCAJA)
            ticket = Nothing
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, , True)
        End Try
    End Sub

    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure
    ''' <summary>
    ''' Removes IEPS and then IVA from a price that includes both, and returns the base price with
    ''' each tax per unit. For 116 with IEPS 0 and IVA 16, the base is 100, IEPS 0 and IVA 16. When
    ''' PORC_IVA is 0, IVA keeps its default of 0.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        PrecioSINImp.Precio = (((Precio / (1 + (PORC_IEPS / 100))) / (1 + (PORC_IVA / 100))))
        PrecioSINImp.IEPS = (PrecioSINImp.Precio * (PORC_IEPS / 100))
        If PORC_IVA > 0 Then PrecioSINImp.IVA = ((PrecioSINImp.Precio + PrecioSINImp.IEPS) * (PORC_IVA / 100))
    End Function

    ''' <summary>
    ''' Writes a paid sale and returns its new ID, or 0 when the connection cannot open. In one
    ''' transaction it can record the inventory exit through Minv, writes the header and one item
    ''' per grid row, stores the payment rows from dtFPago, and for credit raises the client's
    ''' SALDO. It then commits and clears Direccion, Observaciones and IDP.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, Optional ByVal TipoNota As String = "CONT") As Long
        'grabar en tablas de SQL
        Dim MontoImpuesto As Double
        Dim x1 As Integer
        Dim Codigo As String
        Dim Importe As Double
        Dim clsC As New clsConexiones.clsConexiones
        Dim Nota As New clsNotas
        Dim Crea As New clsCrearTablas.clsCrearTablas
        Dim ConN = New SqlClient.SqlConnection
        Dim TipoC As String = "VENTA"
        Dim Registros As Integer = 0
        Dim dtCabeza, dtPartidas, clsDt, Rs, Row As DataRow
        Dim dt, dtInv, dtCliente, dtExis, dtPresentaciones As DataTable
        Dim Remision, Codigo2, Cantidad As String
        Dim Cant As Double
        Dim Precio As Double
        Dim PrecioSiva As Double
        Dim Iva2 As Double
        Dim TotDescontado As Double
        Dim ExisActual As Double
        Dim Sql As String
        Dim Activos As String
        Dim Tipo As String
        Dim Minv As New clsMinv.clsMinv
        Dim GrabaPDF As Boolean = False
        Dim Existencia As Double = 0
        Grabar = 0
        x1 = 0
        Dim clsC2 As New clsConexiones.clsConexiones
        Dim ConN2 = New SqlClient.SqlConnection
        Dim Tran As SqlClient.SqlTransaction
        If Not clsC.Conexion(ConN) Then Exit Function
        'Inicia la transaccion 
        Tran = ConN.BeginTransaction("COMPRA")
        TotDescontado = 0
        Dim Descrip = ""
        ' When GloCadaVenta is set, each real item becomes an inventory exit ("V") under the
        ' current folio, and the whole batch runs inside the sale transaction.
        If GloCadaVenta Then
            Minv = New clsMinv.clsMinv
            Minv.Inicializa(False, True)
            Minv.CostoPromedio = False
            Minv.UltimoCosto = False
            For x = 0 To grid.Rows.Count - 1
                Codigo = grid.Item("CODIGO", x).Value
                Codigo2 = Codigo
                PrecioSiva = grid.Item("PRECIO", x).Value
                Cant = Val(grid.Item("CANTIDAD", x).Value)
                TotDescontado = TotDescontado + (grid.Item("PRECIO", x).Value * Cant)
                ' Rows with an empty code and "---" separators are left out of the inventory exit.
                If Len(Codigo) > 0 And Codigo <> "---" Then
                    Minv.AddPartida("V", Codigo, Cant, 0, PrecioSiva, DameFechaPOS(), "MOSTR", "", txtUsuario.Texto, "", NotaActual, CLng(txtFolio.Texto), False, True, "MATRIZ")
                End If
            Next
            Minv.SalidaAtomica(DameFechaPOS, txtFolio.Texto, ConN, Tran, False)
        End If
        Crea = New clsCrearTablas.clsCrearTablas
        dt = Crea.Cabeza()
        Row = dt.NewRow()

        Row("TIPO") = NotaActual
        Row("FECHA") = txtFecha.Fecha
        Row("FOLIO") = txtFolio.Texto
        Row("HORA") = TimeOfDay
        Row("USUARIO") = txtUsuario.Texto
        Row("CLIENTE") = txtCliente.Texto
        Row("CAJA") = GlobalCaja
        Row("STATUS") = "A"
        Row("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        Row("SUBTOTAL_ANTES_DESC") = Total
        Row("DESCUENTO_PORC") = 0
        Row("DESCUENTO_MONTO") = 0
        Row("SUBTOTAL_DESP_DESC") = Total
        Row("IVA") = 0
        Row("IEPS") = 0
        Row("TOTAL") = Total
        Row("TOTALANTESDESC") = TotDescontado
        Row("TOTALPRECIO1") = Total
        Row("PAGO") = Total
        Row("CAMBIO") = 0


        ' For a credit sale, PAGO is the total minus MontoCredito and CLIENTE is ClienteCredito.
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            Row("CLIENTE") = ClienteCredito
            Row("PAGO") = Total - MontoCredito
            Row("CAMBIO") = 0

        Else
            If CreditoCxC Then
                Fpago = "CRED"
                Row("CLIENTE") = ClienteCredito
                Row("PAGO") = Total - MontoCredito
                Row("CAMBIO") = 0
            Else
                Row("CLIENTE") = txtCliente.Texto
                Fpago = "CONT"
            End If
        End If
        ' A cash sale stores CLIENTE as MOSTR; a credit sale keeps ClienteCredito set above.
        If Not (VentaCredito Or HayCredito Or CreditoCxC) Then Row("CLIENTE") = "MOSTR"
        Row("FORMA_PAGO") = Fpago
        Row("OBSERVACIONES") = Observaciones
        Row("VENDEDOR") = ""
        dt.Rows.Add(Row)

        'cargamos la tabla de partidas
        Dim dtPartidas2 As New DataTable
        'False = grabar en MINV
        Dim LotesSeriesPedimentos As Boolean = False
        dtPartidas2 = Crea.Partidas(False, LotesSeriesPedimentos)
        Dim TotalCosto As Double = 0

        ' Every grid row becomes an item, separators included; their blank quantity reads as 0
        ' through Val, so their amounts are 0.
        For x = 0 To grid.Rows.Count - 1
            Cant = Val(grid.Item("CANTIDAD", x).Value)
            Descrip = grid.Item("DESCRIPCION", x).Value
            Codigo = grid.Item("CODIGO", x).Value
            Codigo2 = Codigo
            Rs = dtPartidas2.NewRow()
            Rs("TIPO_PROCTO") = "I"
            Rs("NUM_PARTIDA") = x + 1
            Rs("CODIGO") = Codigo
            Rs("PRECIO_LISTA") = grid.Item("PRECIO", x).Value
            Rs("PRECIO_SIVA") = grid.Item("PRECIO", x).Value
            Rs("CANTIDAD") = Cant
            Rs("SUBTOTAL_ANTES_DESC") = (grid.Item("PRECIO", x).Value * Cant)
            Rs("DESCUENTO_UNI") = 0
            Rs("IVA_PORC") = 0
            Rs("IEPS_PORC") = 0
            Rs("DESCUENTO_PORC") = 0
            Rs("UMEDIDA") = "KG"
            Rs("PRECIO_CON_DESC") = grid.Item("PRECIO", x).Value
            Rs("DESCUENTO") = 0
            Rs("SUBTOTAL_DESP_DESC") = (grid.Item("PRECIO", x).Value * Cant)
            Rs("IVA") = 0
            Rs("IEPS") = 0
            Rs("TOTAL") = (grid.Item("PRECIO", x).Value * Cant)
            Rs("PRECIO1") = grid.Item("PRECIO", x).Value
            ' The cost of each code is read inside the same transaction.
            Dim costo As Double = clsC.DameCosto(Codigo, ConN, Tran)
            Rs("COSTO") = costo
            Rs("OBSERVACIONES") = grid.Item("OBSERVACIONES", x).Value
            Rs("PRECIO_POLITICA") = grid.Item("PRECIO", x).Value
            dtPartidas2.Rows.Add(Rs)
            TotalCosto = TotalCosto + CDbl(grid.Item("PRECIO", x).Value) * Cant
        Next

        ' TOTALPRECIO1 is rewritten with the sum of price times quantity over all rows.
        dt.Rows(0)("TOTALPRECIO1") = TotalCosto

        Dim fecha = txtFecha.Fecha
        ' GrabaDoctoAtomico gives the new header ID, and the UPDATEs and payment rows that follow
        ' are keyed by it.
        IDNota = Nota.GrabaDoctoAtomico(dt, dtPartidas2, ConN, Tran)

        If Len(Direccion) > 0 Then clsC.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, ConN, Tran)
        If Len(Observaciones) > 0 Then clsC.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & IDNota, ConN, Tran)
        Nota.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, ConN, Tran, IDNota, True)
        ' MontoCredito is added to the SALDO of the credit client.
        If VentaCredito Or HayCredito Or CreditoCxC Then clsC.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & MontoCredito & " WHERE CLAVE='" & Replace(ClienteCredito, "'", "''") & "'", ConN, Tran)
        If btnPedido.Visible Then
            If btnPedido.Text = "Pedidos" Then
                If Len(Direccion) = 0 Then Direccion = ""
                clsC.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, ConN, Tran)

            End If

        End If

        ' No Try surrounds the writes, so an exception above skips this commit and propagates to
        ' the caller.
        Tran.Commit()
        ConN.Close()

        Grabar = IDNota
        Direccion = ""
        Observaciones = ""
        IDP = 0

    End Function

    ''' <summary>
    ''' Saves the grid as an open order with STATUS M, storing the table number in VENDEDOR and
    ''' SUCURSAL and Tipo in FORMA_PAGO. A reloaded order is first deleted and then written again,
    ''' inside the same transaction. On success with NoLimpiar (the default True), the folio
    ''' advances and the form clears; btnDelPartida passes False to keep the grid.
    ''' </summary>
    Private Function GrabarAbierta(Optional ByVal NoLimpiar As Boolean = True) As Long
        Dim TipoC As String = "VENTA"
        Dim Registros As Integer = 0
        Dim dtCabeza, dtPartidas, clsDt, Rs, Row As DataRow
        Dim dt, dtInv, dtCliente, dtExis, dtPresentaciones As DataTable
        Dim Remision, Codigo2, Cantidad As String
        Dim Existencia As Double
        Dim clsC As New clsConexiones.clsConexiones
        Dim Nota As New clsNotas
        Dim Crea As New clsCrearTablas.clsCrearTablas
        Dim ConN = New SqlClient.SqlConnection
        Dim Activos As String
        Dim Minv As clsMinv.clsMinv
        Dim Tran As SqlClient.SqlTransaction
        Dim Fecha As Date
        Dim Archivo2 As String
        Dim TP As String
        Dim TotalAntesdeDescuento As Double = 0
        ' With TIPOCAJA COBROS the open order goes to CABEZAS_PAGOS and PARTIDAS_PAGOS.
        If TIPOCAJA = "COBROS" Then
            Archivo2 = "CABEZAS_PAGOS"
            TP = "PARTIDAS_PAGOS"
        Else
            Archivo2 = "CABEZAS"
            TP = "PARTIDAS"
        End If
        GrabarAbierta = 0
        Dim Descrip As String
        Dim Cant As Double
        If Not clsC.Conexion(ConN) Then Exit Function
        Tran = ConN.BeginTransaction("ABIERTA")
        Fecha = txtFecha.Fecha
        'verificar si ya se confirmó el pedido, para eliminar y volver a grabar 
        If AbiertaCargada Then
            ' The delete uses the IDNota that was loaded. The rewrite gets a new ID from
            ' GrabaDoctoAtomico, which replaces IDNota.
            clsC.EjecutaSQLAtomico("DELETE FROM " & Archivo2 & " WHERE ID=" & IDNota, ConN, Tran)
            clsC.EjecutaSQLAtomico("DELETE FROM " & TP & " WHERE IDVENTA=" & IDNota, ConN, Tran)
        End If
        Crea = New clsCrearTablas.clsCrearTablas
        dt = Crea.Cabeza()
        Row = dt.NewRow()

        Row("TIPO") = NotaActual
        Row("FECHA") = Fecha
        Row("FOLIO") = txtFolio.Texto
        Row("HORA") = TimeOfDay
        Row("USUARIO") = txtUsuario.Texto
        Row("CLIENTE") = "MOSTR"
        Row("CAJA") = GlobalCaja
        Row("STATUS") = "M"
        Row("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        Row("DOCTO_VENTA") = "Mesero"
        Row("OBSERVACIONES") = Observaciones
        Row("VENDEDOR") = Mesa
        Row("SUCURSAL") = Mesa
        Row("SUBTOTAL_ANTES_DESC") = Total
        Row("DESCUENTO_PORC") = 0
        Row("DESCUENTO_MONTO") = 0
        Row("SUBTOTAL_DESP_DESC") = Total
        Row("IVA") = 0
        Row("IEPS") = 0
        Row("TOTAL") = Total
        Row("TOTALANTESDESC") = TotalAntesdeDescuento
        Row("TOTALPRECIO1") = 0
        Row("PAGO") = 0
        Row("CAMBIO") = 0
        Row("FORMA_PAGO") = Tipo
        dt.Rows.Add(Row)

        'cargamos la tabla de partidas
        Dim dtPartidas2 As New DataTable
        dtPartidas2 = Crea.Partidas(False, False)
        Dim TotalCosto As Double = 0


        Dim Codigo, Remision2 As String
        Dim PrecioSiva As Double
        Dim costo As Double
        Dim Descrip2 As String

        Dim ExisActual As Double
        Dim Columna As String = ""
        Dim ContLibres As Integer = 0

        For x = 0 To grid.Rows.Count - 1

            ' Both rates are 0, so iva.Precio equals the grid price and the tax amounts stay 0.
            Dim iva As DetalleImpuestos = PrecioSINImp(grid(grid.Columns.Item("PRECIO").Index(), x).Value, 0, 0)
            Cant = Val(grid(grid.Columns.Item("CANTIDAD").Index(), x).Value)
            Descrip = grid(grid.Columns.Item("DESCRIPCION").Index(), x).Value
            Rs = dtPartidas2.NewRow()
            Rs("TIPO_PROCTO") = "I"
            Rs("NUM_PARTIDA") = x + 1
            Rs("CODIGO") = grid(grid.Columns.Item("CODIGO").Index(), x).Value
            Rs("PRECIO_LISTA") = grid(grid.Columns.Item("PRECIO").Index(), x).Value
            Rs("PRECIO_SIVA") = iva.Precio
            ' A separator's blank quantity is stored as 0.
            If Val(grid("CANTIDAD", x).Value) > 0 Then
                Rs("CANTIDAD") = grid(grid.Columns.Item("CANTIDAD").Index(), x).Value
            Else
                Rs("CANTIDAD") = 0
            End If

            Rs("SUBTOTAL_ANTES_DESC") = (iva.Precio * Cant)
            Rs("DESCUENTO_UNI") = 0
            Rs("IVA_PORC") = 0
            Rs("IEPS_PORC") = 0
            Rs("DESCUENTO_PORC") = 0
            Rs("UMEDIDA") = "NA"
            Rs("PRECIO_CON_DESC") = iva.Precio
            Rs("DESCUENTO") = 0
            Rs("SUBTOTAL_DESP_DESC") = (iva.Precio * Cant)
            Rs("IVA") = (iva.IVA * Cant)
            Rs("IEPS") = (iva.IEPS * Cant)
            Rs("TOTAL") = (iva.Precio * Cant)
            Rs("PRECIO1") = grid(grid.Columns.Item("PRECIO").Index(), x).Value
            Rs("OBSERVACIONES") = grid("OBSERVACIONES", x).Value
            Rs("COSTO") = costo
            Dim PrecioLista As Double = grid(grid.Columns.Item("PRECIO").Index(), x).Value
            ' AUX keeps each row's grid status, A for new rows and X for rows already sent.
            Rs("AUX") = grid("STATUS", x).Value
            Rs("PRECIO_POLITICA") = PrecioLista
            dtPartidas2.Rows.Add(Rs)

            If grid("STATUS", x).Value = "" Then ContLibres = ContLibres + 1
        Next

        Dim Nota2 As New clsNotas
        Dim Pedimentos = False
        ' With COBROS the extra flag passed to GrabaDoctoAtomico is True.
        If TIPOCAJA = "COBROS" Then Pedimentos = True
        IDNota = Nota2.GrabaDoctoAtomico(dt, dtPartidas2, ConN, Tran, Pedimentos)

        Nota2 = Nothing

        Tran.Commit()
        ConN.Close()
        Cursor = Cursors.Default
        ' The folio advances and the form clears only when an ID came back and NoLimpiar is True.
        If IDNota > 0 Then
            If NoLimpiar Then
                GrabaFolio()
                NuevaNota()
            End If
        End If
        GrabarAbierta = IDNota

    End Function

    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Every resize and every timer tick return focus to the code box; the timer disables
        ' itself so it fires once.
        txtCodigo.Enfoca()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' A Y cut needs the CorteY permission and is refused while txtTotal.Tag holds a total above 0.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not Acceso.Acceso(IDAcceso.CorteY) Then
            Exit Sub
        End If
        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta")
            Exit Sub
        End If
        Dim FCY As New frmCorteY2020
        FCY.ShowDialog()
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marking every key as handled makes the total box ignore typing.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Closes at once when nothing was added or the grid is empty; otherwise it asks before closing
    ''' and returns focus to the code box when the user declines.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not HayMovimiento Then
            Me.Close()
            Exit Sub
        End If

        Dim x As Integer = grid.Rows.Count

        If x = 0 Then
            Me.Close()
            Exit Sub
        End If
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True) Then
            Me.Close()
            Exit Sub
        End If
        txtCodigo.Enfoca()
    End Sub

    Private Sub lista_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Sel As Integer = 0
        If Sel = -1 Then Exit Sub
        ' Odd positions round down to the even one, and halving gives the item, so positions 4 and
        ' 5 both map to item 2.
        If Sel Mod 2 = 1 Then
            Sel = Sel - 1
        End If
        Dim i As Integer = Sel
        Sel = Sel \ 2
        Dim frmEdit As New frmEditar
        frmEdit.Descripcion = Partidas(Sel).Descripcion
        frmEdit.Cantidad = Partidas(Sel).Cantidad
        frmEdit.ShowDialog()
        If frmEdit.Ok Then
            ' The item's amount is taken off the total, and every later item shifts down one slot
            ' over the removed one.
            Total = Total - (Partidas(Sel).Cantidad * Partidas(Sel).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart = ContPart - 1
            For x = Sel To ContPart - 1
                Partidas(x) = Partidas(x + 1)
            Next
        End If
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Goes back one page and redraws every slot from TotalRegistros * Pagina + 1 to the end of
    ''' that page. With 8 x 5 and Pagina moving from 1 to 0, that is slots 1 to 40. The button
    ''' disables itself on page 0.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click

        Dim Limite As Integer
        Dim Cuantos As Integer
        Dim TotalRegistros As Integer
        Pagina -= 1
        Cuantos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Limite = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)
        TotalRegistros = Cuantos * Limite
        Dim contI As Integer

        contI = TotalRegistros * Pagina + 1


        intLeft = Inc
        PanelTodos.Controls.Clear()

        For x = contI To TotalRegistros * Pagina + TotalRegistros
            BotonProductos(x)
        Next
        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True

    End Sub

    ''' <summary>
    ''' Goes forward one page and draws slots until the page fills or the products run out. With 8 x
    ''' 8 and 70 products (Indice 71), page 1 draws 65 to 70, contI ends at 71, and next is
    ''' disabled.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click

        Dim Limite As Integer
        Dim Cuantos As Integer
        Dim TotalRegistros As Integer
        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Cuantos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Limite = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 8)
        TotalRegistros = Cuantos * Limite
        Dim contI As Integer

        contI = TotalRegistros * Pagina + 1

        Do While contI <= TotalRegistros * Pagina + TotalRegistros And contI < Indice
            BotonProductos(contI)
            contI += 1
        Loop

        If contI < Indice Then

            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub


    ''' <summary>
    ''' Draws text on a print page. Derecha right-aligns it inside an 80-pixel box starting at X, so
    ''' the text ends at X + 80; any other alignment draws from the point (X, Y). The font and
    ''' format are disposed after each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim Fuente As New Font("Arial", Tamaño)
        Dim Formato = New StringFormat()
        If Alineación = sAlineacion.Derecha Then
            Formato.Alignment = StringAlignment.Far
            Formato.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), Formato)
        Else
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If
        Fuente.Dispose() : Formato.Dispose()
    End Sub

    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmCR As New frmCreditos
        frmCR.Show()
    End Sub

    ''' <summary>
    ''' Saves the order as a pedido. A zero total is refused. frmDatosPedido supplies address,
    ''' notes, the payment table and the note type. A reloaded order is deleted before Grabar writes
    ''' the new one. On success, two copies are printed, the folio advances and the form clears.
    ''' </summary>
    Private Sub btnPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim VenderCon0 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", False)

        Dim ID As Long

        If Total = 0 Then
            Mensaje.Mensaje("No puedes registrar un pedido en 0")
            Exit Sub
        End If
        FPP = New frmDatosPedido
        FPP.TotalaPagar = Total
        FPP.Referencia = NotaActual & "-" & txtFolio.Texto


        FPP.ShowDialog()
        ' Cancelling the dialog leaves the order as it is.
        If FPP.Ok Then
            Direccion = FPP.Direccion
            Observaciones = FPP.Observaciones

            ' An edited open order is deleted first, so Grabar writes it again as a new record. It was
            ' loaded from CABEZAS (CargaAnterior) whatever TIPOCAJA says, so COBROS deletes it there too.
            If AbiertaCargada Then
                Dim clsC As New clsConexiones.clsConexiones
                Dim ConN = New SqlClient.SqlConnection
                clsC.Conexion(ConN)
                If TIPOCAJA = "COBROS" Then
                    clsC.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, ConN)
                    clsC.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, ConN)
                Else
                    clsC.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, ConN)
                    clsC.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, ConN)
                End If

                ConN.Close()
            End If


            Cursor = Cursors.WaitCursor
            ' Grabar receives the dialog's payment table and note type, and it clears Direccion
            ' and Observaciones when it finishes.
            ID = Grabar(FPP.dtIng, FPP.TipoNota)
            If ID > 0 Then
                PrintSysalor.PrinterSettings.Copies = 2
                PrintSysalor.Print()
                GrabaFolio()
                NuevaNota()
                Cursor = Cursors.Default
            End If
        Else
            'Seguir dando servicio a mesa
            Exit Sub
        End If

    End Sub
    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frmConsulta As New frmConsultasPedidos2
        frmConsulta.Show()

    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Inv As New clsInventario.clsInventario
        Inv.NuevoCodigoTouch(True)

    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim Inv As New clsClientes.clsClientes
        Inv.NuevoCliente()

    End Sub

    Private Sub btnPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmCarga As New frmCargarPedidos2
        frmCarga.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the quantity dialog for a row taken in this session. Rows with STATUS "X" and
    ''' separators are skipped. The dialog can remove the row or change its quantity, in which case
    ''' TOTAL is recomputed as quantity times price. Totales then refreshes the order total either
    ''' way.
    ''' </summary>
    Private Sub GridListado_CellContentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid.CellContentClick
        If grid.Rows.Count = 0 OrElse grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then
            Exit Sub
        End If
        Dim row As Integer = grid.CurrentRow.Index
        If row = -1 Then Exit Sub
        If grid("STATUS", row).Value = "X" Then Exit Sub
        If grid("CODIGO", row).Value = "---" Then Exit Sub
        Dim frmPrecios = New frmPreciosComanda
        frmPrecios.Descripcion = grid("DESCRIPCION", row).Value
        frmPrecios.Cantidad = grid("CANTIDAD", row).Value
        frmPrecios.Codigo = grid("CODIGO", row).Value
        frmPrecios.Ver = True
        frmPrecios.ShowDialog()
        If frmPrecios.Quitar Then
            NoMeter = True
            ' The counter gets Count - 1 before the row goes, so it matches the count after
            ' removal.
            lblCuantos.Text = (grid.Rows.Count - 1)
            grid.Rows.RemoveAt(row)
            NoMeter = False
        Else
            If frmPrecios.Ok Then
                grid("CANTIDAD", row).Value = frmPrecios.Cantidad
                grid("TOTAL", row).Value = grid("CANTIDAD", row).Value * grid("PRECIO", row).Value
            End If
        End If
        Totales()
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Pays and closes the order. The payment dialog gives amount, change, address and print
    ''' choice. A single INGRESOS row holds the full total, as CREDITO when Grande is set and EFECT
    ''' otherwise. Grabar writes the sale; on success the old open order is deleted, the cash drawer
    ''' opens, the ticket may print, the folio advances, and a LIBERAR row is added for the table.
    ''' Ok and Libre tell the caller the table is free.
    ''' </summary>
    Private Sub btnMovs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPagar.Click
        Dim frmP As New frmPagoSysalor
        frmP.Total = Val(txtTotal.Tag)
        frmP.ShowDialog()
        If Not frmP.Ok Then
            txtCodigo.Enfoca()
            Exit Sub
        End If
        Direccion = frmP.Direccion
        Dim tieneDireccion As Boolean = False
        If Len(Direccion) > 0 Then tieneDireccion = True
        Dim dtMov As DataTable
        Dim rsMov As DataRow
        Dim dc As DataColumn
        Dim dcReferencia As DataColumn
        Dim dcStatus As DataColumn
        Dim TotalVenta As Double
        Dim Imprimir As Boolean

        TotalVenta = Val(txtTotal.Tag)
        'Creamos la tabla de Ingresos para pasarsela a la funcion de grabar
        Imprimir = frmP.Imprimir
        Pago = frmP.Pago
        Cambio = frmP.Cambio
        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Pago, "#,##0.00")

        Cursor = Cursors.WaitCursor
        dtMov = New DataTable("INGRESOS")

        dtMov.Columns.Add("TIPO")
        dtMov.Columns.Add("CONCEPTO")
        dtMov.Columns.Add("REFERENCIA")
        dc = New DataColumn("CANTIDAD")
        dc.DataType = System.Type.GetType("System.Double")
        dtMov.Columns.Add(dc)
        dcReferencia = New DataColumn("IMPORTE")
        dcReferencia.DataType = System.Type.GetType("System.Double")

        dtMov.Columns.Add(dcReferencia)
        dtMov.Columns.Add("STATUS")


        rsMov = dtMov.NewRow()

        rsMov("TIPO") = "I"
        rsMov("REFERENCIA") = txtFolio.Texto
        ' The same Grande flag also skips the ticket print further down.
        If frmP.Grande Then
            rsMov("CONCEPTO") = "CREDITO"
        Else
            rsMov("CONCEPTO") = "EFECT"
        End If
        rsMov("CANTIDAD") = TotalVenta
        rsMov("IMPORTE") = TotalVenta
        rsMov("STATUS") = "A"
        dtMov.Rows.Add(rsMov)
        Dim clsC As New clsConexiones.clsConexiones
        Dim CON As New SqlClient.SqlConnection
        ' Grabar replaces IDNota, so the loaded ID is kept to restore on failure and to delete
        ' afterwards.
        Dim IDAnterior As Long = IDNota
        IDNota = Grabar(dtMov, "CONT")
        ' A 0 from Grabar means nothing was written; the previous ID comes back and the form stays
        ' open.
        If IDNota = 0 Then
            IDNota = IDAnterior
            Cursor = Cursors.Default
            Mensaje.Mensaje("No se pudo grabar la venta.", "", True, False, True)
            txtCodigo.Enfoca()
            Exit Sub
        End If

        clsC.Conexion(CON)

        ' An edited open order is removed once Grabar has written the paid sale as a new record.
        If AbiertaCargada Then
            clsC.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDAnterior, CON)
            clsC.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDAnterior, CON)
            CON.Close()
        End If
        Dim tic As New LibPrintTicketMatriz.Class1.CreaTicket
        Dim Impresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        tic.impresora = Impresora
        ' The drawer opens on the printer named by IMPRESORAPOS in Conf.ini, whatever the payment
        ' type.
        tic.AbreCajon()
        If frmP.Grande Then

        Else
            If Imprimir Then
                ' The printed ticket also needs IMPRIME2020 set in Conf.ini.
                Dim Imprime2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
                If Imprime2020 Then
                    Dim i As New clsTermica80.clsTermica
                    i.Imprime(IDNota, False, tieneDireccion)
                End If
            End If
        End If


        GrabaFolio()
        NuevaNota()
        DameFolio()

        clsC.Conexion(CON)
        ' The LIBERAR row carries the table number and Tipo, with quotes in Tipo doubled.
        clsC.EjecutaSQL("INSERT INTO LIBERAR (MESA, TIPO) VALUES (" & Mesa & ",'" & Replace(Tipo, "'", "''") & "')", CON)
        CON.Close()

        Cursor = Cursors.Default
        Ok = True
        Libre = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a separator under the last row unless the grid is empty or the last row is already one.
    ''' Through Mete this also counts as a change, so a later save does write.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAñadir.Click
        Dim x As Integer = grid.Rows.Count
        If x = 0 Then Exit Sub

        x = x - 1
        If grid("CODIGO", x).Value = "---" Then Exit Sub
        Mete("---", "---", 1, "", 0, "A")

    End Sub

    ''' <summary>
    ''' Deletes the selected row after asking, and recomputes the total with Val so separators count
    ''' 0. A row already sent (STATUS "X") gets its own warning, and after removal
    ''' GrabarAbierta(False) rewrites the stored order right away without clearing the form. A new
    ''' row is only removed from the grid, and a separator cannot be deleted here.
    ''' </summary>
    Private Sub btnDelPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPartida.Click
        Dim x As Integer
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then
            Exit Sub
        End If

        Dim row As Integer = grid.CurrentRow.Index
        If row = -1 Then Exit Sub
        If grid("STATUS", row).Value = "X" Then
            If Not Mensaje.Mensaje(grid("DESCRIPCION", row).Value & ", ya fue añadido a una comanda anterior.", "¿Deseas eliminarlo?", True, True) Then Exit Sub
            grid.Rows.RemoveAt(row)
            Total = 0
            For x = 0 To grid.Rows.Count - 1
                Total = Total + (grid("PRECIO", x).Value * Val(grid("CANTIDAD", x).Value))
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            GrabarAbierta(False)

        Else
            If grid("CODIGO", row).Value = "---" Then Exit Sub
            If Not Mensaje.Mensaje("¿Eliminar la partida seleccionada?", "", True, True) Then Exit Sub

            grid.Rows.RemoveAt(row)
            Total = 0
            For x = 0 To grid.Rows.Count - 1
                Total = Total + (grid("PRECIO", x).Value * Val(grid("CANTIDAD", x).Value))
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total


        End If

    End Sub

    Private Sub btnConsulta_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opening pedido lookups needs the PedidosC permission.
        If Acceso.Acceso(IDAcceso.PedidosC, False) Then
            Dim frm2 As New frmConsultasPedidos2
            frm2.Show()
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

    Private Sub btnMuestra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMuestra.Click


    End Sub

    ''' <summary>
    ''' Prints the ticket of the loaded note when IMPRIME2020 is set in Conf.ini.
    ''' </summary>
    Private Sub btnTotal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTotal.Click
        Dim sr As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
        If sr Then
            Dim it As New clsTermica80.clsTermica
            it.Imprime(IDNota, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Works like btnGrabar, saving the open order through GrabarAbierta, but prints no kitchen
    ''' ticket.
    ''' </summary>
    Private Sub tnSoloAregar_Click(sender As Object, e As EventArgs) Handles btnSoloAregar.Click
        'Determina si fue un apertura o solo de añadir
        If grid.Rows.Count = 0 Then Exit Sub
        If Not HayMovimiento Then
            Close()
        Else
            Dim x As Integer = GrabarAbierta()
            Ok = True
            Libre = False
            Me.Close()
        End If
    End Sub
End Class

' Runs a touch-screen sales till. Buttons built from the LINEAS table across the top panel select
' a product line, and that line's INVENTARIO items appear as priced buttons, 42 to a page. Items
' can also be added by scanning or typing a code in txtCodigo. Every added item goes through Mete,
' which keeps the Partidas array, the two-rows-per-item grid and the running Total in step.
' Charging opens a payment dialog, then Grabar writes the header, lines, payment and an optional
' stock exit in one SQL transaction, after which the document may be printed, the folio in
' Folios.fol advances and the note is cleared. Pausing stores the note with status M through
' GrabarAbierta, and loading it back sets AbiertaCargada and ID so the next save deletes that
' stored copy first.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports Newtonsoft.Json
Public Class frmPosTouch
    ''' <summary>
    ''' Caption and tag for each line button, indexed like the LINEAS rows; the load sizes them one
    ''' slot larger than the row count.
    ''' </summary>
    Dim strCaption() As String
    Dim strTag() As String
    ''' <summary>
    ''' Scratch position shared by BotonDinamico and BotonProductos; each call overwrites it, and
    ''' the load handler declares its own local of the same name.
    ''' </summary>
    Dim Cont As Integer = 0
    ''' <summary>
    ''' Layout cursor shared by the button builders. BotonProductos places each button from the
    ''' previous button's top and left, so callers reset intLeft to Inc before laying out a page.
    ''' </summary>
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim txtLinea As String
    Dim Linea As String
    Dim Marca As String
    ''' <summary>
    ''' Amount paid and change from the last payment dialog. Grabar copies them into the header of
    ''' cash sales, and GrabarAbierta copies them into paused notes.
    ''' </summary>
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Document type written to each header's TIPO and prefixed to its REFERENCIA, as in
    ''' PUBLICO-57. It is also passed to stock movements and used as the key looked up in
    ''' Ticket.ini.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO"
    ''' <summary>
    ''' Non-modal message form for codes that are not found; a new one is created on each miss.
    ''' </summary>
    Dim FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based page of product buttons; page p shows Catalogo entries 42p+1 to 42p+42.
    ''' </summary>
    Dim Pagina As Integer = 0
    ''' <summary>
    ''' ID of the last line printed on the credit document. The page handler queries only lines
    ''' above it, so each printed page resumes where the previous one stopped.
    ''' </summary>
    Dim IDDetalle As Integer
    ''' <summary>
    ''' Set when a paused note has been loaded into the till. Grabar and GrabarAbierta then delete
    ''' the stored document with this ID inside their transaction before writing the new one, and
    ''' clear the flag.
    ''' </summary>
    Dim AbiertaCargada As Boolean = False
    ''' <summary>
    ''' Items of the current note, with ContPart counting the entries in use. The array always has
    ''' at least index 0, even when empty, because it is re-created with ReDim Partidas(0).
    ''' </summary>
    Dim Partidas() As sPartidas
    ''' <summary>
    ''' Products of the selected line, filled from index 1. Index 0 is left empty, so the button tag
    ''' and the page arithmetic both count from 1.
    ''' </summary>
    Dim Catalogo() As sCatalogo
    Dim oBoton() As Button
    Dim oBotonInv() As Button
    Dim lblPrecios() As Label
    ''' <summary>
    ''' Image base name of each line, in the same order as the line buttons. The selected line shows
    ''' name.png and the other lines show namebn.png.
    ''' </summary>
    Dim ImagenLinea() As String
    Dim ContProv As Integer
    ''' <summary>
    ''' Database ID of the document last saved by Grabar or GrabarAbierta, or of the paused note
    ''' loaded by btnPlay. Printing and the delete of a loaded note both use it.
    ''' </summary>
    Dim ID As Long
    ''' <summary>
    ''' Image name of the selected line, used as the fallback picture in the price dialog when a
    ''' product has none.
    ''' </summary>
    Dim IconoLinea As String
    ''' <summary>
    ''' Pixel gap between product buttons, also used as the left and top margin of the product
    ''' panel.
    ''' </summary>
    Dim Inc As Integer = 6
    ''' <summary>
    ''' Running total of the note. Mete rounds it to one decimal, and txtTotal.Tag carries the same
    ''' value for the checks done with Val(txtTotal.Tag).
    ''' </summary>
    Dim Total As Double
    Dim PP() As String
    Dim ContPart As Integer
    ''' <summary>
    ''' Catalogo index where the first page stopped when the line has more than 42 products.
    ''' </summary>
    Dim UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo entry after a line loads, so a line with 50 products
    ''' leaves it at 51. Paging loops stop when they reach it.
    ''' </summary>
    Dim Indice As Integer = 0
    ''' <summary>
    ''' Text passed to Grabar as the delivery address and also written as the saved header's
    ''' OBSERVACIONES. btnCobrar sets it from the payment dialog and clears it once the sale is
    ''' done.
    ''' </summary>
    Dim Referencia As String
    ''' <summary>
    ''' Sale total taken when charging or pausing; the header totals are written from it.
    ''' </summary>
    Dim TotalVenta As Double
    ''' <summary>
    ''' Order ID loaded through btnApp_Click. Grabar marks that order with STATUS S in the same
    ''' transaction and resets this field to 0.
    ''' </summary>
    Dim IDCargado As Long
    ''' <summary>
    ''' Reference typed when pausing a note, or read back when one is loaded, stored as the paused
    ''' header's OBSERVACIONES.
    ''' </summary>
    Dim ReferenciaJP As String
    ''' <summary>
    ''' Only Derecha changes how ImprimeTexto draws; Izquierda and Centro both draw from the given
    ''' point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
    ''' <summary>
    ''' One sold item. Renglon is the grid index of the item's second (red) row, which Mete rewrites
    ''' when grouping adds quantity.
    ''' </summary>
    Private Structure sPartidas
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim Renglon As Integer
    End Structure
    ''' <summary>
    ''' One product of the selected line as read from INVENTARIO: Imagen comes from TXTLIBRE1,
    ''' SePesa from BOOLLIBRE1 and Preguntar from BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Precio1 As Double
        Dim Precio2 As Double
        Dim Precio3 As Double
        Dim Precio4 As Double
        Dim Precio5 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure
    ''' <summary>
    ''' Adds an item to the note and is the single entry point used by product buttons, code entry,
    ''' loaded orders and loaded paused notes. Each item takes two grid rows, the description in
    ''' black and "quantity x price = amount" in red, which is why the item count is half the grid
    ''' row count.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double)
        Dim ContRenglon As Integer
        Dim I As Integer

        Beep()
        ' The total is updated before the grouping choice, so both paths count the added amount.
        ' Example: 2.5 x 10.33 = 25.825, and starting from zero the rounding to one decimal leaves
        ' 25.8.
        Total = Total + (Cant * Precio)
        Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total

        'nuevo 
        Dim bolAgrupa As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", True)
        If bolAgrupa = False Then
            grid.Rows.Add()

            grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
            grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

            grid.Rows.Add()
            grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##0.00") & " = " & Format(Cant * Precio, "#,##0.00")
            grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red


            ' Grows the array to exactly ContPart+1 entries; after NuevaNota the first item lands
            ' in the spare index 0.
            ReDim Preserve Partidas(ContPart)
            Partidas(ContPart).Codigo = Codigo
            Partidas(ContPart).Descripcion = Descripcion
            Partidas(ContPart).Cantidad = Cant
            Partidas(ContPart).Precio = Precio
            ' Stores the index of the red row just added, so later quantity changes know which row
            ' to rewrite.
            Partidas(ContPart).Renglon = grid.Rows.Count - 1
            ContPart = ContPart + 1

            ' Selecting the last row and making it current scrolls the grid to the newest item.
            With grid
                Dim r As Integer = grid.Rows.Count - 1
                grid.Rows(r).Selected = True
                grid.CurrentCell = grid.Rows(r).Cells(0)
            End With


            ' Rows come in pairs, so 6 grid rows show as 3 items.
            lblCuantos.Text = grid.Rows.Count / 2
            Exit Sub
        End If

        'Propuesta
        For I = 0 To UBound(Partidas)
            If Partidas(I).Codigo = Codigo Then
                Partidas(I).Cantidad = Partidas(I).Cantidad + Cant
                grid.Item(0, Partidas(I).Renglon).Value = Partidas(I).Cantidad & " x " & Format(Partidas(I).Precio, "#,##0.00") & " = " & Format(Partidas(I).Cantidad * Partidas(I).Precio, "#,##0.00")
                Exit Sub
            End If
        Next

        ' No entry has this code, so a new pair of rows and a new entry are appended, exactly as
        ' in the non-grouping path.
        grid.Rows.Add()

        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##0.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red


        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        Partidas(ContPart).Renglon = grid.Rows.Count - 1
        ContPart = ContPart + 1

        With grid
            Dim r As Integer = grid.Rows.Count - 1
            grid.Rows(r).Selected = True
            grid.CurrentCell = grid.Rows(r).Cells(0)
        End With


        lblCuantos.Text = grid.Rows.Count / 2

    End Sub
    ''' <summary>
    ''' Records in Conf.ini that the till is no longer open, whichever way the form closes.
    ''' </summary>
    Private Sub frmPOSTouch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub
    ''' <summary>
    ''' Builds the screen. Permission checks enable three buttons, the grid is set to one read-only
    ''' column, one button is created per LINEAS row in ORDEN order, and the first line's products
    ''' are shown.
    ''' </summary>
    Private Sub frmTouch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnAltaInventario.Enabled = Acceso.Acceso(481, False, "")
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY, False, "")
        btnRecepcion.Enabled = Acceso.Acceso(951, False, "")
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' EditProgrammatically stops the cashier from typing into the cells; only code changes
            ' their text.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")
            .Columns(0).Width = 220
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
            ' Programmatic sort mode stops header clicks from reordering rows, which would break
            ' the pairing of grid rows with Partidas entries.
            For Each C As DataGridViewColumn In grid.Columns
                C.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With

        txtUsuario.Texto = GlobalUsuario
        Dim Conx As New clsConexiones.clsConexiones
        Dim dtCarga As New DataTable
        Dim Sqlcon As New SqlClient.SqlConnection
        Conx.Conexion(Sqlcon)
        dtCarga = Conx.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", Sqlcon)
        Sqlcon.Close()

        ' With no lines there is nothing to sell from, so the code box and charge button stay
        ' disabled and the method stops before building any buttons.
        If dtCarga.Rows.Count = 0 Then
            txtCodigo.Enabled = False
            btnCobrar.Enabled = False
            Mensaje.Mensaje("No se han especificado líneas, primero debes configurar las lineas desde la sección Inventario -> Catálogo", "", True, False, True)
            Exit Sub
        End If

        Dim Cont As Integer = dtCarga.Rows.Count
        ReDim strCaption(Cont)
        ReDim strTag(Cont)
        ReDim oBoton(Cont)

        'Cargar primer cagetoria
        Dim IconoPrimerProd As String = dtCarga.Rows(0).Item("LINEA")
        Dim ImagenPrimerProd As String = dtCarga.Rows(0).Item("IMAGEN")


        Dim Ind As Integer = 0
        ' Each LINEAS row gets its image, caption and tag stored before BotonDinamico reads them
        ' at the same index.
        For Each Nota As DataRow In dtCarga.Rows
            ReDim Preserve ImagenLinea(Ind)
            ImagenLinea(Ind) = Nota.Item("IMAGEN")

            strCaption(Ind) = Nota.Item("LINEA")
            strTag(Ind) = Nota.Item("LINEA")
            BotonDinamico(Ind)
            Ind = Ind + 1
        Next

        ' Starts with an empty single-entry item array, so the grouping search in Mete has an
        ' index 0 to scan.
        ReDim Partidas(0)
        ' Must run after every line button exists, because it recolors button 0 and resets intLeft
        ' for the product panel.
        CargaVerdura(IconoPrimerProd, ImagenPrimerProd)
        DameFolio()
    End Sub
    ''' <summary>
    ''' Places one line button in panelTop at the current intLeft, 82 pixels wide, then moves
    ''' intLeft right by 82. Load calls it in order, so the buttons sit at 0, 82, 164 and so on. The
    ''' SALIR tag gets its own image and a coral background, and clicks go to Evento.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim upRows As Integer = 82
        intTop = 2
        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = upRows
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            ' A missing image file leaves the button with text only.
            If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If

        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then
            oBoton(intIndice).BackColor = Color.Coral
        End If
        AddHandler oBoton(intIndice).Click, AddressOf Me.Evento
        intLeft = intLeft + upRows
    End Sub
    ''' <summary>
    ''' Returns every line button to its namebn.png image. The previous image is disposed first,
    ''' which releases the memory and file handle it held. A button whose file is missing keeps its
    ''' current image.
    ''' </summary>
    Private Sub TodosBN()
        For D As Integer = 0 To UBound(ImagenLinea)
            If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(D) & "bn.png") Then
                If oBoton(D).Image IsNot Nothing Then oBoton(D).Image.Dispose()
                oBoton(D).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(D) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows a line's products without a click; the load handler uses it for the first line. It
    ''' marks button 0 with its name.png image, clears the sale grid, fills Catalogo with the line's
    ''' products whose NUMLIBRE1 is above 0 in NUMLIBRE1 order, and draws the first page of up to
    ''' 42.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = Linea
        If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        grid.Rows.Clear()
        intLeft = Inc
        Dim Conx As New clsConexiones.clsConexiones
        Dim Sqlcon As New SqlClient.SqlConnection
        Conx.Conexion(Sqlcon)
        Dim dtCarga As New DataTable
        ' Single quotes in the line name are doubled so the name can sit inside the SQL literal.
        dtCarga = Conx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", Sqlcon)
        Sqlcon.Close()

        ' Sized to the row count, so indices 1 to Count are valid and index 0 stays unused.
        ReDim oBotonInv(dtCarga.Rows.Count)
        ReDim lblPrecios(dtCarga.Rows.Count)
        ReDim Catalogo(dtCarga.Rows.Count)
        Indice = 1

        PanelTodos.Controls.Clear()
        'Rellena Catalogo
        For Each Renglon In dtCarga.Rows
            Catalogo(Indice).Codigo = Renglon("CODIGO")
            Catalogo(Indice).Precio1 = Renglon("PRECIO1")
            Catalogo(Indice).Precio2 = Renglon("PRECIO2")
            Catalogo(Indice).Precio3 = Renglon("PRECIO3")
            Catalogo(Indice).Precio4 = Renglon("PRECIO4")
            Catalogo(Indice).Precio5 = Renglon("PRECIO5")
            Catalogo(Indice).Imagen = Renglon("TXTLIBRE1")
            Catalogo(Indice).Descripción = Renglon("DESCRIPCION")
            Catalogo(Indice).SePesa = Renglon("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Renglon("BOOLLIBRE2")
            Indice += 1
        Next

        Dim Intdos As Integer = 1
        ' Draws products 1 to 42 at most. With 50 products the loop stops with Intdos at 43, which
        ' is below Indice 51, so the next-page button is enabled.
        Do While Intdos <= 42 And Intdos < Indice
            BotonProductos(Intdos)
            Intdos += 1
        Loop
        If Intdos < Indice Then
            Pagina = 0
            UltIndice = Intdos
            btnSig.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Handles a click on any line button. It resets all line images, shows the clicked one with
    ''' name.png, reloads Catalogo for that line and draws its first page. Both paging buttons are
    ''' disabled first, and only btnSig is re-enabled when more than 42 products exist.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As EventArgs)
        Dim strName, IconoLineaNueva As String

        strName = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = strName
        ' The tag holds the line name, which is matched against strTag to find the button and
        ' image to highlight.
        Linea = sender.tag
        For Ind As Integer = 0 To UBound(ImagenLinea)
            If Linea = strTag(Ind) Then
                IconoLineaNueva = ImagenLinea(Ind)
                IconoLinea = IconoLineaNueva
                If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & IconoLineaNueva & ".png") Then
                    oBoton(Ind).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & IconoLineaNueva & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For
            End If
        Next

        intLeft = Inc
        Dim Conx As New clsConexiones.clsConexiones
        Dim Sqlcon As New SqlClient.SqlConnection
        Conx.Conexion(Sqlcon)
        Dim dtCarga As New DataTable
        dtCarga = Conx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", Sqlcon)
        Sqlcon.Close()

        ReDim oBotonInv(dtCarga.Rows.Count)
        ReDim lblPrecios(dtCarga.Rows.Count)
        ReDim Catalogo(dtCarga.Rows.Count)
        ' LiberaPanel empties the product panel before the new buttons are added.
        LiberaPanel(PanelTodos)
        Indice = 1
        Pagina = 0
        'Rellena Catalogo
        For Each Renglon In dtCarga.Rows
            Catalogo(Indice).Codigo = Renglon("CODIGO")
            Catalogo(Indice).Precio1 = Renglon("PRECIO1")
            Catalogo(Indice).Precio2 = Renglon("PRECIO2")
            Catalogo(Indice).Precio3 = Renglon("PRECIO3")
            Catalogo(Indice).Precio4 = Renglon("PRECIO4")
            Catalogo(Indice).Precio5 = Renglon("PRECIO5")
            Catalogo(Indice).Imagen = Renglon("TXTLIBRE1")
            Catalogo(Indice).Descripción = Renglon("DESCRIPCION")
            Catalogo(Indice).SePesa = Renglon("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Renglon("BOOLLIBRE2")
            Indice += 1
        Next

        Dim Intdos As Integer = 1
        ' Pagina was just set to 0, so this bound is 42, as in CargaVerdura.
        Do While Intdos <= ((42 * Pagina) + 42) And Intdos < Indice
            BotonProductos(Intdos)
            Intdos += 1
        Loop
        If Intdos < Indice Then
            Pagina = 0
            UltIndice = Intdos
            btnSig.Enabled = True
        End If
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Places the button and price label for one Catalogo entry, six per row and seven rows per
    ''' page. Callers must lay out a page's entries in order, starting with intLeft set to Inc,
    ''' because each button's place is taken from the previous one.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        Dim SinImagen As Boolean
        Dim RutaImagen As String
        ' Maps the index to its position 1 to 42 within its page, so 50 becomes 8.
        Cont = ((Cont - 1) Mod 42) + 1

        ' Positions 1 to 6 form the first row at top Inc. Positions 7, 13, 19, 25, 31 and 37 start
        ' a new row 82 pixels lower, back at the left margin. Example: entry 50 is position 8, so
        ' it sits in the second row at top 6+82=88, in the second column at left 6 + button width
        ' + 6.
        If Cont <= 6 Then
            intTop = 0 + Inc
        ElseIf Cont = 7 Or Cont = 13 Or Cont = 19 Or Cont = 25 Or Cont = 31 Or Cont = 37 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If

        SinImagen = False
        ' A product with no image name, or whose file Dir does not find, shows none.png and gets a
        ' grey background.
        If Catalogo(intIndice).Imagen <> "" Then
            RutaImagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(RutaImagen, FileAttribute.Normal) = "" Then
                RutaImagen = AppPath() & "\Imagen\none.png"
                SinImagen = True
            End If
        Else
            RutaImagen = AppPath() & "\Imagen\none.png"
            SinImagen = True
        End If

        oBotonInv(intIndice) = New Button
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' The tag is the Catalogo index; EventoInv reads it back with Val to find the product.
        oBotonInv(intIndice).Tag = intIndice
        oBotonInv(intIndice).Image = Image.FromFile(RutaImagen.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        If SinImagen Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
        End If

        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' The price label sits 58 pixels below the button's top, inside the button's 64-pixel
        ' height, and shows Precio1.
        lblPrecios(intIndice).Location = New Point(intLeft, intTop + 88 - 30)
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio1, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        lblPrecios(intIndice).Visible = True
        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If
        AddHandler oBotonInv(intIndice).Click, AddressOf Me.EventoInv
        ' Advances by the button width plus the gap, ready for the next column.
        intLeft = intLeft + (btnMuestra.Width + Inc)
    End Sub
    ''' <summary>
    ''' Handles a product button. It looks up the Catalogo entry by the button tag, picks the
    ''' product image or falls back to the current line's image, and opens the price dialog with the
    ''' five prices, code, description and weighed flag. Only when the dialog reports Ok are the
    ''' chosen quantity and price passed to Mete.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As EventArgs)
        Dim Bascula As Boolean
        Dim Peso As Double
        Dim Pesable As Boolean = False
        Dim PreciosUni As frmPreciosUniversal
        Dim RutaImagen As String

        ' The tag, stored as an Integer, is turned back into the Catalogo index with Val.
        If Catalogo(Val(sender.tag)).SePesa Then Pesable = True
        Peso = 0
        Bascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            RutaImagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(RutaImagen, FileAttribute.Normal) = "" Then RutaImagen = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
        Else
            RutaImagen = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
        End If

        PreciosUni = New frmPreciosUniversal
        PreciosUni.Precio1 = Catalogo(Val(sender.tag)).Precio1
        PreciosUni.Precio2 = Catalogo(Val(sender.tag)).Precio2
        PreciosUni.Precio3 = Catalogo(Val(sender.tag)).Precio3
        PreciosUni.Precio4 = Catalogo(Val(sender.tag)).Precio4
        PreciosUni.Precio5 = Catalogo(Val(sender.tag)).Precio5
        PreciosUni.Codigo = Catalogo(Val(sender.tag)).Codigo
        PreciosUni.Descripcion = Catalogo(Val(sender.tag)).Descripción
        PreciosUni.SePesa = Catalogo(Val(sender.tag)).SePesa
        PreciosUni.Imagen = RutaImagen
        ' The dialog is modal, so the item is added only after the cashier closes it.
        PreciosUni.ShowDialog()
        If PreciosUni.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, PreciosUni.ValorNuero, PreciosUni.Precio)
        End If
        txtCodigo.Enfoca()
        PreciosUni = Nothing
    End Sub
    ''' <summary>
    ''' Closing asks for confirmation; the FormClosing handler then writes ABIERTO False.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) = True Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Charges the note. After Grabar stores the sale, the document may be printed, the folio
    ''' advances and the screen is reset. If Grabar returns 0, the method stops with the note still
    ''' on screen.
    ''' </summary>
    Private Sub btnCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCobrar.Click
        Dim dtFPagos As DataTable
        Dim NuevaRow As DataRow
        Dim colImporte As DataColumn
        Dim colCantidad As DataColumn
        Dim Cobro As Double

        ' An empty note, with tag 0, cannot be charged.
        If Val(txtTotal.Tag) = 0 Then Exit Sub

        Dim VentaPagos As New frmPagoSysalor

        VentaPagos.Total = Val(txtTotal.Tag)
        VentaPagos.ShowDialog()
        ' A cancelled payment leaves the note untouched and returns focus to the code box.
        If VentaPagos.Ok = False Then
            txtCodigo.Enfoca()
            Exit Sub
        End If
        Cobro = Val(txtTotal.Tag)
        Dim Imprimir As Boolean = VentaPagos.Imprimir
        TotalVenta = Cobro
        Me.Pago = VentaPagos.Pago
        Me.Cambio = VentaPagos.Cambio
        ' The dialog's Direccion is stored here; it is written both as the saved header's address
        ' and as its OBSERVACIONES.
        Me.Referencia = VentaPagos.Direccion 'Nueva asignacion
        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Pago, "#,##0.00")
        Cursor = Cursors.WaitCursor

        ' Builds a one-row payment table named INGRESOS, which GrabaIngresoAtomico stores against
        ' the new document.
        dtFPagos = New DataTable("INGRESOS")

        dtFPagos.Columns.Add("TIPO")
        dtFPagos.Columns.Add("CONCEPTO")
        dtFPagos.Columns.Add("REFERENCIA")

        colCantidad = New DataColumn("CANTIDAD")
        colCantidad.DataType = System.Type.GetType("System.Double")
        dtFPagos.Columns.Add(colCantidad)

        colImporte = New DataColumn("IMPORTE")
        colImporte.DataType = System.Type.GetType("System.Double")
        dtFPagos.Columns.Add(colImporte)

        dtFPagos.Columns.Add("STATUS")
        NuevaRow = dtFPagos.NewRow

        NuevaRow.Item("TIPO") = "I"
        NuevaRow.Item("REFERENCIA") = txtFolio.Texto
        ' Grande on the payment dialog marks a credit sale: the payment concept becomes CREDITO
        ' and Grabar writes the header as credit.
        If VentaPagos.Grande = True Then
            NuevaRow.Item("CONCEPTO") = "CREDITO"
        Else
            NuevaRow.Item("CONCEPTO") = "EFECT"
        End If
        ' Quantity and amount are both the full total; the change is not deducted.
        NuevaRow.Item("CANTIDAD") = Cobro
        NuevaRow.Item("IMPORTE") = Cobro
        NuevaRow.Item("STATUS") = "A"
        dtFPagos.Rows.Add(NuevaRow)

        ' Grabar returns the new document ID, or 0 when the connection could not be opened.
        If Grabar(dtFPagos, VentaPagos.Grande, Referencia) = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Credit sales print two copies of the credit document. The print handler reads the
        ' document by ID, so printing must come after Grabar.
        If VentaPagos.Grande = True Then
            Referencia = VentaPagos.Referencia
            ' Credit sales print two copies of the PrintSysalor document.
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()
        Else
            If Imprimir = True Then
                ' Cash tickets go to the thermal printer only when the cashier asked to print and
                ' IMPRIME2020 is set in Conf.ini.
                Dim Ini3 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)

                If Ini3 = True Then
                    Dim Termica80 As New clsTermica80.clsTermica
                    Termica80.Imprime(ID, False, False)
                End If

            End If
        End If

        ' Advances the stored folio, clears the note, then reads the folio back, so the screen
        ' shows the number the next sale will use. Example: once folio 57 is used, Folios.fol
        ' holds 58 and txtFolio shows 58.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        ReDim Partidas(0)
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
        Total = 0
        txtTotal.Tag = 0
        txtTotal.Text = "0.00"
        Referencia = ""
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Clears the grid and item array and shows 0 in the total box. Total and txtTotal.Tag are left
    ''' for the caller to reset.
    ''' </summary>
    Public Sub NuevaNota()
        Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ReDim Partidas(0)
        txtTotal.Text = "0"
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reads the next folio from FOLIO in the DATOS section of Folios.fol, defaulting to 1 when the
    ''' entry is absent.
    ''' </summary>
    Private Sub DameFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub
    ''' <summary>
    ''' Writes the shown folio plus one; Val turns a non-numeric folio into 0, so the stored value
    ''' then becomes 1.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        EscribirDatosIni(Archivo, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub
    ''' <summary>
    ''' Prints a ticket through clsTicketPos, using the layout file named in Ticket.ini for the
    ''' current note type. A missing entry or file shows a message and stops, and any exception is
    ''' shown as a message instead of being raised.
    ''' </summary>
    Private Sub Imprimir()
        Try
            Dim Ticket As clsTicketPos

            Dim RutaTicket As String
            RutaTicket = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(RutaTicket) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If
            If IO.File.Exists(RutaTicket) = False Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & RutaTicket, "", True, False, True)
                Exit Sub
            End If

            Ticket = New clsTicketPos()
            Ticket.Reimpresion = False
            Ticket.IDVenta = ID
            Ticket.Pago = Pago
            Ticket.Cambio = Cambio
            Ticket.Ruta = RutaTicket
            Ticket.Imprime(TIPOCAJA)
            Ticket = Nothing
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the charged note in one transaction and returns the new document ID. Inside the
    ''' transaction it removes a loaded paused note, closes a loaded order, optionally records the
    ''' stock exit, writes the header and lines, stores the delivery address and payment rows, then
    ''' commits.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, ByVal EsCredito As Boolean, ByVal Direccion As String) As Long
        Dim Respuesta As Long
        Dim Caja As Integer
        Dim Row As DataRow
        Dim Conx As clsConexiones.clsConexiones
        Dim sqlcon As SqlClient.SqlConnection
        Dim dtCabe As DataTable
        Dim Cont As Integer
        Dim PartCantidad As Double
        Dim Costo As Double
        Dim CostoProm As Double
        Dim TotalCostos As Double
        Dim CabeRow As DataRow
        Dim dtParti As DataTable
        Dim ContPart As Integer
        Dim Cabeza As clsCrearTablas.clsCrearTablas
        Dim ParRow As DataRow
        Dim TipoMov As String
        Dim PartPrecio As Double
        Dim SerieArt As String
        Dim OtraCaja As Long
        Dim SQLTran As SqlClient.SqlTransaction
        Dim Renglon As String
        Dim ImporteReal As Double
        Dim dtTrasladoR As DataTable
        Dim dtTrasladoP As DataTable
        Dim Observaciones As String
        Dim CodProducto As String
        Dim SubTotalP As Double
        Dim VentaMenudeo As Boolean
        Dim ProdRef As String


        'Compra 
        Dim CompraRenglon As DataRow
        Dim dtCabeComp As DataTable
        Dim dtParComp As DataTable

        'nuevos cambios
        Dim TotalAntesDesc As Double
        Dim TotalRenglon As Double


        Dim Comentario As String
        Dim IDTemporal As Long = 0
        Cont = 0
        Conx = New clsConexiones.clsConexiones
        sqlcon = New SqlClient.SqlConnection
        ' If the connection fails, the function returns its default 0 and nothing is written.
        If Conx.Conexion(sqlcon) = False Then
            Exit Function
        End If
        SQLTran = sqlcon.BeginTransaction("COMPRA")

        'Borrar Abierta
        If AbiertaCargada = True Then
            ' The COBROS box keeps paused notes in the _PAGOS tables, so the delete targets the
            ' same tables GrabarAbierta wrote to.
            Conx.EjecutaSQLAtomico("DELETE FROM " & If(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " WHERE ID=" & ID, sqlcon, SQLTran)
            Conx.EjecutaSQLAtomico("DELETE FROM " & If(TIPOCAJA = "COBROS", "PARTIDAS_PAGOS", "PARTIDAS") & " WHERE IDVENTA=" & ID, sqlcon, SQLTran)
        End If
        AbiertaCargada = False
        ' An order loaded through btnApp_Click is closed by setting its STATUS to S together with
        ' the sale.
        If IDCargado > 0 Then
            Conx.EjecutaSQLAtomico("UPDATE PEDIDOS SET STATUS='S' WHERE ID=" & IDCargado, sqlcon, SQLTran)
            IDCargado = 0
        End If

        Dim TotalPrecioVenta As Double = 0
        Dim solSerieArt As String = ""

        ' When GloCadaVenta is on, each entry with a code is added to a stock movement of type V
        ' for customer MOSTR, and the whole exit is written within the same transaction.
        ' TotalPrecioVenta, later stored as TOTALANTESDESC, is summed only in this branch and
        ' stays 0 otherwise.
        If GloCadaVenta = True Then
            Dim MCostos As New clsMinv.clsMinv
            MCostos.Inicializa(False, True)
            MCostos.CostoPromedio = False
            MCostos.UltimoCosto = False

            Dim X As Integer
            Dim Prod As String
            Dim PrecioEnCurso As Double
            Dim CantidadAlta As Double

            ' Runs over every array entry; entries with an empty code are left out of the stock
            ' movement.
            For X = 0 To UBound(Partidas)
                Prod = Partidas(X).Codigo
                ProdRef = Prod
                PrecioEnCurso = Partidas(X).Precio
                CantidadAlta = Partidas(X).Cantidad
                TotalPrecioVenta = TotalPrecioVenta + (Partidas(X).Precio * CantidadAlta)

                If Len(Prod) > 0 Then
                    MCostos.AddPartida("V", Prod, CantidadAlta, 0, PrecioEnCurso, DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
                End If
            Next
            MCostos.SalidaAtomica(DameFechaPOS, txtFolio.Texto, sqlcon, SQLTran, False, False, True)
        End If

        'Crea la cabeza e inserta la cabeza del docto.
        Cabeza = New clsCrearTablas.clsCrearTablas
        dtCabe = Cabeza.Cabeza
        CabeRow = dtCabe.NewRow
        CabeRow.Item("TIPO") = NotaActual
        CabeRow.Item("FECHA") = DameFechaPOS()
        CabeRow.Item("FOLIO") = txtFolio.Texto
        CabeRow.Item("HORA") = TimeOfDay
        CabeRow.Item("USUARIO") = txtUsuario.Texto
        CabeRow.Item("CAJA") = GlobalCaja

        ' Credit sales take the customer from ClienteCredito and store 0 paid and 0 change; cash
        ' sales use MOSTR with the dialog's paid and change amounts.
        If EsCredito = True Then
            CabeRow.Item("CLIENTE") = ClienteCredito
            CabeRow.Item("PAGO") = 0
            CabeRow.Item("CAMBIO") = 0
            CabeRow.Item("FORMA_PAGO") = "CRED"
        Else
            CabeRow.Item("CLIENTE") = "MOSTR"
            CabeRow.Item("PAGO") = Pago
            CabeRow.Item("CAMBIO") = Cambio
            CabeRow.Item("FORMA_PAGO") = "CONT"
        End If

        CabeRow.Item("STATUS") = "A"
        ' Example: note type PUBLICO and folio 57 give PUBLICO-57.
        CabeRow.Item("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        CabeRow.Item("SUBTOTAL_ANTES_DESC") = TotalVenta
        CabeRow.Item("DESCUENTO_PORC") = 0
        CabeRow.Item("DESCUENTO_MONTO") = 0
        CabeRow.Item("SUBTOTAL_DESP_DESC") = TotalVenta
        CabeRow.Item("IVA") = 0
        CabeRow.Item("IEPS") = 0
        CabeRow.Item("TOTAL") = TotalVenta
        CabeRow.Item("TOTALANTESDESC") = TotalPrecioVenta
        CabeRow.Item("TOTALPRECIO1") = TotalVenta
        CabeRow.Item("OBSERVACIONES") = Referencia

        dtCabe.Rows.Add(CabeRow)

        dtParti = New DataTable
        dtParti = Cabeza.Partidas(False, False)
        Dim TotalPrecio1 As Double = 0

        ContPart = 0

        ' Writes one line per item in order and stops at the first entry with zero quantity or an
        ' empty description. This keeps out the zeroed slots that a removal leaves at the end of
        ' Partidas.
        For Cont = 0 To UBound(Partidas)
            PartCantidad = Partidas(Cont).Cantidad

            Renglon = Partidas(Cont).Descripcion
            CodProducto = Partidas(Cont).Codigo
            ProdRef = CodProducto
            If PartCantidad = 0 Or Renglon = "" Then Exit For
            ParRow = dtParti.NewRow
            ParRow.Item("TIPO_PROCTO") = "I"
            ParRow.Item("NUM_PARTIDA") = Cont + 1
            TotalPrecio1 = TotalPrecio1 + (Partidas(Cont).Precio * PartCantidad)
            ParRow.Item("CODIGO") = CodProducto
            ParRow.Item("PRECIO_LISTA") = Partidas(Cont).Precio
            ParRow.Item("PRECIO_SIVA") = Partidas(Cont).Precio
            ParRow.Item("CANTIDAD") = PartCantidad
            ParRow.Item("SUBTOTAL_ANTES_DESC") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("DESCUENTO_UNI") = 0
            ParRow.Item("IVA_PORC") = 0
            ParRow.Item("IEPS_PORC") = 0
            ParRow.Item("DESCUENTO_PORC") = 0
            ' Every line is stored with unit KG, whatever the product.
            ParRow.Item("UMEDIDA") = "KG"
            ParRow.Item("PRECIO_CON_DESC") = Partidas(Cont).Precio
            ParRow.Item("DESCUENTO") = 0
            ParRow.Item("SUBTOTAL_DESP_DESC") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("IVA") = 0
            ParRow.Item("IEPS") = 0
            ParRow.Item("TOTAL") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("PRECIO1") = Partidas(Cont).Precio

            'Calculo el costo en caso de Traslado y Venta
            Costo = Conx.DameCosto(CodProducto, sqlcon, SQLTran, 0)
            ParRow.Item("COSTO") = Costo
            ParRow.Item("PRECIO_POLITICA") = Partidas(Cont).Precio
            dtParti.Rows.Add(ParRow)
        Next
        ' TOTALPRECIO1 is replaced by the sum of price times quantity over the lines actually
        ' written.
        dtCabe.Rows(0).Item("TOTALPRECIO1") = TotalPrecio1
        Dim GrabaDoc As New clsNotas
        OtraCaja = ID

        ' GrabaDoctoAtomico returns the new header's ID. It replaces the field ID and is used for
        ' the address update, the payment rows and later printing.
        ID = GrabaDoc.GrabaDoctoAtomico(dtCabe, dtParti, sqlcon, SQLTran, False, False)
        ' The address is written only when one was given, with single quotes doubled.
        If Len(Direccion) > 0 Then Conx.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, sqlcon, SQLTran)
        GrabaDoc.GrabaIngresoAtomico(dtFPago, DameFechaPOS, sqlcon, SQLTran, ID, False)
        GrabaDoc = Nothing


        ' Nothing becomes visible to other connections until this commit; an exception raised
        ' before it leaves the method without committing.
        SQLTran.Commit()

        sqlcon.Close()
        Respuesta = 1

        Respuesta = ID
        Grabar = Respuesta

    End Function

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub txtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Adds the typed or scanned code. Each pass looks the code up in INVENTARIO by CODIGO or
    ''' CODIGO2, and when it is found the item is added and the box is cleared. Otherwise ALTERNOS
    ''' may map it to another code with a quantity, and the loop tries again with that code. With no
    ''' mapping the loop ends and a not-found message appears.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        If txtCodigo.Texto = "" Then Exit Sub
        Dim Codigo As String = txtCodigo.Texto
        Dim Cantidad As Double = 1
        Dim cnx As New clsConexiones.clsConexiones
        Dim sqlcon As New SqlClient.SqlConnection
        cnx.Conexion(sqlcon)
        Dim dtLeer As New DataTable

        'Este ciclo es para ver si el código equivale a otro codigo,
        'Desde la tabla de Codigos alternos.

        Do
            ' Single quotes in the code are doubled before it is placed in the SQL text.
            dtLeer = cnx.LeerSQL("SELECT DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, TXTLIBRE1, CODIGO  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' OR CODIGO2='" & Replace(Codigo, "'", "''") & "'", sqlcon)
            If dtLeer.Rows.Count > 0 Then
                sqlcon.Close()
                ' The stored CODIGO replaces what was typed, so a CODIGO2 match is saved under the
                ' main code.
                Codigo = dtLeer(0)("CODIGO")
                ' BOOLLIBRE1 False means a unit product, which is added at PRECIO1 with the
                ' current quantity. Example: an alternate code with EQUIVALENCIA 12 adds 12 units
                ' of the main code at PRECIO1.
                If dtLeer(0)("BOOLLIBRE1") = False Then
                    Me.Mete(Codigo, dtLeer(0)("DESCRIPCION"), Cantidad, dtLeer(0)("PRECIO1"))
                Else
                    Dim PreciosUni As New frmPreciosUniversal
                    PreciosUni.Precio1 = dtLeer(0)("PRECIO1")
                    PreciosUni.Precio2 = dtLeer(0)("PRECIO2")
                    PreciosUni.Precio3 = dtLeer(0)("PRECIO3")
                    PreciosUni.Precio4 = dtLeer(0)("PRECIO4")
                    PreciosUni.Precio5 = dtLeer(0)("PRECIO5")
                    PreciosUni.Codigo = Codigo
                    PreciosUni.Descripcion = dtLeer(0)("DESCRIPCION")
                    PreciosUni.SePesa = True
                    PreciosUni.Imagen = dtLeer(0)("TXTLIBRE1")
                    PreciosUni.ShowDialog()
                    If PreciosUni.Ok = True Then
                        Me.Mete(Codigo, dtLeer(0)("DESCRIPCION"), PreciosUni.ValorNuero, PreciosUni.Precio)
                    End If
                End If
                txtCodigo.Texto = ""
                txtCodigo.Enfoca()
                Exit Sub
            End If
            'Para verificar si existe equivalencia de codigos.
            dtLeer = cnx.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", sqlcon)
            If dtLeer.Rows.Count > 0 Then
                Codigo = dtLeer(0)(0)
                Cantidad = dtLeer(0)(1)
            Else
                Exit Do
            End If
        Loop
        sqlcon.Close()
        ' Shown without blocking, so the cashier can keep scanning.
        FMensajeRetiro = New frmMensaje
        FMensajeRetiro.Mensaje = "No se encontro el código"
        FMensajeRetiro.Show()

        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Opens the inventory search. A chosen code is put in the box and processed through
    ''' txtCodigo_Avanza as if it had been typed.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Venta
        txtCodigo.ActualizaDato()
        Ayuda.Mostrar2018(txtCodigo.Texto, True)
        If Ayuda.Ok Then
            txtCodigo.Texto = Ayuda.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()
        End If
        Ayuda = Nothing
    End Sub
    ''' <summary>
    ''' Keeps the focus in the code box for the scanner whenever the form is resized.
    ''' </summary>
    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Runs once: it disables itself, then focuses the code box.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Opens the Y cut only with a confirmed permission and no sale in progress; a completed cut
    ''' then asks for a user change.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub
        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
        Else
            Dim Y As New frmCorteY2020
            Y.ShowDialog()
            If Y.Ok = True Then
                CambioUsuario()
            End If
            txtCodigo.Enfoca()
        End If
    End Sub
    ''' <summary>
    ''' Shows the user change dialog, refreshes the shown user from GlobalUsuario on success, and
    ''' returns whether the change succeeded.
    ''' </summary>
    Private Function CambioUsuario() As Boolean
        Dim NewFechaOperacion As Date = DameFechaPOS()
        Dim C As New frmCambioUsuario
        C.ShowDialog()
        CambioUsuario = C.Ok
        If C.Ok = True Then
            txtUsuario.Texto = GlobalUsuario
        End If
        C = Nothing
    End Function
    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marking the key handled discards every typed character.
        e.Handled = True
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", False, True, True) = True Then
            Me.Close()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub
    Private Sub lista_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim I As Integer = 0
        Dim Quitar As Integer
        If I = -1 Then Exit Sub
        If I Mod 2 = 1 Then I = I - 1
        Quitar = I
        I = I \ 2
        Dim dlgEditar As New frmEditar
        dlgEditar.Descripcion = Partidas(I).Descripcion
        dlgEditar.Cantidad = Partidas(I).Cantidad
        dlgEditar.ShowDialog()
        If dlgEditar.Ok = True Then
            Total = Total - (Partidas(I).Cantidad * Partidas(I).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart = ContPart - 1
            For x = I To ContPart - 1
                Partidas(x) = Partidas(x + 1)
            Next
        End If
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Shows the previous page. Every earlier page is full, so the fixed 42-entry loop stays within
    ''' the filled Catalogo entries. On page 0 the back button is disabled, and the next button is
    ''' always re-enabled.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina = Pagina - 1
        intLeft = Inc
        LiberaPanel(PanelTodos)

        For Intdos = ((42 * Pagina) + 1) To ((42 * Pagina) + 42)
            BotonProductos(Intdos)
        Next
        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the next page, stopping at the last product. Example: with 100 products Indice is 101,
    ''' so page 1 shows 43 to 84 and leaves btnSig enabled, while page 2 shows 85 to 100, ends at
    ''' 101 and disables it.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina = Pagina + 1
        intLeft = Inc
        LiberaPanel(PanelTodos)
        Dim Intdos As Integer = (42 * Pagina) + 1
        Do While Intdos <= ((42 * Pagina) + 42) And Intdos < Indice
            BotonProductos(Intdos)
            Intdos += 1
        Loop
        If Intdos < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    ''' <summary>
    ''' Draws text for the print handler. Right alignment draws into an 80-pixel-wide box starting
    ''' at X, so the text ends at X+80; other alignments draw from X,Y. The font and format are
    ''' disposed on both paths.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim Fuente As New Font("Arial", Tamaño)
        Dim SF As New StringFormat(StringFormatFlags.NoClip)
        If Alineación <> sAlineacion.Derecha Then
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
            Fuente.Dispose() : SF.Dispose()
            Exit Sub
        End If
        SF.Alignment = StringAlignment.Far
        SF.LineAlignment = StringAlignment.Far
        e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), SF)
        Fuente.Dispose() : SF.Dispose()
    End Sub
    Private Sub PrintSysalor_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage

        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Importe As Double
        Dim FuenteC As New Font("Arial", 12)
        Dim Cont As Integer = 0
        Dim VentaMenudeo As Boolean
        Dim ContadorProductos As Integer

        Dim Y As Double = e.MarginBounds.Top
        Dim TotalVenta As Double
        Dim HayDatos As Boolean
        Dim ImporteReal As Double = 0
        Dim TamañoT As Double = 12
        Dim RengSpacing As Integer = 50


        Dim Folio As Long
        Dim TotalSinDescuento As Double
        Dim DescuentoTotal As Double
        Dim UU As Double

        Dim Conx As New clsConexiones.clsConexiones
        Dim Sqlcon As New SqlClient.SqlConnection
        Dim dtCabeza As New DataTable
        Dim dtPartidas As New DataTable
        Y = 150

        Dim Leyenda As String

        Conx.Conexion(Sqlcon)
        Leyenda = "SELECT  * FROM   CABEZAS WHERE ID=" & ID
        dtCabeza = Conx.LeerSQL(Leyenda, Sqlcon)
        TotalVenta = dtCabeza(0).Item("TOTAL")
        dtPartidas = New DataTable
        Leyenda = "SELECT   PARTIDAS.*, INVENTARIO.* " & _
            "FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
            "WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"
        dtPartidas = Conx.LeerSQL(Leyenda, Sqlcon)
        Sqlcon.Close()
        Dim Bmap As Bitmap
        Dim Altura As Integer = 25

        Bmap = clsCodigo.Codigo128(ID, False, Altura)

        '**************FOLIO DEL TEXTO********************
        ImprimeTexto(Format(dtCabeza(0).Item("FECHA"), "dd/MMM/yy"), 400, 55, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(dtCabeza(0).Item("OBSERVACIONES"), 250, 180, sAlineacion.Izquierda, e, 12)

        Y = 270
        Dim R As Integer = 0
        For Each CtaRow As DataRow In dtPartidas.Rows
            'Imprime cada registro
            IDDetalle = CtaRow.Item("ID")
            Cantidad = CtaRow.Item("CANTIDAD")
            Descripcion = Trim(CtaRow.Item("DESCRIPCION"))
            Precio = CtaRow.Item("PRECIO_LISTA")
            Importe = CtaRow.Item("TOTAL")
            ImprimeTexto(Format(Cantidad, "#,##0.00"), 130, Y, sAlineacion.Derecha, e, TamañoT)
            ImprimeTexto(Descripcion, 230, Y, sAlineacion.Izquierda, e, TamañoT)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, Y, sAlineacion.Derecha, e, TamañoT)
            ImprimeTexto(Format(Importe, "#,##0.00"), 550, Y, sAlineacion.Derecha, e, TamañoT) 'Total del Renglón
            Y = Y + 20
            R += 1
            If R = 22 Then
                R = 0
                e.HasMorePages = True
                Exit Sub
            End If
        Next
        ImprimeTexto(Format(TotalVenta, "#,##0.00"), 530, 750, sAlineacion.Derecha, e, 12)

    End Sub
    ''' <summary>
    ''' Opens one of two forms depending on a DATOS flag in Conf.ini: the credit form when the flag
    ''' is set, otherwise the order listing.
    ''' </summary>
    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Sysalor As Boolean
        Sysalor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FELIPEMAYOREO", False)
        If Sysalor = True Then
            Dim Creditos As New frmCreditos
            Creditos.ShowDialog()
        Else
            Dim Pedidos As New frmConsultasPedidos2
            Pedidos.ShowDialog()
        End If
    End Sub
    Private Sub lblCuantos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Loads an order chosen in frmListadoApp. The price column is built from the chosen level, so
    ''' 3 selects PRECIO3, and each order line goes through Mete in DETALLE_PEDIDOS order. IDCargado
    ''' keeps the order ID so Grabar can close it together with the sale.
    ''' </summary>
    Private Sub btnApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim A As New frmListadoApp
        A.ShowDialog()
        If A.Ok = False Then Exit Sub

        Dim csql As String
        Dim Precio As String = "PRECIO" & A.Precio
        Me.Cursor = Cursors.WaitCursor
        csql = "SELECT   " & _
                " TOP (100) PERCENT dbo.DETALLE_PEDIDOS.CODIGO, dbo.DETALLE_PEDIDOS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO." & Precio & " AS PRECIO  " & _
                "FROM  dbo.DETALLE_PEDIDOS INNER JOIN  dbo.INVENTARIO ON dbo.DETALLE_PEDIDOS.CODIGO = dbo.INVENTARIO.CODIGO  WHERE DETALLE_PEDIDOS.IDPEDIDO=" & A.ID & _
                " ORDER BY dbo.DETALLE_PEDIDOS.ID"

        Dim c As New clsConexiones.clsConexiones
        Dim Sqlcon As New SqlClient.SqlConnection
        c.Conexion(Sqlcon)
        Dim dt As New DataTable
        dt = c.LeerSQL(csql, Sqlcon)
        Sqlcon.Close()

        For Each dr As DataRow In dt.Rows
            Mete(dr("CODIGO"), dr("DESCRIPCION"), CDbl(dr("CANTIDAD")), dr("PRECIO"))
        Next
        Me.Cursor = Cursors.Default
        IDCargado = A.ID
    End Sub
    ''' <summary>
    ''' Edits or removes the item under the clicked row. Both rows of an item map to one entry: an
    ''' odd row index drops by one to the description row, which is then halved to get the Partidas
    ''' index. Example: clicking row 5 gives row 4 and entry 2. The mapping relies on the
    ''' two-rows-per-item order that Mete keeps.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        Dim I As Integer
        Dim Quitar As Integer
        Dim Columna(3) As String
        If grid.CurrentRow.Index < 0 Then Exit Sub
        I = grid.CurrentRow.Index


        If I = -1 Then Exit Sub
        If I Mod 2 = 1 Then I = I - 1
        Quitar = I
        I = I \ 2
        Dim dlgEditar As New frmEditar
        dlgEditar.Descripcion = Partidas(I).Descripcion
        dlgEditar.Cantidad = Partidas(I).Cantidad
        dlgEditar.Codigo = Partidas(I).Codigo
        dlgEditar.Precio = Partidas(I).Precio
        dlgEditar.ShowDialog()
        ' Removal is checked before Ok, so a dialog that reports both removes the item.
        If dlgEditar.Quitar = True Then
            ' Entries after the removed one move down by one place, and their red row index moves
            ' down by two, since two grid rows go away.
            ContPart = ContPart - 1
            For x = I To ContPart - 1
                Partidas(x) = Partidas(x + 1)
                Partidas(x).Renglon = Partidas(x).Renglon - 2
            Next
            ' The freed last slot is zeroed so Grabar's line loop stops there. A later Mete
            ' overwrites it, because ReDim Preserve reuses index ContPart.
            Partidas(ContPart).Cantidad = 0
            Partidas(ContPart).Precio = 0
            Partidas(ContPart).Codigo = ""
            'Tengo que eliminar 2 renglones 
            grid.Rows.RemoveAt(Quitar)
            grid.Rows.RemoveAt(Quitar)

            ' Total is recomputed from the entries, including the zeroed slot, which adds nothing.
            Total = 0
            For X = 0 To ContPart
                Total += (Partidas(X).Cantidad * Partidas(X).Precio)
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            lblCuantos.Text = grid.Rows.Count / 2
        ElseIf dlgEditar.Ok = True Then
            Partidas(I).Cantidad = dlgEditar.Cantidad
            Partidas(I).Precio = dlgEditar.Precio
            grid(0, Quitar + 1).Value = Partidas(I).Cantidad & " x " & Format(Partidas(I).Precio, "#,##.00") & " = " & Format(Partidas(I).Cantidad * Partidas(I).Precio, "#,##0.00")
            Total = 0
            For X = 0 To ContPart - 1
                Total += (Partidas(X).Cantidad * Partidas(X).Precio)
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
        End If
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnMovs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovs.Click
        Dim M As New frmIngresosEgresos
        M.ShowDialog()
    End Sub

    Private Sub btnRecepcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecepcion.Click
        ' HASTAPRECIO above 1 in Conf.ini selects frmRapida20, otherwise frmRapida; either one
        ' opens without blocking.
        Dim Hasta As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "HASTAPRECIO", 1)
        If Hasta > 1 Then
            Dim Recepcion As New frmRapida20
            Recepcion.Show()
        Else
            Dim Recepcion As New frmRapida
            Recepcion.Show()
        End If
    End Sub

    ''' <summary>
    ''' The Y cut requires a confirmed permission and an empty note.
    ''' </summary>
    Private Sub btnCorteY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorteY.Click
        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub
        If Total > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
        Else
            Dim Y As New frmCorteY2020
            Y.ShowDialog()
            txtCodigo.Enfoca()
        End If

    End Sub

    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click

        ' The query screen opens only with permission 655.
        If Acceso.Acceso(655, False, "") = True Then
            Dim Consultas As New frmConsultas2
            Consultas.Show()
        End If
    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaInventario.Click
        Dim Inv As New clsInventario.clsInventario
        Inv.NuevoCodigoTouch(True)
    End Sub

    Private Sub PanelTodos_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTodos.Paint

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    ''' <summary>
    ''' Pauses the current note with status M.
    ''' </summary>
    Private Sub btnPausa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPausa.Click
        GrabarAbierta("M")
    End Sub
    ''' <summary>
    ''' Stores the current note as an open document with the given status and returns its ID. It
    ''' returns 0 when the note is empty, the reference keyboard is cancelled or no connection
    ''' opens. Header and lines are written in one transaction that replaces any loaded paused note,
    ''' then the folio is consumed and the screen is cleared.
    ''' </summary>
    Private Function GrabarAbierta(ByVal Status As String) As Long
        Dim Respuesta As Long
        Dim Caja As Integer
        Dim Row As DataRow
        Dim Conx As clsConexiones.clsConexiones
        Dim sqlcon As SqlClient.SqlConnection
        Dim dtCabe As DataTable
        Dim Cont As Integer
        Dim PartCantidad As Double
        Dim Costo As Double
        Dim CostoProm As Double
        Dim TotalCostos As Double
        Dim CabeRow As DataRow
        Dim dtParti As DataTable
        Dim ContPart As Integer
        Dim Cabeza As clsCrearTablas.clsCrearTablas
        Dim ParRow As DataRow
        Dim TipoMov As String
        Dim PartPrecio As Double
        Dim SerieArt As String
        Dim OtraCaja As Long
        Dim SQLTran As SqlClient.SqlTransaction
        Dim Renglon As String
        Dim ImporteReal As Double
        Dim dtTrasladoR As DataTable
        Dim dtTrasladoP As DataTable
        Dim Observaciones As String
        Dim CodProducto As String
        Dim SubTotalP As Double
        Dim VentaMenudeo As Boolean

        'Compra 
        Dim CompraRenglon As DataRow
        Dim dtCabeComp As DataTable
        Dim dtParComp As DataTable

        Dim Comentario As String
        Dim IDTemporal As Long = 0

        Dim TotalAntesDesc As Double
        Dim TotalRenglon As Double
        Dim ProdRef As String
        'Grabar
        If Val(txtTotal.Tag) = 0 Then Exit Function
        TotalVenta = Val(txtTotal.Tag)
        ' The cashier types a reference, stored as the header's OBSERVACIONES so the note can be
        ' recognised when loading it back.
        Dim PedirReferencia As New frmTecladoComanda
        PedirReferencia.ShowDialog()
        If PedirReferencia.Ok = False Then Exit Function
        ReferenciaJP = PedirReferencia.Texto
        Dim Folio As Long
        GrabarAbierta = 0
        Dim TotalSinDescuento As Double = 0
        Dim DescuentoTotal As Double = 0
        Dim Referencia As String = ""
        Dim TablaCab As String
        Dim TablaPar As String
        ' The COBROS box keeps its documents in CABEZAS_PAGOS and PARTIDAS_PAGOS.
        If TIPOCAJA = "COBROS" Then
            TablaCab = "CABEZAS_PAGOS"
            TablaPar = "PARTIDAS_PAGOS"
        Else
            TablaCab = "CABEZAS"
            TablaPar = "PARTIDAS"
        End If

        Cont = 0
        Conx = New clsConexiones.clsConexiones
        sqlcon = New SqlClient.SqlConnection
        If Conx.Conexion(sqlcon) = False Then
            Exit Function
        End If
        SQLTran = sqlcon.BeginTransaction("ABIERTA")

        'Borrar Abierta
        If AbiertaCargada = True Then
            Conx.EjecutaSQLAtomico("DELETE FROM " & TablaCab & " WHERE ID=" & ID, sqlcon, SQLTran)
            Conx.EjecutaSQLAtomico("DELETE FROM " & TablaPar & " WHERE IDVENTA=" & ID, sqlcon, SQLTran)
        End If
        AbiertaCargada = False
        'Crea la cabeza e inserta la cabeza del docto.
        Cabeza = New clsCrearTablas.clsCrearTablas
        dtCabe = Cabeza.Cabeza
        CabeRow = dtCabe.NewRow
        CabeRow.Item("TIPO") = NotaActual
        CabeRow.Item("FECHA") = DameFechaPOS()
        CabeRow.Item("FOLIO") = txtFolio.Texto
        CabeRow.Item("HORA") = TimeOfDay
        CabeRow.Item("USUARIO") = txtUsuario.Texto
        CabeRow.Item("CAJA") = GlobalCaja

        CabeRow.Item("CLIENTE") = "MOSTR"
        CabeRow.Item("PAGO") = Pago
        CabeRow.Item("CAMBIO") = Cambio
        CabeRow.Item("FORMA_PAGO") = "CONT"

        CabeRow.Item("STATUS") = Status
        CabeRow.Item("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        CabeRow.Item("SUBTOTAL_ANTES_DESC") = TotalVenta
        CabeRow.Item("DESCUENTO_PORC") = 0
        CabeRow.Item("DESCUENTO_MONTO") = 0
        CabeRow.Item("SUBTOTAL_DESP_DESC") = TotalVenta
        CabeRow.Item("IVA") = 0
        CabeRow.Item("IEPS") = 0
        CabeRow.Item("TOTAL") = TotalVenta
        'Nuevo
        For Each P As sPartidas In Partidas
            TotalAntesDesc = TotalAntesDesc + (P.Precio * P.Cantidad)
        Next
        CabeRow.Item("TOTALANTESDESC") = TotalAntesDesc
        CabeRow.Item("TOTALPRECIO1") = TotalVenta
        CabeRow.Item("OBSERVACIONES") = ReferenciaJP
        dtCabe.Rows.Add(CabeRow)
        dtParti = New DataTable
        dtParti = Cabeza.Partidas(False, False)
        Dim TotalPrecio1 As Double = 0

        ContPart = 0

        For Cont = 0 To UBound(Partidas)
            PartCantidad = Partidas(Cont).Cantidad

            Renglon = Partidas(Cont).Descripcion
            CodProducto = Partidas(Cont).Codigo
            ProdRef = CodProducto
            ' Same stop rule as in Grabar: the first entry with zero quantity or an empty
            ' description ends the lines.
            If PartCantidad = 0 Or Renglon = "" Then Exit For
            ParRow = dtParti.NewRow
            ParRow.Item("TIPO_PROCTO") = "I"
            ParRow.Item("NUM_PARTIDA") = Cont + 1
            ParRow.Item("CODIGO") = CodProducto
            ParRow.Item("PRECIO_LISTA") = Partidas(Cont).Precio
            ParRow.Item("PRECIO_SIVA") = Partidas(Cont).Precio
            ParRow.Item("CANTIDAD") = PartCantidad
            ParRow.Item("SUBTOTAL_ANTES_DESC") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("DESCUENTO_UNI") = 0
            ParRow.Item("IVA_PORC") = 0
            ParRow.Item("IEPS_PORC") = 0
            ParRow.Item("DESCUENTO_PORC") = 0
            ParRow.Item("UMEDIDA") = "KG"
            ParRow.Item("PRECIO_CON_DESC") = Partidas(Cont).Precio
            ParRow.Item("DESCUENTO") = 0
            ParRow.Item("SUBTOTAL_DESP_DESC") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("IVA") = 0
            ParRow.Item("IEPS") = 0
            ParRow.Item("TOTAL") = Partidas(Cont).Precio * PartCantidad
            ParRow.Item("PRECIO1") = Partidas(Cont).Precio

            ParRow.Item("COSTO") = Costo
            ParRow.Item("PRECIO_POLITICA") = Partidas(Cont).Precio
            dtParti.Rows.Add(ParRow)
        Next
        Dim GrabaDoc As New clsNotas
        OtraCaja = ID
        Dim EsCobro As Boolean = False
        If TIPOCAJA = "COBROS" Then EsCobro = True

        ' EsCobro tells GrabaDoctoAtomico that the note belongs to the COBROS box.
        ID = GrabaDoc.GrabaDoctoAtomico(dtCabe, dtParti, sqlcon, SQLTran, EsCobro, False)

        GrabaDoc = Nothing

        SQLTran.Commit()

        sqlcon.Close()
        Respuesta = 1
        Me.Cursor = Cursors.Default

        ' Only a positive ID advances the folio and clears the note and totals.
        If ID > 0 Then
            GrabaFolio()
            NuevaNota()
            Total = 0
            txtTotal.Tag = 0
        End If 'Nuevo
        GrabarAbierta = ID
    End Function
    ''' <summary>
    ''' Loads a paused note, and only when no sale is in progress. The chosen note's ID and
    ''' reference are kept and AbiertaCargada is set, so the next charge or pause deletes that
    ''' stored note.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        If Total > 0 Then
            Mensaje.Mensaje("No puedes cargar una nota pendiente mientras estes realizando una venta.", "", True, False, True)
            Exit Sub
        End If
        Dim AbrirNotas As New frmAbiertasTouch
        AbrirNotas.ShowDialog()
        If AbrirNotas.Ok = True Then
            AbiertaCargada = True
            ReferenciaJP = AbrirNotas.ReferenciaJP
            ID = AbrirNotas.ID
            CargaVenta()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the loaded note by reading its lines, in line order, from PARTIDAS, or from
    ''' PARTIDAS_PAGOS for the COBROS box, joined to INVENTARIO. Each line passes through Mete with
    ''' its quantity rounded to two decimals. Total is zeroed first so Mete adds the amounts afresh,
    ''' and with grouping on, repeated codes merge into one entry.
    ''' </summary>
    Private Sub CargaVenta()
        Dim RNV() As Object
        Total = 0
        Dim Notas As New clsNotas
        Dim dt As New DataTable
        dt = Notas.LeerSQL("SELECT PARTIDAS.NUM_PARTIDA AS RENGLON, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS.CANTIDAD, PARTIDAS.CODIGO, INVENTARIO.DESCRIPCION, " & _
                           " INVENTARIO.EXISTENCIA, " & _
                           " PARTIDAS.PRECIO_LISTA AS [PRECIO], PARTIDAS.DESCUENTO_PORC AS [%DESCTO], " & _
                           "PARTIDAS.IVA_PORC AS [%IVA], PARTIDAS.IEPS_PORC AS [%IEPS],  " & _
                           " PARTIDAS.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS.DESCUENTO AS [DESCUENTO], " & _
                           "PARTIDAS.SUBTOTAL_DESP_DESC AS [SUB_DESC], PARTIDAS.IVA, PARTIDAS.IEPS,  PARTIDAS.OBSERVACIONES, " & _
                           " PARTIDAS.TOTAL, PARTIDAS.TIPO_PROCTO AS [TIPO] FROM " & If(TIPOCAJA = "COBROS", "PARTIDAS_PAGOS", "PARTIDAS") & " AS PARTIDAS INNER JOIN  " & _
                           "INVENTARIO ON PARTIDAS.CODIGO = INVENTARIO.CODIGO  WHERE PARTIDAS.IDVENTA = " & Me.ID & " ORDER BY PARTIDAS.ID")

        For Each N As DataRow In dt.Rows
            Mete(N("CODIGO"), N("DESCRIPCION"), Math.Round(N("CANTIDAD"), 2), N.Item("PRECIO"))
        Next
    End Sub
End Class

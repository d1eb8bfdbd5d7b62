''' <summary>
''' Touch-screen point-of-sale form that builds a note from tapped products and saves it as a sale.
''' Loading reads LINEAS and makes one button per line in panelTop. Choosing a line fills Catalogo
''' from INVENTARIO and draws up to 42 product buttons per page in PanelTodos. Tapping a product
''' opens a price dialog, and Mete adds the result to Partidas and to the grid as two rows per item,
''' while Total and txtTotal.Tag carry the running amount. Charging shows the payment dialog and
''' Grabar writes the note in one SQL transaction; the note is then printed, the folio in Folios.fol
''' is advanced and the form is reset.
''' </summary>
Public Class frmPosTouch1366
    ''' <summary>
    ''' Captions and tags of the line buttons, filled from the LINEA column in the same order as
    ''' oBoton and ImagenLinea, so one index addresses all four arrays.
    ''' </summary>
    Dim strCaption() As String
    Dim strTag() As String
    ''' <summary>
    ''' Cont is the working button index. intTop and intLeft are the pen position for the next
    ''' dynamic button and carry over between calls, so callers reset intLeft before laying out a
    ''' new set of buttons.
    ''' </summary>
    Dim Cont As Integer = 0, intTop As Integer = 0, intLeft As Integer = 0
    Dim txtLinea As String

    Dim Linea As String, Marca As String
    ''' <summary>
    ''' Payment and change from the last payment dialog. They are written to the note header for
    ''' cash sales and handed to the ticket printer.
    ''' </summary>
    Public Pago As Double, Cambio As Double
    ''' <summary>
    ''' Note type, used as CABEZAS.TIPO, as the prefix of the REFERENCIA column and as the key
    ''' looked up in Ticket.ini.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO"
    Dim FMensajeRetiro As New frmMensaje
    Private Enum sAlineacion
        Izquierda = 1
        Centro
        Derecha
    End Enum
    ''' <summary>
    ''' One sold item. Renglon is the grid index of the item's second row, the "quantity x price =
    ''' amount" row, so that row can be rewritten when the quantity changes.
    ''' </summary>
    Private Structure sPartidas
        Dim Codigo As String, Descripcion As String, Precio As Double, Cantidad As Double, Renglon As Integer
    End Structure

    ''' <summary>
    ''' Items of the current note in grid order, where slot n matches grid rows 2n and 2n+1.
    ''' ContPart counts the used slots. After ReDim Partidas(0) the single slot stays empty until
    ''' Mete fills it.
    ''' </summary>
    Private Partidas() As sPartidas
    ''' <summary>
    ''' Product shown on a button: code, description, five prices, image name, and the two flags
    ''' read from BOOLLIBRE1 and BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String, Descripción As String
        Dim Precio1 As Double, Precio2 As Double, Precio3 As Double, Precio4 As Double, Precio5 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
        Dim Indice As Integer
    End Structure
    ''' <summary>
    ''' Products of the selected line, 1-based: slot 0 stays empty, and each product button carries
    ''' its slot here as Indice.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Dim oBoton() As Button
    ''' <summary>
    ''' Zero-based page of product buttons; page p shows Catalogo slots 42p+1 to 42p+42.
    ''' </summary>
    Private Pagina As Integer = 0
    ''' <summary>
    ''' Highest PARTIDAS.ID already printed by PrintSysalor_PrintPage; the query for the next page
    ''' starts after it.
    ''' </summary>
    Dim IDDetalle As Integer
    Dim oBotonInv() As btnPedidos2.btnPedidos2
    ''' <summary>
    ''' Margin and gap in pixels for the product button layout, and also the left position where
    ''' each page starts.
    ''' </summary>
    Dim Inc As Integer = 6
    Dim ImagenLinea() As String
    Dim ContProv As Integer
    ''' <summary>
    ''' ID of the last note saved by Grabar, which the printing code reads.
    ''' </summary>
    Dim ID As Long
    Dim IconoLinea As String
    ''' <summary>
    ''' Running amount of the open note. btnCerrar and btnCorteY refuse to act while it is above
    ''' zero.
    ''' </summary>
    Dim Total As Double

    Dim PP() As String
    ''' <summary>
    ''' Number of used slots in Partidas; Mete writes the next new item at this index.
    ''' </summary>
    Dim ContPart As Integer
    Dim CuantasLineas As Integer
    Dim UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo slot, so the product count is Indice - 1 and the paging
    ''' loops stop before it.
    ''' </summary>
    Dim Indice As Integer = 0
    Dim Referencia As String
    Dim TotalVenta As Double
    ''' <summary>
    ''' ID of a PEDIDOS row to close with the next saved note; Grabar sets its STATUS to 'S' and
    ''' then resets this field to zero.
    ''' </summary>
    Dim IDCargado As Long
    ''' <summary>
    ''' Adds Cant of a product at Precio to the note. The total grows first; then either an existing
    ''' line with the same code is increased (grouping on) or two new grid rows and a new Partidas
    ''' slot are added. Example: Total 10.00 plus 1.5 x 12.33 gives 28.495, which is rounded to one
    ''' decimal as 28.5 and shown as 28.50.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double, ByVal Imagen As String)
        Beep()
        Dim Partida As Long
        Total += Cant * Precio
        Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        ' The numeric total is kept in Tag, and btnCobrar and btnAceptar read it back with Val.
        txtTotal.Tag = Total
        Dim Renglon As String
        ' AGRUPAR in Conf.ini defaults to True. When it is on, a code already in the note is
        ' merged into its existing line instead of getting new rows.
        Dim Agrupar As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", True)
        If Agrupar = True Then GoTo Directo
CicloAgrupar:
        Dim DataImgRenglon0 As System.Drawing.Image, DataImgRenglon2 As System.Drawing.Image

        ' First row of the pair: the description in black, with the product picture in the image
        ' column.
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
        ' The bitmap stays referenced by the cell until NuevaNota disposes it.
        DataImgRenglon0 = Image.FromFile(Imagen.Replace("\", IO.Path.DirectorySeparatorChar))
        grid.Item(1, grid.Rows.Count - 1).Value = DataImgRenglon0
        grid.Columns(1).Visible = True
        ' Second row of the pair: quantity, price and amount in red, such as "2 x 15.00 = 30.00",
        ' with a small placeholder image.
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##0.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red
        DataImgRenglon2 = Image.FromFile((AppPath() & "\8x8.png").Replace("\", IO.Path.DirectorySeparatorChar))
        grid.Item(1, grid.Rows.Count - 1).Value = DataImgRenglon2


        ' Grows the array by one slot. Renglon records the red row just added so that later edits
        ' can find it.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        Partidas(ContPart).Renglon = grid.Rows.Count - 1
        ContPart += 1


        Dim EndIndex As Integer

        EndIndex = grid.Rows.Count - 1
        ' Selects and scrolls to the new last row so the latest item stays in view.
        Me.grid.Rows(EndIndex).Selected = True
        grid.CurrentCell = grid.Rows(EndIndex).Cells(0)
        ' Each item uses two rows, so half the row count is the number of lines in the note.
        lblCuantos.Text = grid.Rows.Count / 2
        GoTo Final
Directo:
        ' Grouping search. On a code match the quantity is added and the red row rewritten; for
        ' example, "2 x 10.00" plus 1 becomes "3 x 10.00 = 30.00". No row is added, and the total
        ' was already updated above.
        Dim Contador As Integer
        For Contador = 0 To UBound(Partidas)
            If Partidas(Contador).Codigo = Codigo Then

                Partidas(Contador).Cantidad = Partidas(Contador).Cantidad + Cant
                grid.Item(0, Partidas(Contador).Renglon).Value = Partidas(Contador).Cantidad & " x " & Format(Partidas(Contador).Precio, "#,##0.00") & " = " & Format(Partidas(Contador).Cantidad * Partidas(Contador).Precio, "#,##0.00")

                Exit Sub
            End If
        Next
        ' No line has this code yet, so control falls back to adding new rows.
        GoTo CicloAgrupar
Final:
    End Sub
    ''' <summary>
    ''' Clears the ABIERTO flag in Conf.ini when the form closes.
    ''' </summary>
    Private Sub frmPOSTouch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub
    ''' <summary>
    ''' Sets up permissions, the grid and the line buttons, then loads the first line's products,
    ''' the current folio and the theme.
    ''' </summary>
    Private Sub frmTouch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        btnAltaInventario.Enabled = Acceso.Acceso(481, False, "")
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY, False, "")
        btnRecepcion.Enabled = Acceso.Acceso(951, False, "")
        With grid

            ' Rows are selected whole and only code can edit cells, so a tap opens the edit dialog
            ' instead of editing text.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")
            .Columns(0).Width = 180

            Dim imagen As New DataGridViewImageColumn
            imagen.Name = "IMG"
            imagen.HeaderText = "IMG"
            .Columns.Add(imagen)
            .Columns(1).Width = 40
            .RowHeadersVisible = False


            .DefaultCellStyle.Font = New Font("Arial", 12)
            ' With Programmatic sort mode, header clicks never reorder the rows, so rows stay
            ' paired with their Partidas slots.
            For Each Dcg As DataGridViewColumn In .Columns
                Dcg.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With


        txtUsuario.Texto = GlobalUsuario
        Dim cnn As New clsConexiones.clsConexiones

        Dim t1 As New DataTable, Cmd As New SqlClient.SqlConnection
        cnn.Conexion(Cmd)
        t1 = cnn.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", Cmd)
        Cmd.Close()
        ' Without lines there is nothing to sell, so code entry and charging are disabled and
        ' loading stops here.
        If t1.Rows.Count = 0 Then
            txtCodigo.Enabled = False
            btnCobrar.Enabled = False
            Mensaje.Mensaje("No se han especificado líneas, primero debes configurar las lineas desde la sección Inventario -> Catálogo", "", True, False, True)
            Exit Sub
        End If
        CuantasLineas = t1.Rows.Count
        ' These arrays get one more slot than there are lines; only indexes 0 to count-1 are
        ' filled.
        ReDim strCaption(t1.Rows.Count)
        ReDim strTag(t1.Rows.Count)
        ReDim oBoton(t1.Rows.Count)
        Dim Valor As String
        Dim Codificar As String = t1.Rows(0).Item("LINEA")
        Codificar = t1.Rows(0).Item("IMAGEN")
        ' This local Indice hides the field of the same name; the field is set later by
        ' CargaVerdura.
        Dim Indice As Integer = 0
        For Each Dr As DataRow In t1.Rows
            ReDim Preserve ImagenLinea(Indice)
            ImagenLinea(Indice) = Dr.Item("IMAGEN")
            strCaption(Indice) = Dr.Item("LINEA")
            strTag(Indice) = Dr.Item("LINEA")
            BotonDinamico(Indice)
            Indice += 1
        Next


        ' Starts an empty note, then shows the products of strTag(0), the first line by ORDEN.
        ReDim Partidas(0)
        CargaVerdura(strTag(0), ImagenLinea(0))
        DameFolio()

        CargaTema()

    End Sub
    ''' <summary>
    ''' Creates one line button at intLeft and then moves intLeft right by 82 pixels, so on load
    ''' buttons 0, 1 and 2 sit at 0, 82 and 164. Unselected lines show the "&lt;image&gt;bn.png"
    ''' picture, and the selected line later gets "&lt;image&gt;.png".
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)

        Cont = intIndice
        Dim intButW As Integer = 72

        intTop = 2
        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = intButW + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' A line tagged SALIR gets the exit picture and a coral background instead of a line
        ' picture.
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White

        Me.panelTop.Controls.Add(oBoton(intIndice))
        oBoton(intIndice).Visible = True
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        ' All line buttons share Evento, which reads the clicked button's Tag to find the line.
        AddHandler oBoton(intIndice).Click, AddressOf Me.Evento
        intLeft += intButW + 10

    End Sub
    ''' <summary>
    ''' Puts every line button back to its bn picture. The previous bitmap is disposed before the
    ''' new one is loaded, which releases replaced images.
    ''' </summary>
    Private Sub TodosBN()
        For Contador As Integer = 0 To UBound(ImagenLinea)
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(Contador) & "bn.png") Then
                If oBoton(Contador).Image IsNot Nothing Then oBoton(Contador).Image.Dispose()
                oBoton(Contador).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(Contador) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows the products of Linea on first load. It gives button 0 its colour picture, reads the
    ''' line's INVENTARIO rows into Catalogo and draws the first page. Example: 50 products give
    ''' Indice 51; buttons 1 to 42 are drawn, and because 43 &lt; 51, btnSig is enabled with
    ''' UltIndice 43.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)

        IconoLinea = Imagen
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png") Then oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        grid.Rows.Clear()
        ' Product layout starts at the left margin, which BotonProductos relies on for the first
        ' row.
        intLeft = Inc

        Dim cnn As New clsConexiones.clsConexiones

        Dim Cmd As New SqlClient.SqlConnection
        cnn.Conexion(Cmd)


        Dim t1 As New DataTable
        ' Only products with NUMLIBRE1 above zero are listed, ordered by that column. Quotes in
        ' the line name are doubled for the SQL string.
        t1 = cnn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", Cmd)
        Cmd.Close()

        ' Both arrays get count+1 slots because filling starts at slot 1.
        ReDim oBotonInv(t1.Rows.Count)
        ReDim Catalogo(t1.Rows.Count)
        Indice = 1
        PanelTodos.Controls.Clear()
        For Each Dr As DataRow In t1.Rows
            Catalogo(Indice).Codigo = Dr.Item("CODIGO")
            Catalogo(Indice).Precio1 = Dr.Item("PRECIO1")
            Catalogo(Indice).Precio2 = Dr.Item("PRECIO2")
            Catalogo(Indice).Precio3 = Dr.Item("PRECIO3")
            Catalogo(Indice).Precio4 = Dr.Item("PRECIO4")
            Catalogo(Indice).Precio5 = Dr.Item("PRECIO5")
            Catalogo(Indice).Indice = Indice
            Catalogo(Indice).Imagen = Dr.Item("TXTLIBRE1")
            Catalogo(Indice).Descripción = Dr.Item("DESCRIPCION")
            Catalogo(Indice).SePesa = Dr.Item("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Dr.Item("BOOLLIBRE2")
            Indice += 1
        Next
        Dim Contador As Integer = 1
        ' Draws at most the first 42 products, which is one page.
        Do While Contador <= 42 And Contador < Indice
            BotonProductos(Contador)
            Contador += 1
        Loop
        If Contador < Indice Then
            Pagina = 0
            UltIndice = Contador
            btnSig.Enabled = True
        End If
        ' When there is a single line, its button is hidden and only the products remain.
        If CuantasLineas = 1 Then
            oBoton(0).Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Line button click. It highlights the chosen line, reloads Catalogo for it and redraws page 0
    ''' of its products. The paging buttons are disabled first, and btnSig is enabled again only
    ''' when the line has more than 42 products.
    ''' </summary>
    Private Sub Evento(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Text As String = sender.text

        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = Text
        Linea = sender.tag
        Dim Valor As String
        Dim Imagen As String
        ' Finds the clicked line by tag so its button shows the colour picture and IconoLinea
        ' becomes the fallback picture for its products.
        For Contador As Integer = 0 To UBound(ImagenLinea)
            If Linea = strTag(Contador) Then
                Imagen = ImagenLinea(Contador)
                IconoLinea = Imagen
                If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then oBoton(Contador).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                Exit For
            End If
        Next

        intLeft = Inc
        Dim cnn As New clsConexiones.clsConexiones

        Dim t1 As New DataTable, Cmd As New SqlClient.SqlConnection
        cnn.Conexion(Cmd)
        t1 = cnn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", Cmd)
        Cmd.Close()
        ReDim oBotonInv(t1.Rows.Count)
        ReDim Catalogo(t1.Rows.Count)
        LiberaPanel(PanelTodos)
        Indice = 1
        Pagina = 0
        For Each Dr As DataRow In t1.Rows
            Catalogo(Indice).Codigo = Dr.Item("CODIGO")
            Catalogo(Indice).Precio1 = Dr.Item("PRECIO1")
            Catalogo(Indice).Precio2 = Dr.Item("PRECIO2")
            Catalogo(Indice).Precio3 = Dr.Item("PRECIO3")
            Catalogo(Indice).Precio4 = Dr.Item("PRECIO4")
            Catalogo(Indice).Precio5 = Dr.Item("PRECIO5")
            Catalogo(Indice).Imagen = Dr.Item("TXTLIBRE1")
            Catalogo(Indice).Descripción = Dr.Item("DESCRIPCION")
            Catalogo(Indice).SePesa = Dr.Item("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Dr.Item("BOOLLIBRE2")
            Indice += 1
        Next
        Dim Contador2 As Integer = 1
        ' Pagina was just set to 0, so at most slots 1 to 42 are drawn.
        Do While Contador2 <= 42 * Pagina + 42 And Contador2 < Indice
            BotonProductos(Contador2)
            Contador2 += 1
        Loop
        If Contador2 < Indice Then
            Pagina = 0
            UltIndice = Contador2
            btnSig.Enabled = True
        End If

        ' Returns focus to the code box.
        txtCodigo.Enfoca()


    End Sub
    ''' <summary>
    ''' Places the button for Catalogo slot intIndice at its spot on the page. Positions 1-8 fill
    ''' the first row at top Inc. Positions 9, 17, 25, 33 and 41 each start a new row 92 pixels
    ''' lower at the left margin, giving five rows of 8 and a last row of 2. Position 1 only sets
    ''' the top, so callers must reset intLeft to Inc before drawing a page.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        ' Folds the index into its 1..42 position on the page. For example, index 50 is position 8
        ' and index 85 is position 1.
        Cont = ((Cont - 1) Mod 42) + 1
        If Cont <= 8 Then
            intTop = 0 + Inc
        ElseIf Cont = 9 Or Cont = 17 Or Cont = 25 Or Cont = 33 Or Cont = 41 Then
            intTop += 92
            intLeft = 0 + Inc
        End If

        Dim bNone As Boolean = False
        Dim RutaImagen As String

        ' The product picture is Imagen\<TXTLIBRE1>.png. An empty name, or a file that Dir does
        ' not find, falls back to none.png and a grey button.
        If Catalogo(intIndice).Imagen <> "" Then
            RutaImagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(RutaImagen) = "" Then
                RutaImagen = AppPath() & "\Imagen\none.png"
                bNone = True
            End If
        Else
            RutaImagen = AppPath() & "\Imagen\none.png"
            bNone = True
        End If

        oBotonInv(intIndice) = New btnPedidos2.btnPedidos2
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 92
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción

        ' The button keeps its Catalogo slot and passes it to EventoInv when clicked.
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Imagen = RutaImagen
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        If bNone Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        Else
            ' Right takes the last two characters, so descriptions ending in "KG" get a peach
            ' background.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
        End If
        Me.PanelTodos.Controls.Add(oBotonInv(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        AddHandler oBotonInv(intIndice).btnClick, AddressOf Me.EventoInv

        ' Advances by one button width plus the gap, so position 2 starts at Inc +
        ' btnMuestra.Width + Inc.
        intLeft += btnMuestra.Width + Inc

    End Sub
    ''' <summary>
    ''' Tapped product. It opens frmPrecioSimple with the product's five prices and picture, and on
    ''' Ok passes the dialog's ValorNuero as quantity and its Precio to Mete. Indice is the Catalogo
    ''' slot sent by the button.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal Indice As Integer)
        Dim bPrecioPrimero As Boolean = False
        If Catalogo(Indice).SePesa = True Then bPrecioPrimero = True
        Dim Valor As Double = 0, sFile As String
        Dim PedirPeso As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        ' The picture used in the dialog and later in the grid is the product's own file, or else
        ' the current line's icon.
        If Catalogo(Indice).Imagen <> "" Then
            sFile = AppPath() & "\Imagen\" & Catalogo(Indice).Imagen & ".png"
            If Dir(sFile) = "" Then
                sFile = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
            End If
        Else
            sFile = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
        End If
        Dim oForm As New frmPrecioSimple
        oForm.Precio1 = Catalogo(Indice).Precio1
        oForm.Precio2 = Catalogo(Indice).Precio2
        oForm.Precio3 = Catalogo(Indice).Precio3
        oForm.Precio4 = Catalogo(Indice).Precio4
        oForm.Precio5 = Catalogo(Indice).Precio5
        oForm.Codigo = Catalogo(Indice).Codigo

        oForm.Descripcion = Catalogo(Indice).Descripción

        oForm.Imagen = sFile
        oForm.ShowDialog()
        If oForm.Ok = True Then
            Me.Mete(Catalogo(Indice).Codigo, Catalogo(Indice).Descripción, oForm.ValorNuero, oForm.Precio, sFile)
        End If
        txtCodigo.Enfoca()
        oForm = Nothing
    End Sub
    ''' <summary>
    ''' Closing is refused while the note has an amount; otherwise the user must confirm.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        If Total > 0 Then

            Mensaje.Mensaje("No puedes cerrar el punto de venta mientras estas elaborando una nota.", "", True, False, True)

        Else
            If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) = True Then Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Charges the open note: payment dialog, one payment row, save through Grabar, printing, then
    ''' folio advance and reset. Nothing happens when the stored total is zero.
    ''' </summary>
    Private Sub btnCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCobrar.Click
        If Val(txtTotal.Tag) = 0 Then
            Exit Sub
        End If

        Dim oForm As New frmPagoSysalor
        oForm.Total = Val(txtTotal.Tag)
        oForm.ShowDialog()
        ' Cancelling the payment leaves the note untouched.
        If oForm.Ok = False Then
            txtCodigo.Enfoca()
            Exit Sub
        End If

        Dim TotalNota As Double = Val(txtTotal.Tag)
        Dim Imprimir As Boolean = oForm.Imprimir

        ' TotalVenta feeds the header totals in Grabar. The payment dialog's Direccion becomes
        ' Referencia, which is saved as OBSERVACIONES and as CABEZAS.DIRECCION.
        TotalVenta = TotalNota : Pago = oForm.Pago : Cambio = oForm.Cambio : Referencia = oForm.Direccion : lblCambio.Text = Format(Cambio, "#,##.00") : lblPago.Text = Format(Pago, "#,##0.00")
        Me.Cursor = Cursors.WaitCursor
        ' Single INGRESOS row for GrabaIngresoAtomico: the whole total as both quantity and
        ' amount, with concept CREDITO for credit sales or EFECT for cash.
        Dim dtFPago As New DataTable("INGRESOS")
        dtFPago.Columns.Add("TIPO")
        dtFPago.Columns.Add("CONCEPTO")
        dtFPago.Columns.Add("REFERENCIA")
        Dim Col As DataColumn = New DataColumn("CANTIDAD")
        Col.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(Col)

        Dim Col1 As DataColumn = New DataColumn("IMPORTE")
        Col1.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(Col1)

        dtFPago.Columns.Add("STATUS")
        Dim drFPago As DataRow = dtFPago.NewRow
        drFPago.Item("TIPO") = "I"
        drFPago.Item("REFERENCIA") = txtFolio.Texto

        If oForm.Grande = True Then

            drFPago.Item("CONCEPTO") = "CREDITO"
        Else
            drFPago.Item("CONCEPTO") = "EFECT"
        End If
        drFPago.Item("CANTIDAD") = TotalNota
        drFPago.Item("IMPORTE") = TotalNota
        drFPago.Item("STATUS") = "A"
        dtFPago.Rows.Add(drFPago)
        ' Grabar returns 0 when it cannot connect, and the note then stays open.
        If Grabar(dtFPago, oForm.Grande, Referencia) = 0 Then Me.Cursor = Cursors.Default : Exit Sub

        ' Credit notes print two copies through PrintSysalor. Cash sales print only when the
        ' payment dialog asked for it and IMPRIME2020 is set in Conf.ini.
        If oForm.Grande = True Then
            Referencia = oForm.Referencia
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()

        Else
            If Imprimir = True Then
                Dim Imprimir2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
                If Imprimir2020 = True Then
                    Dim Cli As New clsTermica80.clsTermica
                    Cli.Imprime(ID, False, False)

                End If

            End If
        End If

        ' GrabaFolio must run before DameFolio, because it reads the current folio from txtFolio
        ' to write the next one.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        ReDim Partidas(0)
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
        ' NuevaNota leaves Total and txtTotal.Tag unchanged, so they are zeroed here.
        Total = 0 : txtTotal.Tag = 0 : txtTotal.Text = "0.00" : Referencia = ""
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Clears the grid and Partidas for a new note. Row images are collected before Rows.Clear and
    ''' disposed afterwards, which releases the bitmaps that Mete loaded.
    ''' </summary>
    Sub NuevaNota()

        Me.Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        Dim Imagenes As New List(Of Image)
        For Each Rw As DataGridViewRow In grid.Rows
            If TypeOf Rw.Cells(1).Value Is Image Then Imagenes.Add(CType(Rw.Cells(1).Value, Image))
        Next
        grid.Rows.Clear()
        For Each Img As Image In Imagenes
            Img.Dispose()
        Next
        ContPart = 0 : ReDim Partidas(0) : txtTotal.Text = "0"
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows the current folio from Folios.fol, or "1" when the key is missing.
    ''' </summary>
    Private Sub DameFolio()

        Dim ARCHIVO_INI = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(ARCHIVO_INI, "DATOS", "FOLIO", "1")


    End Sub
    ''' <summary>
    ''' Stores folio + 1; for example, 125 becomes 126, and an empty box reads as 0 under Val, which
    ''' gives 1.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim ARCHIVO_INI = AppPath() & "\Folios.fol"
        EscribirDatosIni(ARCHIVO_INI, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)

    End Sub
    ''' <summary>
    ''' Prints a ticket for sale ID, using the file path stored under the note type in Ticket.ini. A
    ''' missing path or file shows a message and stops, and any exception is shown as a message.
    ''' </summary>
    Private Sub Imprimir()

        Dim oTicketPos As clsTicketPos
        Dim Archivo As String
        Try
            Archivo = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Archivo) = 0 Then Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True) : Exit Sub
            If System.IO.File.Exists(Archivo) = False Then Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Archivo, "", True, False, True) : Exit Sub
            oTicketPos = New clsTicketPos
            oTicketPos.Reimpresion = False
            oTicketPos.IDVenta = ID
            oTicketPos.Pago = Pago
            oTicketPos.Cambio = Cambio
            oTicketPos.Ruta = Archivo
            oTicketPos.Imprime(TIPOCAJA)
            oTicketPos = Nothing
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the note in one transaction and returns its new CABEZAS ID, or 0 when the connection
    ''' fails. The steps run in this order: close a loaded order, optional stock exits, header and
    ''' lines through GrabaDoctoAtomico, address update, payment row, commit.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, ByVal EsCredito As Boolean, ByVal Direccion As String) As Long
        Dim Cr As clsCrearTablas.clsCrearTablas
        Dim Codigo As String, Codprecio As String, Cantidad As Double, Descripcion As String, Extra As Double
        Dim Importe As Double, IMP1 As Double, IMP2 As Double, IMP3 As Double, IMP4 As Double, DESCUENTON As Double, TOTALPEDIDO As Double, PagoA As Double
        Dim CajaAbierta As Integer, Imprimir As Integer, Imprimir2 As Integer
        Dim IvaP As Double, IepsP As Double, DescuentoP As Double
        Dim TcSub As Double, Iva As Double, Descuento As Double, Ieps As Double, Total As Double
        Dim rPartidas As DataRow, rCabezas As DataRow
        Dim tCabezas As DataTable, tPartidas As New DataTable
        Dim Cpas As Long, CpasVta As Long, PP1 As Boolean, Viene As Long
        Dim Trans As SqlClient.SqlTransaction
        Dim Codigo2 As String
        Dim RefNota As String
        Dim TotalAntes As Double = 0

        Dim Partida As Integer
        Dim Costo As Double, RowsAffected As Integer, Nota As Long, Status As String, Renglon As Integer

        Partida = 0
        Dim cnn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim Extra1 As Double, Extra2 As Double

        If cnn.Conexion(cn) = False Then Exit Function


        ' Every write below shares Trans, so they are committed together at the end.
        Trans = cn.BeginTransaction("COMPRA")
        If IDCargado > 0 Then
            cnn.EjecutaSQLAtomico("UPDATE PEDIDOS SET STATUS='S' WHERE ID=" & IDCargado, cn, Trans)
            IDCargado = 0
        End If

        TotalAntes = 0
        RefNota = ""
        ' When GloCadaVenta is on, each item with a code becomes a "V" exit in clsMinv and is
        ' posted inside the same transaction. TotalAntes is summed only in this branch and stays 0
        ' otherwise.
        If GloCadaVenta = True Then
            Dim Entradas As New clsMinv.clsMinv
            Entradas.Inicializa(False, True)
            Entradas.CostoPromedio = False
            Entradas.UltimoCosto = False
            Dim Indice As Integer
            Dim CodigoA As String
            Dim PrecioA As Double

            For Indice = 0 To UBound(Partidas)
                Codigo = Partidas(Indice).Codigo
                Codigo2 = Codigo
                PrecioA = Partidas(Indice).Precio
                Extra = Partidas(Indice).Cantidad
                TotalAntes += (Partidas(Indice).Precio * Extra)
                If Len(Codigo) > 0 Then Entradas.AddPartida("V", Codigo, Extra, 0, PrecioA, DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)


            Next
            Entradas.SalidaAtomica(DameFechaPOS, txtFolio.Texto, cn, Trans, False, False, True)
        End If

        Dim Cve As Long
        Dim FechaVencimiento As Date

        Dim Forang As Integer
        Dim PrecioPago As Double
        Dim ciclos As Integer, Tanda As Integer
        Dim drFPago As DataRow
        Dim Fecha2 As Date, FechaVencimiento2 As Date
        Dim Fecha1 As String, FechaVencimiento1 As String
        Dim FechaMaestra As String
        Dim Start2 As Integer
        Dim End2 As Integer
        Dim FechaVenc As Date
        Dim PrecioUltimoS As Double


        Cr = New clsCrearTablas.clsCrearTablas
        tCabezas = Cr.Cabeza()
        rCabezas = tCabezas.NewRow
        rCabezas.Item("TIPO") = NotaActual

        rCabezas.Item("FECHA") = DameFechaPOS()
        rCabezas.Item("FOLIO") = txtFolio.Texto

        rCabezas.Item("HORA") = TimeOfDay


        rCabezas.Item("USUARIO") = txtUsuario.Texto

        rCabezas.Item("CAJA") = GlobalCaja
        ' Credit notes go to ClienteCredito with no payment or change; cash notes go to MOSTR with
        ' the dialog's payment and change.
        If EsCredito = True Then

            rCabezas.Item("CLIENTE") = ClienteCredito
            rCabezas.Item("PAGO") = 0
            rCabezas.Item("CAMBIO") = 0
            rCabezas.Item("FORMA_PAGO") = "CRED"
        Else

            rCabezas.Item("CLIENTE") = "MOSTR"
            rCabezas.Item("PAGO") = Pago
            rCabezas.Item("CAMBIO") = Cambio
            rCabezas.Item("FORMA_PAGO") = "CONT"
        End If
        rCabezas.Item("STATUS") = "A"
        ' The reference is type and folio, such as PUBLICO-125.
        rCabezas.Item("REFERENCIA") = NotaActual & "-" & txtFolio.Texto


        ' No tax or discount is applied here: the subtotal and total columns take TotalVenta, and
        ' IVA and IEPS are 0.
        rCabezas.Item("SUBTOTAL_ANTES_DESC") = TotalVenta
        rCabezas.Item("DESCUENTO_PORC") = 0
        rCabezas.Item("DESCUENTO_MONTO") = 0
        rCabezas.Item("SUBTOTAL_DESP_DESC") = TotalVenta
        rCabezas.Item("IVA") = 0
        rCabezas.Item("IEPS") = 0
        rCabezas.Item("TOTAL") = TotalVenta
        rCabezas.Item("TOTALANTESDESC") = TotalAntes
        rCabezas.Item("TOTALPRECIO1") = TotalVenta
        rCabezas.Item("OBSERVACIONES") = Referencia
        tCabezas.Rows.Add(rCabezas)


        tPartidas = Cr.Partidas(False, False)
        Dim TotalPrecio1 As Double = 0
        Dim NumPartidas As Integer


        Dim CodPart As String, DescPart As String, Iva0 As Boolean
        ' Writes one PARTIDAS row per item, numbered from 1. The loop stops at the first slot with
        ' zero quantity or no description, which covers the slot cleared when an item is removed
        ' from the grid.
        For ciclos = 0 To UBound(Partidas)
            Cantidad = Partidas(ciclos).Cantidad
            DescPart = Partidas(ciclos).Descripcion
            Codigo = Partidas(ciclos).Codigo
            Codigo2 = Codigo
            If Cantidad = 0 Or DescPart = "" Then Exit For

            rPartidas = tPartidas.NewRow()
            rPartidas.Item("TIPO_PROCTO") = "I"
            rPartidas.Item("NUM_PARTIDA") = ciclos + 1
            rPartidas.Item("CODIGO") = Codigo
            rPartidas.Item("PRECIO_LISTA") = Partidas(ciclos).Precio
            rPartidas.Item("PRECIO_SIVA") = Partidas(ciclos).Precio
            rPartidas.Item("CANTIDAD") = Cantidad

            rPartidas.Item("SUBTOTAL_ANTES_DESC") = Partidas(ciclos).Precio * Cantidad
            rPartidas.Item("DESCUENTO_UNI") = 0
            rPartidas.Item("IVA_PORC") = 0
            rPartidas.Item("IEPS_PORC") = 0
            rPartidas.Item("DESCUENTO_PORC") = 0
            rPartidas.Item("UMEDIDA") = "KG"
            rPartidas.Item("PRECIO_CON_DESC") = Partidas(ciclos).Precio
            rPartidas.Item("DESCUENTO") = 0
            rPartidas.Item("SUBTOTAL_DESP_DESC") = Partidas(ciclos).Precio * Cantidad
            rPartidas.Item("IVA") = 0
            rPartidas.Item("IEPS") = 0
            rPartidas.Item("TOTAL") = Partidas(ciclos).Precio * Cantidad
            rPartidas.Item("PRECIO1") = Partidas(ciclos).Precio
            ' Cost is read on the same connection and inside the same transaction.
            Costo = cnn.DameCosto(Codigo, cn, Trans, 0)
            rPartidas.Item("COSTO") = Costo
            rPartidas.Item("PRECIO_POLITICA") = Partidas(ciclos).Precio
            tPartidas.Rows.Add(rPartidas)
            TotalPrecio1 += Partidas(ciclos).Precio * Cantidad

        Next

        ' TOTALPRECIO1 is replaced by the sum of the line amounts just written.
        tCabezas.Rows(0).Item("TOTALPRECIO1") = TotalPrecio1


        Dim Cta2 As New clsNotas
        Dim IDAnt As Long = ID

        Dim Generales As DataTable

        ' The returned ID is kept in the field ID, where the printing code finds the saved note.
        ID = Cta2.GrabaDoctoAtomico(tCabezas, tPartidas, cn, Trans, False, False)
        If Len(Direccion) > 0 Then
            cnn.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, cn, Trans)
        End If
        ' The payment row is linked to the new note through ID.
        Cta2.GrabaIngresoAtomico(dtFPago, DameFechaPOS, cn, Trans, ID, False)
        Cta2 = Nothing

        Trans.Commit()
        cn.Close()
        ' The final result is the note ID, so any nonzero value tells callers the save went
        ' through.
        Grabar = 1
        Grabar = ID

    End Function
    Private Sub txtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub txtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Handles an entered code. It looks the code up in INVENTARIO by CODIGO or CODIGO2. An
    ''' alternate code found in ALTERNOS is replaced by its main code, EQUIVALENCIA is kept in
    ''' Cuantos, and the lookup repeats. For products flagged BOOLLIBRE1 the price dialog opens, and
    ''' an unknown code shows a non-modal message. The box is cleared and refocused at the end.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza

        If txtCodigo.Texto = "" Then Exit Sub
        Dim Valor As Double
        Dim Codigo As String
        Dim CodigoValor As Double

        Dim Cuantos As Double = 1

        Codigo = txtCodigo.Texto
        Valor = 0
        Dim cnn As New clsConexiones.clsConexiones

        Dim t1 As New DataTable, Cmd As New SqlClient.SqlConnection
        cnn.Conexion(Cmd)
        Do
            t1 = cnn.LeerSQL("SELECT DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, TXTLIBRE1  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' OR CODIGO2='" & Replace(Codigo, "'", "''") & "'", Cmd)
            If t1.Rows.Count > 0 Then
                Cmd.Close()

                ' Products not flagged BOOLLIBRE1 leave the loop here.
                If t1.Rows(0).Item("BOOLLIBRE1") = False Then

                    Exit Do
                End If
                Dim oForm As New frmPreciosUniversal
                oForm.Precio1 = t1.Rows(0).Item("PRECIO1")
                oForm.Precio2 = t1.Rows(0).Item("PRECIO2")
                oForm.Precio3 = t1.Rows(0).Item("PRECIO3")
                oForm.Precio4 = t1.Rows(0).Item("PRECIO4")
                oForm.Precio5 = t1.Rows(0).Item("PRECIO5")
                oForm.Codigo = Codigo
                oForm.Descripcion = t1.Rows(0).Item("DESCRIPCION")
                oForm.SePesa = True
                oForm.Imagen = t1.Rows(0).Item("TXTLIBRE1")
                oForm.ShowDialog()
                If oForm.Ok = True Then
                End If
                Exit Do
            End If
            t1 = cnn.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", Cmd)
            If t1.Rows.Count > 0 Then
                Codigo = t1.Rows(0).Item(0)
                CodigoValor = t1.Rows(0).Item(1)
                Cuantos = CodigoValor
                Continue Do
            End If
            Cmd.Close()
            FMensajeRetiro = New frmMensaje
            FMensajeRetiro.Mensaje = "No se encontro el código"
            FMensajeRetiro.Show()
            Exit Do
        Loop
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Opens the inventory search with the current text. On Ok its code is put in the box and
    ''' processed as if it had been entered.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim clsAyudas1 As New AyudaInventario.clsAyudaInventario
        clsAyudas1.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Factura
        txtCodigo.ActualizaDato()
        clsAyudas1.Mostrar2018(txtCodigo.Texto, True)
        If clsAyudas1.Ok = True Then

            txtCodigo.Texto = clsAyudas1.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()

        End If
        clsAyudas1 = Nothing
    End Sub
    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself, then focuses the code box.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' The Y cut needs Acceso to allow it and no open sale. After a completed cut, the user is
    ''' asked to sign in again through CambioUsuario.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub
        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim oForma As New frmCorteY2020
        oForma.ShowDialog()
        If oForma.Ok = True Then
            CambioUsuario()
        End If

        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Shows the user-change dialog and returns its Ok. On success the user box is refreshed from
    ''' GlobalUsuario.
    ''' </summary>
    Private Function CambioUsuario() As Boolean
        Dim Fecha As Date = DameFechaPOS()

        Dim oForm As New frmCambioUsuario
        oForm.ShowDialog()
        CambioUsuario = oForm.Ok
        If oForm.Ok = True Then
            txtUsuario.Texto = GlobalUsuario

        End If
        oForm = Nothing
    End Function
    Private Sub txtTotal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Every key is marked handled, so nothing can be typed into the total box.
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

        Dim Extra1 As Integer
        Dim Indice As Integer
        Extra1 = 0
        If Extra1 = -1 Then Exit Sub
        If Extra1 Mod 2 = 1 Then Extra1 -= 1
        Dim indice2 As Integer
        indice2 = Extra1
        Extra1 = Extra1 \ 2

        Dim oForm As New frmEditar
        oForm.Descripcion = Partidas(Extra1).Descripcion
        oForm.Cantidad = Partidas(Extra1).Cantidad
        oForm.ShowDialog()
        If oForm.Ok = True Then
            Total -= Partidas(Extra1).Cantidad * Partidas(Extra1).Precio
            txtTotal.Text = Format(Total, "#,##0.00") : txtTotal.Tag = Total

            ContPart -= 1
            For Indice = Extra1 To ContPart - 1
                Partidas(Indice) = Partidas(Indice + 1)
            Next
        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Example: from Pagina 2 it goes to 1 and draws slots 43 to 84. Reaching page 0 disables
    ''' btnAnt, and btnSig is enabled because a later page exists.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        ' Earlier pages are always full, so 42 buttons are drawn without checking Indice. Layout
        ' restarts at the left margin Inc.
        Pagina -= 1
        Dim Contador As Integer
        Contador = (42 * Pagina) + 1
        intLeft = Inc
        LiberaPanel(PanelTodos)
        Do While Contador <= (42 * Pagina) + 42
            BotonProductos(Contador)
            Contador += 1
        Loop
        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves to the next page and draws its slots up to Indice - 1. Example with 100 products
    ''' (Indice 101): page 1 draws 43-84, and 85 &lt; 101 keeps btnSig on; page 2 draws 85-100,
    ''' stops at 101 and disables btnSig.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        LiberaPanel(PanelTodos)
        Dim Contador As Integer
        Contador = (42 * Pagina) + 1
        Do While Contador <= (42 * Pagina) + 42 And Contador < Indice
            BotonProductos(Contador)
            Contador += 1
        Loop
        If Contador < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    ''' <summary>
    ''' Draws one text item of the printed note. Right alignment places the text in an 80-wide box
    ''' that starts at X, so amounts end at X + 80; other alignments draw from the point X, Y. The
    ''' font and format are disposed on each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)

        Dim Fuente As New Font("Arial", Tamaño)
        Dim Alinear As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            Alinear.Alignment = StringAlignment.Far
            Alinear.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), Alinear)
        Else
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If
        Fuente.Dispose() : Alinear.Dispose()
    End Sub
    Private Sub PrintSysalor_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage


        Dim oFont2 As New Font("Arial", 12)
        Dim Texto As String
        Dim Codigo As String, Desc As String, Precio As Double, Importe As Double, Cant As Double, Tara As Double, PrecioA As Double, Peso As Double
        Dim IDAnt As Long
        Dim t As Integer
        Dim ComiVPos As Double = e.MarginBounds.Top
        Dim ComiVAnt As Double
        Dim i1 As Integer
        Dim Cnn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim t1 As New DataTable
        Dim Cuantos As Integer, Total As Double
        ComiVAnt = 0
        Dim ComiV As Double = 12
        Dim SEBA As Integer
        SEBA = 50

        ComiV = 150

        Dim t2 As New DataTable
        Cnn.Conexion(cn)
        ' Header row of the note, whose TOTAL is printed at the end.
        Dim sSQL As String = "SELECT  * FROM   CABEZAS WHERE ID=" & ID
        t1 = Cnn.LeerSQL(sSQL, cn)
        Total = t1.Rows(0).Item("TOTAL")

        sSQL = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"

        t2 = Cnn.LeerSQL(sSQL, cn)
        cn.Close()

        Dim wh As Integer = 25
        Dim BM As Bitmap = clsCodigo.Codigo128(ID, False, wh)
        ImprimeTexto(Format(t1.Rows(0).Item("FECHA"), "dd/MMM/yy"), 400, 55, sAlineacion.Izquierda, e)

        Dim ImporteT1 As Double
        ImprimeTexto(t1.Rows(0).Item("OBSERVACIONES"), 250, 180, sAlineacion.Izquierda, e)


        ComiV = 270

        Dim CCiclos As Integer = 0

        For Each Dr As DataRow In t2.Rows

            ' Records the last printed line for the next page's query.
            IDDetalle = Dr.Item("ID")

            Cant = Dr.Item("CANTIDAD")

            Desc = Trim(Dr.Item("DESCRIPCION"))

            PrecioA = Dr.Item("PRECIO_LISTA")
            Importe = Dr.Item("TOTAL")

            ImprimeTexto(Format(Cant, "#,##0.00"), 130, ComiV, sAlineacion.Derecha, e)

            ImprimeTexto(Desc, 230, ComiV, sAlineacion.Izquierda, e)
            ImprimeTexto(Format(PrecioA, "#,##0.00"), 450, ComiV, sAlineacion.Derecha, e)
            ImprimeTexto(Format(Importe, "#,##0.00"), 550, ComiV, sAlineacion.Derecha, e)


            ComiV = ComiV + 20

            CCiclos = CCiclos + 1
            ' A page holds 22 lines.
            If CCiclos = 22 Then
                CCiclos = 0

                e.HasMorePages = True
                Exit Sub
            End If
        Next

        ImprimeTexto(Format(Total, "#,##0.00"), 530, 750, sAlineacion.Derecha, e)


    End Sub

    ''' <summary>
    ''' A flag in Conf.ini chooses which of two forms is shown.
    ''' </summary>
    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FELIPEMAYOREO", False) = True Then
            Dim obj1 As New frmCreditos
            obj1.ShowDialog()
        Else
            Dim oForm As New frmConsultasPedidos2()

            oForm.ShowDialog()
        End If
    End Sub

    Private Sub lblCuantos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Edits the item behind the tapped row. Both rows of a pair map to the same slot: row 5
    ''' becomes 4 and then slot 2, with indice2 = 4 being the description row. The dialog can remove
    ''' the item or change its quantity and price, and in both cases the total is rebuilt from
    ''' Partidas.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick


        If grid.CurrentRow.Index < 0 Then Exit Sub

        Dim Extra1 As Integer
        Dim Indice As Integer

        Extra1 = grid.CurrentRow.Index

        If Extra1 = -1 Then Exit Sub

        If Extra1 Mod 2 = 1 Then Extra1 -= 1

        Dim indice2 As Integer

        indice2 = Extra1
        Extra1 = Extra1 \ 2


        Dim oForm As New frmEditar
        oForm.Descripcion = Partidas(Extra1).Descripcion
        oForm.Cantidad = Partidas(Extra1).Cantidad
        oForm.Codigo = Partidas(Extra1).Codigo
        oForm.Precio = Partidas(Extra1).Precio
        oForm.ShowDialog()
        If oForm.Quitar = True Then


            ' Removal shifts later slots down and sets each Renglon to its new red row, 2 x slot +
            ' 1. The freed last slot is zeroed so it adds nothing to totals and Grabar stops at
            ' it.
            ContPart -= 1
            For Indice = Extra1 To ContPart - 1
                Partidas(Indice) = Partidas(Indice + 1)
                Partidas(Indice).Renglon = 2 * Indice + 1
            Next
            Partidas(ContPart).Cantidad = 0 : Partidas(ContPart).Precio = 0 : Partidas(ContPart).Codigo = ""
            ' Removing at indice2 twice drops the description row and then the red row, which has
            ' moved up into the same index.
            grid.Rows.RemoveAt(indice2)
            grid.Rows.RemoveAt(indice2)
            Total = 0

            ' This sum includes the zeroed slot at ContPart, which adds 0.
            For Indice = 0 To ContPart
                Total = Total + Partidas(Indice).Cantidad * Partidas(Indice).Precio
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            lblCuantos.Text = grid.Rows.Count / 2

        ElseIf oForm.Ok = True Then
            ' Only the red row is rewritten; the description row stays as it was.
            Partidas(Extra1).Cantidad = oForm.Cantidad
            Partidas(Extra1).Precio = oForm.Precio


            grid.Item(0, indice2 + 1).Value = Partidas(Extra1).Cantidad & " x " & Format(Partidas(Extra1).Precio, "#,##.00") & " = " & Format(Partidas(Extra1).Cantidad * Partidas(Extra1).Precio, "#,##0.00")



            Total = 0
            For Indice = 0 To ContPart - 1
                Total = Total + Partidas(Indice).Cantidad * Partidas(Indice).Precio
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total

        End If


        txtCodigo.Enfoca()
    End Sub

    Private Sub btnMovs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovs.Click
        Dim oForm As New frmIngresosEgresos
        oForm.ShowDialog()
    End Sub

    Private Sub btnRecepcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecepcion.Click
        Dim oFrm As New frmRapida
        oFrm.Show()
    End Sub

    ''' <summary>
    ''' Same checks as btnCorte_Click, without the user change afterwards.
    ''' </summary>
    Private Sub btnCorteY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorteY.Click
        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub
        If Total > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim oForma As New frmCorteY2020
        oForma.ShowDialog()

        txtCodigo.Enfoca()
    End Sub
    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        If Acceso.Acceso(655, False, "") = True Then


            Dim oFormConsulta As New frmConsultas2
            oFormConsulta.Show()
        End If


    End Sub

    ''' <summary>
    ''' Opens new-product entry through clsInventario.
    ''' </summary>
    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaInventario.Click
        Dim Ordenes As New clsInventario.clsInventario()
        Ordenes.NuevoCodigoTouch(True)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same charge flow as btnCobrar_Click: payment dialog, single payment row, Grabar, printing by
    ''' payment type, then folio advance and reset.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Val(txtTotal.Tag) = 0 Then
            Exit Sub
        End If

        Dim oForm As New frmPagoSysalor
        oForm.Total = Val(txtTotal.Tag)
        oForm.ShowDialog()
        If oForm.Ok = False Then
            txtCodigo.Enfoca()
            Exit Sub
        End If

        Dim TotalNota As Double = Val(txtTotal.Tag)
        Dim Imprimir As Boolean = oForm.Imprimir

        TotalVenta = TotalNota : Pago = oForm.Pago : Cambio = oForm.Cambio : Referencia = oForm.Direccion : lblCambio.Text = Format(Cambio, "#,##.00") : lblPago.Text = Format(Pago, "#,##0.00")
        Me.Cursor = Cursors.WaitCursor
        Dim dtFPago As New DataTable("INGRESOS")
        dtFPago.Columns.Add("TIPO")
        dtFPago.Columns.Add("CONCEPTO")
        dtFPago.Columns.Add("REFERENCIA")
        Dim Col As DataColumn = New DataColumn("CANTIDAD")
        Col.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(Col)

        Dim Col1 As DataColumn = New DataColumn("IMPORTE")
        Col1.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(Col1)

        dtFPago.Columns.Add("STATUS")
        Dim drFPago As DataRow = dtFPago.NewRow
        drFPago.Item("TIPO") = "I"
        drFPago.Item("REFERENCIA") = txtFolio.Texto

        If oForm.Grande = True Then

            drFPago.Item("CONCEPTO") = "CREDITO"
        Else
            drFPago.Item("CONCEPTO") = "EFECT"
        End If
        drFPago.Item("CANTIDAD") = TotalNota
        drFPago.Item("IMPORTE") = TotalNota
        drFPago.Item("STATUS") = "A"
        dtFPago.Rows.Add(drFPago)
        ' A failed save stops here and leaves the note open.
        If Grabar(dtFPago, oForm.Grande, Referencia) = 0 Then Me.Cursor = Cursors.Default : Exit Sub

        ' Credit sales print two copies of the PrintSysalor layout. Cash sales print through
        ' clsTermica only when the dialog asked for it and IMPRIME2020 is set.
        If oForm.Grande = True Then
            Referencia = oForm.Referencia
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()

        Else
            If Imprimir = True Then
                Dim Imprimir2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
                If Imprimir2020 = True Then
                    Dim Cli As New clsTermica80.clsTermica
                    Cli.Imprime(ID, False, False)

                End If

            End If
        End If

        ' The folio is saved before it is reloaded, so the next note gets folio + 1.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        ReDim Partidas(0)
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
        Total = 0 : txtTotal.Tag = 0 : txtTotal.Text = "0.00" : Referencia = ""
        Me.Cursor = Cursors.Default
        Exit Sub
    End Sub

    Private Sub panelTop_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelTop.Paint

    End Sub

    ''' <summary>
    ''' The theme is reloaded only after the settings dialog is accepted.
    ''' </summary>
    Private Sub picTema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTema.Click
        Dim [oF] As New frmConfiguraPOS
        [oF].ShowDialog()
        If [oF].Ok = True Then CargaTema()
    End Sub
    ''' <summary>
    ''' Applies Tema.ini: the top panel background from IMAGENTOP, the panel, user label and total
    ''' colours, and the alternating grid row colour. Nothing changes when the file is missing.
    ''' </summary>
    Private Sub CargaTema()
        If System.IO.File.Exists(AppPath() & "\Tema.ini") = False Then Exit Sub
        Dim Archivo As String = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "IMAGEN", "")
        Archivo = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "IMAGENTOP", "")
        If Len(Archivo) > 0 Then
            If System.IO.File.Exists(Archivo) = True Then
                ' The old background is disposed only after the new one is in place.
                Dim Anterior As Image = Me.panelTop.BackgroundImage
                Me.panelTop.BackgroundImage = Image.FromFile(Archivo)
                If Anterior IsNot Nothing Then Anterior.Dispose()
            End If
        End If
        Dim ColorTema As Long = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORP", 0)
        Me.Panel1.BackColor = Color.FromArgb(ColorTema)
        ColorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORTEXTO", &HFF000000)
        Me.lblUsuario.ForeColor = Color.FromArgb(ColorTema)
        ColorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORTOTAL", &HFF000000)
        Me.txtTotal.ForeColor = Color.FromArgb(ColorTema)

        ' Rows alternate between white and COLORGRID, so each item's description row and red row
        ' get different backgrounds.
        grid.RowsDefaultCellStyle.BackColor = System.Drawing.Color.White
        ColorTema = ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORGRID", &HFFF0F8FF)
        Me.grid.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(ColorTema)
    End Sub

End Class

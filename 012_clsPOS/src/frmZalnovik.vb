' Runs a touch-screen sales screen. Product lines from LINEAS become a row of buttons, and the
' chosen line's INVENTARIO items become pages of up to 42 product buttons with price labels. A
' keypad dialog turns a product click into a ticket entry, which Mete adds to both the grid and
' the Partidas array. On continue, Grabar writes the header, the item rows, optional inventory
' outputs and a cash income row in one SQL transaction, and keeps the new ID for PrintPage. The
' sale is then printed, the folio number in Folios.fol is advanced and the ticket is cleared.
' Catalogo, Indice, Pagina and the intLeft/intTop layout cursor are shared by the loading, paging
' and button-building methods.
Imports System.Data.SqlClient
Imports clsPOS.modPOS
Imports System.IO
Imports System.Drawing.Printing
Imports clsPOS.clsMensaje
Imports btnGartevik

Public Class frmZalnovik
    ''' <summary>
    ''' Caption and LINEA key of each line button, indexed by row position in parallel with oBoton
    ''' and ImagenLinea.
    ''' </summary>
    Dim strCaption() As String
    Dim strTag() As String
    ''' <summary>
    ''' Holds the index last passed to a button builder; BotonProductos reduces it modulo 42 to a
    ''' slot within the page.
    ''' </summary>
    Dim Cont As Integer = 0
    ''' <summary>
    ''' intTop and intLeft form a layout cursor shared by BotonDinamico and BotonProductos; callers
    ''' reset intLeft to Inc before drawing a product page.
    ''' </summary>
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim txtLinea As String
    Dim Linea As String
    Dim Marca As String

    ''' <summary>
    ''' Zero-based page of product buttons, 42 per page.
    ''' </summary>
    Dim Pagina As Integer = 0

    ''' <summary>
    ''' Written as the header TIPO, as the prefix of REFERENCIA and in every inventory movement.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO"
    ''' <summary>
    ''' Pago and Cambio are copied into the header's PAGO and CAMBIO columns.
    ''' </summary>
    Dim Pago As Double = 0
    Dim Cambio As Double = 0
    ''' <summary>
    ''' Ticket entries; ContPart counts them. Each entry owns two grid rows, so grid row r belongs
    ''' to entry r \ 2.
    ''' </summary>
    Dim Partidas() As sPartidas
    Dim ContPart As Integer
    ''' <summary>
    ''' Products of the selected line, filled up to Indice entries; the arrays are sized Rows.Count
    ''' + 1, so one slot stays empty.
    ''' </summary>
    Dim Catalogo() As sCatalogo
    Dim oBoton() As Button
    Dim oBotonInv() As Button
    Dim lblPrecios() As Label
    Dim ImagenLinea() As String
    Dim ContProv As Integer


    ''' <summary>
    ''' ID of the last document saved by Grabar; PrintPage reads the header and the items by it.
    ''' </summary>
    Dim ID As Long
    ''' <summary>
    ''' Fallback image name that EventoInv passes to the keypad when a product has no image file.
    ''' </summary>
    Dim IconoLinea As String
    ''' <summary>
    ''' Pixel margin and gap used between product buttons.
    ''' </summary>
    Dim Inc As Integer = 6
    ''' <summary>
    ''' Running ticket total, rounded to one decimal after each addition in Mete.
    ''' </summary>
    Dim Total As Double
    ''' <summary>
    ''' First catalogue index not drawn on the first page.
    ''' </summary>
    Dim UltIndice As Integer
    ''' <summary>
    ''' Number of catalogue entries loaded for the current line; the paging code draws only indices
    ''' below it.
    ''' </summary>
    Dim Indice As Integer = 0
    ''' <summary>
    ''' PARTIDAS.ID of the last printed item; PrintPage only queries items with a larger ID, so each
    ''' page continues where the last stopped.
    ''' </summary>
    Dim IDDetalle As Long

    ''' <summary>
    ''' Only Derecha changes how ImprimeTexto draws; any other value draws from the given point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    Private Structure sPartidas
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim UMed As String
    End Structure

    ''' <summary>
    ''' Imagen comes from TXTLIBRE1, SePesa from BOOLLIBRE1 and Preguntar from BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Precio As Double
        Dim Precio2 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure

    ''' <summary>
    ''' Adds one ticket entry: it updates the running total, appends the two grid rows and the
    ''' Partidas slot, and selects the new last row.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double, ByVal UMed As String)
        Beep()
        Total = Total + Cant * Precio
        ' Only the total is rounded: Total 0 plus 2 x 12.37 = 24.74 becomes 24.7, while the red
        ' row still shows 24.74.
        Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total

        ' The description row (black) and the quantity row (red) come in a fixed pair;
        ' grid_CellContentClick depends on this to map a row back to its entry.
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
        grid.Rows.Add()
        ' The "#,##.00" price format shows values below 1 without a leading zero, for example
        ' ".50".
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red

        ' Grows the array to exactly ContPart + 1 entries, so UBound(Partidas) stays ContPart - 1
        ' after the increment.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        Partidas(ContPart).UMed = UMed
        ContPart = ContPart + 1
        ' This local Indice hides the field, so the catalogue count is left untouched.
        Dim Indice As Integer = grid.Rows.Count - 1
        grid.Rows(Indice).Selected = True
        grid.CurrentCell = grid.Rows(Indice).Cells(0)
        Me.Text = "Número de partidas: " & ContPart
    End Sub

    Private Sub frmZalnovik_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Marks the POS as no longer open in the POS section of Conf.ini.
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    ''' <summary>
    ''' Sets up the single-column read-only grid, builds one button per LINEAS row in ORDEN order,
    ''' then loads the first line's products and the current folio.
    ''' </summary>
    Private Sub frmZalnovik_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        txtUsuario.Texto = GlobalUsuario

        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")
            .Columns(0).Width = 200
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
        End With

        Dim rwL As DataRow, dtLinea As DataTable, clsLinea As clsConexiones.clsConexiones, cnLine As SqlConnection
        clsLinea = New clsConexiones.clsConexiones
        dtLinea = New DataTable
        cnLine = New SqlClient.SqlConnection
        clsLinea.Conexion(cnLine)
        dtLinea = clsLinea.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cnLine)
        cnLine.Close()

        Dim intContador As Integer
        Dim intRegistros As Integer
        intRegistros = dtLinea.Rows.Count

        ' ReDim takes an upper bound, so these arrays get Rows.Count + 1 slots; ImagenLinea
        ' instead grows to exactly Rows.Count, and the loops over UBound(ImagenLinea) skip the
        ' spare slot.
        ReDim strCaption(intRegistros)
        ReDim strTag(intRegistros)
        ReDim oBoton(intRegistros)

        Dim strLinea As String, Imagen As String
        ' Reads row 0 before the loop, so LINEAS must hold at least one row or this line fails.
        strLinea = dtLinea(0).Item("LINEA")
        Imagen = dtLinea(0).Item("IMAGEN")
        intContador = 0

        For Each rwL In dtLinea.Rows
            ReDim Preserve ImagenLinea(intContador)
            ImagenLinea(intContador) = rwL.Item("IMAGEN")
            strCaption(intContador) = rwL.Item("DESCRIPCION")
            strTag(intContador) = rwL.Item("LINEA")
            BotonDinamico(intContador)
            intContador = intContador + 1
        Next

        ' CargaVerdura sets oBoton(0)'s image to the plain variant, which marks the first line as
        ' selected.
        CargaVerdura(strLinea, Imagen)
        DameFolio()

    End Sub

    ''' <summary>
    ''' Places line buttons left to right in panelTop at y = 2, advancing 83 px each: indices 0, 1
    ''' and 2 land at x = 0, 83 and 166 on the first load. Each button starts with its "bn" image
    ''' variant.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim Ancho As Integer = 82
        intTop = 2
        oBoton(intIndice) = New Button()
        oBoton(intIndice).Width = Ancho
        oBoton(intIndice).Height = btnMuestra.Height

        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' Backslashes are swapped for the platform's directory separator before loading.
        oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\" + ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        ' Every line button shares Evento, which tells them apart by Tag.
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft = intLeft + (Ancho + 1)
    End Sub

    ''' <summary>
    ''' Restores the "bn" image on every line button and disposes each replaced Image, releasing the
    ''' file that Image.FromFile keeps open.
    ''' </summary>
    Private Sub TodosBN()
        For I = 0 To UBound(ImagenLinea)
            Dim Anterior As Image = oBoton(I).Image
            oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\" + ImagenLinea(I) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            If Anterior IsNot Nothing Then Anterior.Dispose()
        Next
    End Sub

    Private Sub LiberaPanel()
        ' Walks backwards because disposing a control removes it from its parent's collection and
        ' shifts the later indices.
        For I As Integer = PanelTodos.Controls.Count - 1 To 0 Step -1
            Dim ctl As Control = PanelTodos.Controls(I)
            Dim img As Image = Nothing
            If TypeOf ctl Is ButtonBase Then img = CType(ctl, ButtonBase).Image
            ctl.Dispose()
            If img IsNot Nothing Then img.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Used only at load: it loads the line's products that have NUMLIBRE1 &gt; 0, ordered by
    ''' NUMLIBRE1, rebuilds Catalogo and draws the first page. Evento repeats the same steps for
    ''' later selections.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = "1a"
        oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\" + Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))

        grid.Rows.Clear()

        intLeft = Inc

        Dim clsVerdura As clsConexiones.clsConexiones, dtVerdura As New DataTable, cnVerdura As New SqlClient.SqlConnection
        Dim strVerdura As String
        Dim intContador As Integer

        clsVerdura = New clsConexiones.clsConexiones
        cnVerdura = New SqlClient.SqlConnection
        clsVerdura.Conexion(cnVerdura)
        ' Doubling apostrophes keeps the line key inside the SQL string literal.
        strVerdura = "SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" + Replace(Linea, "'", "''") + "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1"
        dtVerdura = clsVerdura.LeerSQL(strVerdura, cnVerdura)
        cnVerdura.Close()
        ReDim oBotonInv(dtVerdura.Rows.Count)
        ReDim lblPrecios(dtVerdura.Rows.Count)
        ReDim Catalogo(dtVerdura.Rows.Count)

        ' Disposes the old buttons and their images before the arrays are refilled from scratch.
        LiberaPanel()
        PanelTodos.Controls.Clear()
        Indice = 0

        For Each rwInv In dtVerdura.Rows
            Catalogo(Indice).Codigo = rwInv("CODIGO")
            Catalogo(Indice).Precio = rwInv("PRECIO1")
            Catalogo(Indice).Precio2 = rwInv("PRECIO2")
            Catalogo(Indice).Imagen = rwInv("TXTLIBRE1")
            Catalogo(Indice).Descripción = rwInv("DESCRIPCION")
            Catalogo(Indice).SePesa = rwInv("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = rwInv("BOOLLIBRE2")
            Indice = Indice + 1
        Next

        ' Draws at most 42 buttons. The loop leaves intContador at 42, so with 50 products Indice
        ' is 50, 42 < 50 holds, and btnSig is enabled with UltIndice = 42.
        For intContador = 0 To 41
            If intContador < Indice Then BotonProductos(intContador)
        Next

        If intContador < Indice Then
            Pagina = 0
            UltIndice = intContador
            btnSig.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Handles a line button click: it resets every line icon, shows the clicked line's plain
    ''' image, reloads that line's products and redraws page 0. The paging buttons stay disabled
    ''' unless more than 42 products exist.
    ''' </summary>
    Private Sub Evento(sender As Object, e As System.EventArgs)
        Dim Titulo As String
        Dim Imagen As String

        ' sender is Object, so .text and .tag are resolved late-bound at run time.
        Titulo = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = Titulo
        Linea = sender.tag

        ' Only the first button whose tag matches the line gets the highlighted image.
        For I = 0 To UBound(ImagenLinea)
            If Linea = strTag(I) Then Imagen = ImagenLinea(I) : oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\" + Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar)) : Exit For
        Next

        intLeft = Inc

        Dim clsVerdura As clsConexiones.clsConexiones, dtVerdura As New DataTable, cnVerdura As New SqlClient.SqlConnection
        Dim strVerdura As String
        Dim intContador As Integer

        clsVerdura = New clsConexiones.clsConexiones
        cnVerdura = New SqlClient.SqlConnection
        clsVerdura.Conexion(cnVerdura)
        strVerdura = "SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" + Replace(Linea, "'", "''") + "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1"
        dtVerdura = clsVerdura.LeerSQL(strVerdura, cnVerdura)
        cnVerdura.Close()
        ReDim oBotonInv(dtVerdura.Rows.Count)
        ReDim lblPrecios(dtVerdura.Rows.Count)
        ReDim Catalogo(dtVerdura.Rows.Count)

        LiberaPanel()
        PanelTodos.Controls.Clear()

        Indice = 0
        Pagina = 0
        For Each rwInv In dtVerdura.Rows
            Catalogo(Indice).Codigo = rwInv("CODIGO")
            Catalogo(Indice).Precio = rwInv("PRECIO1")
            Catalogo(Indice).Precio2 = rwInv("PRECIO2")
            Catalogo(Indice).Imagen = rwInv("TXTLIBRE1")
            Catalogo(Indice).Descripción = rwInv("DESCRIPCION")
            Catalogo(Indice).SePesa = rwInv("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = rwInv("BOOLLIBRE2")
            Indice = Indice + 1
        Next

        ' Pagina was just reset to 0, so this bound is 41, the same first page CargaVerdura draws.
        For intContador = 0 To 41 * Pagina + 41
            If intContador < Indice Then BotonProductos(intContador)
        Next

        If intContador < Indice Then
            Pagina = 0
            UltIndice = intContador
            btnSig.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Lays out the product at intIndice on a 6-column, 7-row page. Slots 0 to 5 use the top row;
    ''' slots 6, 12, ... 36 drop 82 px and restart at x = Inc; other slots carry intLeft from the
    ''' previous call. For example, index 49 is slot 7, the second column of the second row. It must
    ''' therefore be called in ascending order after intLeft is reset.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice

        Dim File As String

        Cont = Cont Mod 42

        If Cont <= 5 Then
            intTop = 0 + Inc
        ElseIf Cont = 6 Or Cont = 12 Or Cont = 18 Or Cont = 24 Or Cont = 30 Or Cont = 36 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If

        Dim Blanco As Boolean = False
        ' Dir returns an empty string for a missing file, so missing or unset images fall back to
        ' none.png with a gray background.
        If Catalogo(intIndice).Imagen <> "" Then
            File = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(File) = "" Then
                File = AppPath() & "\Imagen\none.png"
                Blanco = True
            End If
        Else
            File = AppPath() & "\Imagen\none.png"
            Blanco = True
        End If

        oBotonInv(intIndice) = New Button()
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' The Tag holds the index into Catalogo that EventoInv reads back with Val.
        oBotonInv(intIndice).Tag = intIndice
        oBotonInv(intIndice).Image = Image.FromFile(File.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        If Blanco = True Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        Else
            ' Products whose description ends in "KG" get a different background, but only when
            ' they have their own image.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            End If
        End If


        lblPrecios(intIndice) = New Label()
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' Places the price label 60 px below the button's top, inside the 82 px row pitch.
        lblPrecios(intIndice).Location = New Point(intLeft, (intTop + 90) - 30)
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = lblPrecio.Font
        lblPrecios(intIndice).Visible = True

        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral

        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv
        intLeft = intLeft + btnMuestra.Width + Inc

    End Sub

    ''' <summary>
    ''' Assigns a product image. The chosen file's name without its last four characters (".png"),
    ''' so "tomate.png" becomes "tomate", is stored in TXTLIBRE1 for the given CODIGO. The new image
    ''' appears once the line's buttons are rebuilt.
    ''' </summary>
    Private Sub BuscaInve(ByVal Codigo As String)

        Dim ofd As OpenFileDialog
        Dim strDrive As String

        ofd = New OpenFileDialog()
        ofd.Filter = "Archivo de imágen (*.png)|*.png"
        ofd.Multiselect = False
        ' With CheckFileExists off, a name for a file that does not yet exist is accepted.
        ofd.CheckFileExists = False
        ofd.Title = "Selección del archivo"
        strDrive = AppPath() + "\Imagen"

        ofd.InitialDirectory = strDrive
        ofd.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is written.
        If ofd.FileName <> "" Then
            Dim NombreDeArchivo As String = ofd.FileName
            NombreDeArchivo = Path.GetFileName(NombreDeArchivo)
            NombreDeArchivo = Mid(NombreDeArchivo, 1, Len(NombreDeArchivo) - 4)

            Dim clsInvProv As clsConexiones.clsConexiones, cnInvProv As New SqlClient.SqlConnection
            clsInvProv = New clsConexiones.clsConexiones
            cnInvProv = New SqlClient.SqlConnection
            clsInvProv.Conexion(cnInvProv)
            clsInvProv.EjecutaSQL("UPDATE INVENTARIO SET TXTLIBRE1='" & Replace(NombreDeArchivo, "'", "''") & "' WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnInvProv)
            cnInvProv.Close()
        End If

    End Sub

    ''' <summary>
    ''' Reads CONFTOUCH on each click. When it is set, clicking a product assigns its image;
    ''' otherwise the keypad dialog opens, and its result is added through Mete only when the dialog
    ''' reports Ok.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim File As String
        Dim SePesa As Boolean
        Dim Costo As Double
        Dim EsConfTouch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONFTOUCH", False)
        If EsConfTouch = True Then
            BuscaInve(Catalogo(Val(sender.tag)).Codigo)
        Else
            SePesa = False
            If Catalogo(Val(sender.tag)).SePesa = True Then SePesa = True
            Costo = 0
            Dim Conf As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)

            ' The keypad falls back to the line's icon image rather than none.png.
            If Catalogo(Val(sender.tag)).Imagen <> "" Then
                File = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
                If Dir(File) = "" Then
                    File = AppPath() & "\Imagen\" & IconoLinea & ".png"
                End If
            Else
                File = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If

            Dim frm As New frmTecladoZalnovik
            frm.Precio1 = Catalogo(Val(sender.tag)).Precio
            frm.Precio2 = Catalogo(Val(sender.tag)).Precio2
            frm.Codigo = Catalogo(Val(sender.tag)).Codigo
            frm.Descripcion = Catalogo(Val(sender.tag)).Descripción
            frm.Imagen = File
            frm.ShowDialog()
            If frm.Ok = True Then
                ' Quantity, price and unit all come from the dialog, so the price may differ from
                ' the catalogue price.
                Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, frm.ValorNuero, frm.Precio, frm.UMedida)
            End If

            frm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Finishes the sale. It needs at least one grid row and a reference, pays the whole total in
    ''' cash, saves, prints, advances the folio and clears the ticket.
    ''' </summary>
    Private Sub btnContinuar_Click(sender As System.Object, e As System.EventArgs) Handles btnContinuar.Click

        If grid.Rows.Count = 0 Then Exit Sub
        If Len(txtRerencia.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la referencia", "", True, False, True)
            txtRerencia.Enfoca()
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Strips thousands separators from the shown total before Val, so "1,234.50" gives 1234.5.
        Dim Saldo As Double = Val(Replace(txtTotal.Text, ",", ""))

        Dim dtFPago As New DataTable("INGRESOS")


        dtFPago.Columns.Add("TIPO")
        dtFPago.Columns.Add("CONCEPTO")
        dtFPago.Columns.Add("REFERENCIA")
        Dim dtQty As New DataColumn("CANTIDAD")
        dtQty.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(dtQty)
        Dim dtValor As New DataColumn("IMPORTE")
        dtValor.DataType = System.Type.GetType("System.Double")
        dtFPago.Columns.Add(dtValor)
        dtFPago.Columns.Add("STATUS")

        Dim ren As DataRow = dtFPago.NewRow
        ren("TIPO") = "I"
        ren("REFERENCIA") = txtFolio.Texto
        ren("CONCEPTO") = "EFECT"
        ren("CANTIDAD") = Saldo

        ren("IMPORTE") = Saldo
        ren("STATUS") = "A"
        dtFPago.Rows.Add(ren)

        ' Grabar returns 0 only when the connection fails, and in that case nothing is printed or
        ' advanced.
        If Grabar(dtFPago) = 0 Then Me.Cursor = Cursors.Default : Exit Sub

        ' Printing must follow Grabar because PrintPage reads the saved document through the ID
        ' that Grabar set.
        Imprimir()

        ' Increments the folio still shown in txtFolio; DameFolio then displays the new value.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        Total = 0
        txtTotal.Tag = 0
        txtTotal.Text = "0.00"
        txtRerencia.Texto = ""
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Leaves Partidas with one blank slot and ContPart at 0; the next Mete overwrites that slot.
    ''' </summary>
    Public Sub NuevaNota()
        Me.Cursor = Cursors.WaitCursor
        grid.Rows.Clear()

        ContPart = 0
        ReDim Partidas(0)
        txtTotal.Text = "0"
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DameFolio()
        Dim File As String = AppPath() & "\Folios.fol"
        ' Folios.fol is read as an INI file; a missing value starts the folio at "1".
        txtFolio.Texto = ObtenerDatosIni(File, "DATOS", "FOLIO", "1")

    End Sub

    Private Sub GrabaFolio()
        Dim File As String = AppPath() & "\Folios.fol"
        ' For example, folio "17" is stored back as 18.
        EscribirDatosIni(File, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub

    Private Sub Imprimir()
        ' Resetting the printed-item marker makes the first page start from the sale's first item.
        IDDetalle = 0
        PrintNordavio.Print()
    End Sub

    ''' <summary>
    ''' Writes the sale inside one transaction named COMPRA: optional inventory outputs, the header,
    ''' the item rows with their costs, and the income rows tied to the new document ID. Returns
    ''' that ID, or 0 if the connection cannot be opened.
    ''' </summary>
    Private Function Grabar(dtFPago As DataTable) As Long

        Dim ok As Boolean
        Dim clsC As clsConexiones.clsConexiones, cn As SqlConnection, Trans As SqlTransaction

        Grabar = 0

        Dim Pagado As Double = 0

        clsC = New clsConexiones.clsConexiones
        cn = New SqlClient.SqlConnection
        ok = clsC.Conexion(cn)
        If ok = False Then Exit Function
        Trans = cn.BeginTransaction("COMPRA")

        Dim clsMinv As clsMinv.clsMinv, Clave As String, Cantidad As Double, Descripcion As String
        Dim Precio As Double
        Dim CostoUnitario As Double = 0 : Dim Referencia As String = ""
        ' Inventory movements are posted only when GloCadaVenta is set, in the same connection and
        ' transaction.
        If GloCadaVenta = True Then

            clsMinv = New clsMinv.clsMinv
            clsMinv.Inicializa(False, True)
            clsMinv.CostoPromedio = False
            clsMinv.UltimoCosto = False
            Dim intIndice As Integer
            For intIndice = 0 To UBound(Partidas)
                Clave = Partidas(intIndice).Codigo
                Descripcion = Clave
                Precio = Partidas(intIndice).Precio
                Cantidad = Partidas(intIndice).Cantidad
                ' Sums price times quantity, so the value later stored in TOTALANTESDESC is the
                ' sale amount; it stays 0 when GloCadaVenta is off.
                CostoUnitario = CostoUnitario + (Partidas(intIndice).Precio * Cantidad)
                clsMinv.AddPartida("V", Clave, Cantidad, 0, Precio, DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
            Next
            clsMinv.SalidaAtomica(DameFechaPOS, txtFolio.Texto, cn, Trans, False, False, True)
        End If
        Dim clsCT As clsCrearTablas.clsCrearTablas, dtCabeza As DataTable
        Dim rwCabeza As DataRow
        clsCT = New clsCrearTablas.clsCrearTablas
        dtCabeza = clsCT.Cabeza

        rwCabeza = dtCabeza.NewRow
        rwCabeza.Item("TIPO") = NotaActual
        rwCabeza.Item("FECHA") = DameFechaPOS()
        rwCabeza.Item("FOLIO") = txtFolio.Texto
        rwCabeza.Item("HORA") = TimeOfDay
        rwCabeza.Item("USUARIO") = txtUsuario.Texto
        rwCabeza.Item("CLIENTE") = "MOSTR"
        rwCabeza.Item("CAJA") = GlobalCaja
        rwCabeza.Item("STATUS") = "A"
        rwCabeza.Item("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        rwCabeza.Item("SUBTOTAL_ANTES_DESC") = txtTotal.Text
        rwCabeza.Item("DESCUENTO_PORC") = 0
        rwCabeza.Item("DESCUENTO_MONTO") = 0
        rwCabeza.Item("SUBTOTAL_DESP_DESC") = txtTotal.Text
        rwCabeza.Item("IVA") = 0
        rwCabeza.Item("IEPS") = 0
        rwCabeza.Item("TOTAL") = txtTotal.Text
        rwCabeza.Item("TOTALANTESDESC") = CostoUnitario
        rwCabeza.Item("TOTALPRECIO1") = txtTotal.Text
        rwCabeza.Item("PAGO") = Pago
        rwCabeza.Item("CAMBIO") = Cambio
        rwCabeza.Item("FORMA_PAGO") = "CONT"
        rwCabeza.Item("OBSERVACIONES") = txtRerencia.Texto
        dtCabeza.Rows.Add(rwCabeza)

        Dim dtPartidas As New DataTable, rwD As DataRow

        dtPartidas = clsCT.Partidas(False, True)
        Dim ImporteDesc As Double = 0
        Dim Cant As Double
        Dim Producto As String
        Dim Iva As Double = 0
        Dim Ieps As Double = 0
        Dim DescMonto As Double = 0
        Dim DescuProc As Double = 0
        Dim DescMtoProd As Double = 0

        For intIndice = 0 To UBound(Partidas)
            Cant = Partidas(intIndice).Cantidad
            Producto = Partidas(intIndice).Descripcion
            Clave = Partidas(intIndice).Codigo
            Descripcion = Clave
            Dim UMed As String = Partidas(intIndice).UMed

            ' Stops at the first entry with zero quantity or an empty description, such as the
            ' blank slot NuevaNota leaves.
            If Cant = 0 Or Producto = "" Then Exit For

            rwD = dtPartidas.NewRow
            rwD.Item("TIPO_PROCTO") = "I"
            ' Item numbers are 1-based.
            rwD.Item("NUM_PARTIDA") = intIndice + 1
            rwD.Item("CODIGO") = Clave
            rwD.Item("DESCRIPCION") = Producto
            rwD.Item("PRECIO_LISTA") = Partidas(intIndice).Precio
            rwD.Item("PRECIO_SIVA") = Partidas(intIndice).Precio
            rwD.Item("CANTIDAD") = Cant
            rwD.Item("SUBTOTAL_ANTES_DESC") = Partidas(intIndice).Precio * Cant
            rwD.Item("DESCUENTO_UNI") = DescMonto
            rwD.Item("IVA_PORC") = Iva
            rwD.Item("IEPS_PORC") = Ieps
            rwD.Item("DESCUENTO_PORC") = DescuProc
            rwD.Item("UMEDIDA") = UMed
            rwD.Item("PRECIO_CON_DESC") = Partidas(intIndice).Precio
            rwD.Item("DESCUENTO") = DescMtoProd
            rwD.Item("SUBTOTAL_DESP_DESC") = Partidas(intIndice).Precio * Cant
            rwD.Item("IVA") = 0
            rwD.Item("IEPS") = 0
            rwD.Item("TOTAL") = Partidas(intIndice).Precio * Cant
            rwD.Item("PRECIO1") = Partidas(intIndice).Precio

            ' Each item's cost is read through the open transaction.
            Dim clsCosto As Double = clsC.DameCosto(Clave, cn, Trans, 0)
            rwD.Item("COSTO") = clsCosto
            rwD.Item("PRECIO_POLITICA") = Partidas(intIndice).Precio
            dtPartidas.Rows.Add(rwD)
        Next

        dtCabeza(0).Item("TOTALPRECIO1") = txtTotal.Text

        Dim clsN As New clsNotas
        Dim IDAnt As Long = ID
        ' Updates the ID field so the following Imprimir call prints this document.
        ID = clsN.GrabaDoctoAtomico(dtCabeza, dtPartidas, cn, Trans, False, False)
        clsN.GrabaIngresoAtomico(dtFPago, DameFechaPOS, cn, Trans, ID, False)

        clsN = Nothing

        Trans.Commit()
        cn.Close()
        Grabar = 1
        ' The final return value is the new ID, which btnContinuar tests against 0.
        Grabar = ID

    End Function

    Private Sub btnSig_Click(sender As System.Object, e As System.EventArgs) Handles btnSig.Click

        Pagina = Pagina + 1
        intLeft = Inc
        LiberaPanel()
        PanelTodos.Controls.Clear()
        Dim intContador As Integer

        ' For Pagina = 1 this draws catalogue indices 42 to 83.
        For intContador = 42 * Pagina To 42 * Pagina + 41
            If intContador < Indice Then BotonProductos(intContador)
        Next

        ' The loop leaves intContador at 42 * Pagina + 42, for example 84 on page 1, so Next stays
        ' enabled only if more products exist beyond it.
        If intContador < Indice Then btnSig.Enabled = True Else btnSig.Enabled = False

        btnAnt.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws all 42 slots without checking Indice: a page before the current one is always full, so
    ''' every index is below Indice.
    ''' </summary>
    Private Sub btnAnt_Click(sender As System.Object, e As System.EventArgs) Handles btnAnt.Click
        Pagina = Pagina - 1
        Dim intContador As Integer = 42 * Pagina
        intLeft = Inc
        LiberaPanel()
        PanelTodos.Controls.Clear()
        For intContador = intContador To 42 * Pagina + 41
            BotonProductos(intContador)
        Next

        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True

    End Sub

    ''' <summary>
    ''' Maps the clicked row to its entry. Rows 4 and 5 both give entry 2. When the dialog returns
    ''' Ok, the entry and its two grid rows are removed and the total is reduced.
    ''' </summary>
    Private Sub grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Then Exit Sub
        Dim IndicePart As Integer = grid.CurrentRow.Index
        If IndicePart = -1 Then Exit Sub
        ' An odd row is the red quantity row, so stepping back one reaches the entry's description
        ' row.
        If IndicePart Mod 2 = 1 Then IndicePart = IndicePart - 1

        Dim IndiceEnGrid As Integer = IndicePart

        IndicePart = IndicePart \ 2

        Dim frm As New frmEditar
        frm.Descripcion = Partidas(IndicePart).Descripcion
        frm.Cantidad = Partidas(IndicePart).Cantidad

        frm.ShowDialog()
        If frm.Ok = True Then
            Total = Total - Partidas(IndicePart).Cantidad * Partidas(IndicePart).Precio
            ContPart = ContPart - 1
            For I = IndicePart To ContPart - 1
                ' Shifts the later entries down one place to close the gap.
                Partidas(I) = Partidas(I + 1)
            Next
            grid.Rows.RemoveAt(IndiceEnGrid)
            ' After the first removal, the red row slides up into IndiceEnGrid, so the same index
            ' removes it too.
            grid.Rows.RemoveAt(IndiceEnGrid)
            ' Removing the only entry makes ContPart 0, and this leaves an empty array that Mete
            ' can grow again.
            ReDim Preserve Partidas(ContPart - 1)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
        End If

    End Sub

    ''' <summary>
    ''' For Derecha, the text is right- and bottom-aligned in an 80 px wide box starting at X. A
    ''' quantity drawn at X = 150 therefore ends at 230, where the unit column begins.
    ''' </summary>
    Private Sub ImprimeTexto(Texto As String, X As Integer, Y As Integer, Alineación As sAlineacion, e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim fuente As New Font("Arial", Tamaño)
        Dim Formato As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            Formato.Alignment = StringAlignment.Far
            Formato.LineAlignment = StringAlignment.Far

            e.Graphics.DrawString(Texto, fuente, Brushes.Black, New Rectangle(X, Y, 80, fuente.Height), Formato)
        Else
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, X, Y)
        End If
        fuente.Dispose() : Formato.Dispose()
    End Sub

    ''' <summary>
    ''' Prints one page of the saved sale. It reloads the header and the items with ID above
    ''' IDDetalle, draws the date, the ID, a Code 128 barcode and the observations, then draws item
    ''' rows 20 px apart from y = 160. After 30 rows it sets HasMorePages and returns, so the next
    ''' call resumes from the updated IDDetalle. With 45 items, page one shows 30 and page two the
    ''' remaining 15 under a repeated header.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage

        Dim fuente As New Font("Arial", 12)
        Dim Margen As Double = e.MarginBounds.Top
        Dim Cant As Double
        Dim Producto As String
        Dim SubtotalDespuesDescuento As Double
        Dim Total As Double = 0
        Dim Fecha As String
        Dim TamanioPag As Integer
        Dim bmpCodigo As Bitmap

        Dim yPos As Double = 12
        Dim TamanioCodigo As Integer = 100
        yPos = 122 - TamanioCodigo

        Dim clsConexiones1 As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        Dim dtCabeza As New DataTable
        clsConexiones1.Conexion(cn1)
        Dim Consulta As String

        'CABEZA
        Consulta = "SELECT  * FROM   CABEZAS WHERE ID=" & ID
        dtCabeza = clsConexiones1.LeerSQL(Consulta, cn1)

        'PARTIDAS
        Consulta = "SELECT   PARTIDAS.*, INVENTARIO.* FROM " & _
        " PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
                   " WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID >" & IDDetalle & " ORDER BY PARTIDAS.ID"
        Dim dtP As New DataTable
        dtP = clsConexiones1.LeerSQL(Consulta, cn1)
        cn1.Close()
        Fecha = Format(DateTime.Now, "dd/MMM/yy")
        e.Graphics.DrawString(Fecha, fuente, Brushes.Black, 200, 100)
        ImprimeTexto("ID: " & dtCabeza(0).Item("ID"), 540, 40, sAlineacion.Izquierda, e)

        TamanioPag = 25
        bmpCodigo = clsCodigo.Codigo128(CStr(ID), False, TamanioPag)
        ' If no barcode is built, the image already in pbCodigos is drawn.
        If Not IsNothing(bmpCodigo) Then pbCodigos.Image = bmpCodigo
        e.Graphics.DrawImage(pbCodigos.Image, 540, 80)

        ImprimeTexto(dtCabeza(0).Item("OBSERVACIONES"), 200, 120, sAlineacion.Izquierda, e)

        yPos = 160
        Dim Contador As Integer = 0
        Dim Codigo As String
        Dim precio As Double

        'Partidas
        For Each rw As DataRow In dtP.Rows
            ' Recording each printed item's ID is what lets the next page skip it.
            IDDetalle = rw("ID")
            Cant = rw.Item("CANTIDAD")
            Producto = Trim(rw.Item("DESCRIPCION"))
            precio = rw("PRECIO_LISTA")
            SubtotalDespuesDescuento = rw("TOTAL")
            ' Codigo holds the item's unit of measure here, printed between the quantity and the
            ' description.
            Codigo = rw("UMEDIDA")
            ImprimeTexto(Format(Cant, "#,##0.00"), 150, yPos, sAlineacion.Derecha, e)
            ImprimeTexto(Codigo, 230, yPos, sAlineacion.Izquierda, e)
            ImprimeTexto(Producto, 260, yPos, sAlineacion.Izquierda, e)
            ImprimeTexto("_____________", 480, yPos, sAlineacion.Derecha, e)
            yPos = yPos + 20

            Contador = Contador + 1
            If Contador = 30 Then e.HasMorePages = True : ImprimeTexto("Partidas: " & Contador, 400, 760, sAlineacion.Derecha, e) : Contador = 0 : Exit Sub
        Next

        ' On the last page, the count covers only the rows printed on that page.
        ImprimeTexto("Partidas: " & Contador, 400, 760, sAlineacion.Izquierda, e)

    End Sub

    ''' <summary>
    ''' Opens frmCargar without blocking this form.
    ''' </summary>
    Private Sub btnCargar_Click(sender As System.Object, e As System.EventArgs) Handles btnCargar.Click
        Dim frm As New frmCargar
        frm.Show()
    End Sub

    ''' <summary>
    ''' btnMuestra's width and height are the size template for the dynamic buttons; its click does
    ''' nothing.
    ''' </summary>
    Private Sub btnMuestra_Click(sender As System.Object, e As System.EventArgs) Handles btnMuestra.Click

    End Sub

End Class

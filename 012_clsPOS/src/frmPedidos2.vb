' A touch-screen order-entry form. Load reads the LINEAS table and builds one button per line;
' clicking a line fills Catalogo from INVENTARIO and shows its products as pages of 113 buttons.
' Tapping a product or scanning a code opens a quantity dialog, and Mete appends a row to grid.
' btnCobrar saves grid as a PEDIDOS header with DETALLE_PEDIDOS rows and prints it through
' PrintSysalor_PrintPage, which resumes across sheets using IDDetalle, Cuantos and
' ContadorPaginas. btnPedido instead saves the Partidas array through Grabar in one transaction,
' prints, advances the folio and calls NuevaNota.
Imports System.Drawing.Printing
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsCrearTablas.clsCrearTablas
Public Class frmPedidos2
    ''' <summary>
    ''' Index i holds the DESCRIPCION of LINEAS row i. Load sizes it with ReDim to the row count,
    ''' which gives one spare slot past the last row.
    ''' </summary>
    Private strCaption() As String
    ''' <summary>
    ''' Index i holds the LINEA value of row i. Evento matches the clicked button's Tag against it
    ''' to find which top button to recolor.
    ''' </summary>
    Private strTag() As String
    ''' <summary>
    ''' Scratch index shared by BotonDinamico and BotonProductos; inside BotonProductos it ends up
    ''' as the 1–113 position on the current page.
    ''' </summary>
    Private Cont As Integer = 0
    ''' <summary>
    ''' Layout cursor for the next dynamic button. BotonProductos moves it down by 102 px at each
    ''' new row of seven.
    ''' </summary>
    Private intTop As Integer = 0
    ''' <summary>
    ''' Horizontal layout cursor. BotonDinamico leaves it past the last line button, so every
    ''' product-page rebuild resets it to Inc first.
    ''' </summary>
    Private intLeft As Integer = 0
    Private txtLinea As String
    Private Linea As String
    Private Marca As String
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Note type; it is stored as TIPO, prefixes REFERENCIA and the FPP reference, and is the key
    ''' looked up in Ticket.ini.
    ''' </summary>
    Private NotaActual As String = "PUBLICO"
    Private FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based product page; page p shows catalog indices 113*p+1 through 113*p+113.
    ''' </summary>
    Private Pagina As Integer = 0
    ''' <summary>
    ''' DETALLE_PEDIDOS.ID of the last line printed. The print handler fetches only lines with a
    ''' greater ID, so each sheet continues where the previous one stopped.
    ''' </summary>
    Private IDDetalle As Integer
    Private APP As Boolean
    ''' <summary>
    ''' When APP is set and this is above zero, a successful btnPedido save marks this PEDIDOS row
    ''' with STATUS 'P'.
    ''' </summary>
    Private IDPedidoAPP As Long
    ''' <summary>
    ''' When True, the CABEZAS and PARTIDAS rows already stored under ID are deleted before the
    ''' document is written again.
    ''' </summary>
    Private AbiertaCargada As Boolean = False
    ''' <summary>
    ''' Written to CABEZAS.OBSERVACIONES by Grabar when not empty, then cleared once the save
    ''' commits.
    ''' </summary>
    Public Observaciones As String = ""
    Public Direccion As String = ""
    ''' <summary>
    ''' VentaCredito and CreditoCxC choose FORMA_PAGO, PAGO and the client balance update inside
    ''' Grabar.
    ''' </summary>
    Private VentaCredito As Boolean = False
    Private IDP As Long
    Private CreditoCxC As Boolean = False
    Private Fpago As String
    ''' <summary>
    ''' Sale lines read by Grabar from index 0 upward. NuevaNota resets it to a single default
    ''' element.
    ''' </summary>
    Private Partidas() As sPartidas
    ''' <summary>
    ''' One-based product list for the selected line; slot 0 stays unused. A product button's index
    ''' points into this array.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Private oBoton() As Button
    Private oBotonInv() As btnPedidos2.btnPedidos2
    Private lblPrecios() As Label
    Private ImagenLinea() As String
    Private ContProv As Integer
    ''' <summary>
    ''' Holds the PEDIDOS id after btnCobrar or the sale id after Grabar; the print handler and
    ''' Imprimir both read it.
    ''' </summary>
    Private ID As Long
    Private IconoLinea As String
    ''' <summary>
    ''' Margin in pixels used for the first product column and the first product row.
    ''' </summary>
    Private Inc As Integer = 6
    ''' <summary>
    ''' Running order total; btnPedido refuses to save while it is zero.
    ''' </summary>
    Private Total As Double
    Private PP() As String
    Private ContPart As Integer
    ''' <summary>
    ''' Writes False to POS/ABIERTO in Conf.ini each time the form closes.
    ''' </summary>
    Private Sub frmPedidos2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub
    ''' <summary>
    ''' Raised while code adds or removes grid rows and lowered afterwards.
    ''' </summary>
    Private NoMeter As Boolean
    ''' <summary>
    ''' Appends one grid row in the column order set up by Load: description, unit and quantity
    ''' visible, then code and U1–U3 hidden. A repeated code becomes a new row, not a larger
    ''' quantity. The new row is selected and made current, and lblCuantos shows the row count.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal UMed As String, ByVal U1 As String, ByVal U2 As String, ByVal U3 As String)
        Beep()
        NoMeter = True


        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Item(1, grid.Rows.Count - 1).Value = UMed
        grid.Item(2, grid.Rows.Count - 1).Value = Cant
        grid.Item(3, grid.Rows.Count - 1).Value = Codigo
        grid.Item(4, grid.Rows.Count - 1).Value = U1
        grid.Item(5, grid.Rows.Count - 1).Value = U2
        grid.Item(6, grid.Rows.Count - 1).Value = U3

        grid.Rows(grid.Rows.Count - 1).Selected = True
        ' Setting CurrentCell scrolls the grid so the new row is in view.
        grid.CurrentCell = grid.Rows(grid.Rows.Count - 1).Cells(0)
        lblCuantos.Text = grid.Rows.Count
        NoMeter = False
    End Sub
    ''' <summary>
    ''' Applies permissions to buttons, builds the grid columns, reads LINEAS ordered by ORDEN to
    ''' create one top button per line, then loads the first line's products and the current folio.
    ''' </summary>
    Private Sub frmPedidos2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dr As DataRow
        Dim Datos As clsConexiones.clsConexiones
        Dim dt As DataTable
        Dim Conex As SqlClient.SqlConnection
        Dim Linea As String
        Dim Imagen As String
        ' Each button is enabled only when Acceso.Acceso grants the given permission id.
        btnAltaInventario.Enabled = Acceso.Acceso(481) 'ALTA DE PRODUCTOS
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY) 'REALIZAR CORTE Y
        btnRecepcion.Enabled = Acceso.Acceso(668) 'RECEPCION
        txtFecha.Fecha = DameFechaPOS()
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Cells cannot be typed into; quantities change only through Mete and the edit dialog
            ' opened from a row.
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .Columns.Add("DESCRIPCION", "DESCRIPCION") : .Columns(0).Width = 180

            .Columns.Add("UMED", "UMED") : .Columns(1).Width = 50
            .Columns.Add("CANTIDAD", "CANTIDAD") : .Columns(2).Width = 75

            ' Hidden columns carry the code and U1–U3 so btnCobrar and the row-edit dialog can
            ' read them by name.
            .Columns.Add("CODIGO", "CODIGO") : .Columns(3).Visible = False
            .Columns.Add("U1", "U1") : .Columns(4).Visible = False
            .Columns.Add("U2", "U2") : .Columns(5).Visible = False
            .Columns.Add("U3", "U3") : .Columns(6).Visible = False
            'Ocultar enc

            .RowHeadersVisible = False

            'Fuente
            .DefaultCellStyle.Font = New Font("Arial", 12)

            'ALto de rengos
            .RowTemplate.Height = 44
        End With

        txtUsuario.Texto = GlobalUsuario

        Datos = New clsConexiones.clsConexiones
        dt = New DataTable

        Conex = New SqlConnection

        Datos.Conexion(Conex)
        dt = Datos.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", Conex)

        Conex.Close()
        ' With n lines, ReDim gives n+1 slots (0 to n); only 0 to n-1 are filled.
        Dim Lineas As Integer = dt.Rows.Count
        ReDim strCaption(Lineas)
        ReDim strTag(Lineas)
        ReDim oBoton(Lineas)

        ' At least one LINEAS row is needed here, because row 0 is read without a count check.
        Linea = dt(0)("LINEA")
        Imagen = dt(0)("IMAGENSTR")
        Dim Contador As Integer = 0
        For Each dr In dt.Rows
            ReDim Preserve ImagenLinea(Contador)
            ImagenLinea(Contador) = dr("IMAGENSTR")
            strCaption(Contador) = dr("DESCRIPCION")
            strTag(Contador) = dr("LINEA")
            ' BotonDinamico reads strCaption, strTag and ImagenLinea at this index, so they must
            ' be filled before the call.
            Call BotonDinamico(Contador)
            Contador += 1
        Next
        ' Shows the first line's products and gives oBoton(0) its colored image as the starting
        ' selection.
        Call CargaVerdura(Linea, Imagen)
        ' Shows the folio stored in Folios.fol.
        Call DameFolio()
    End Sub
    ''' <summary>
    ''' Builds one top-panel line button at intLeft. Each button is 84 px wide and the next starts
    ''' 82 px further right.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        'Genera los controles dinámicamente
        Cont = intIndice
        Dim intAncho As Integer = 72
        intTop = 2
        oBoton(intIndice) = New System.Windows.Forms.Button()
        oBoton(intIndice).Width = intAncho + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' A line tagged SALIR gets salir.png. Any other line gets its "bn" image only if that file
        ' exists.
        If strTag(intIndice) = "SALIR" Then
            ' Backslashes become the platform's directory separator, so the same path also
            ' resolves where the separator differs.
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter : oBoton(intIndice).BackColor = Color.White
        'Agrega el control al formulario
        Me.panelTop.Controls.Add(oBoton(intIndice))

        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral

        'Establece el manejador del Evento Click
        AddHandler oBoton(intIndice).Click, AddressOf Me.Evento
        intLeft += (intAncho) + 10 'LOCALIZACION EN EL PANEL: ARRIBA
    End Sub
    ''' <summary>
    ''' Puts the "bn" image back on every line button whose file exists. The old image is disposed
    ''' first so repeated clicks do not pile up image resources.
    ''' </summary>
    Private Sub TodosBN()
        Dim c As Integer = 0
        For c = 0 To UBound(ImagenLinea)
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(c) & "bn.png") Then
                If oBoton(c).Image IsNot Nothing Then oBoton(c).Image.Dispose()
                oBoton(c).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(c) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the products of one line into Catalogo and builds the first page of product buttons.
    ''' It also empties the order grid, which Evento does not do.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        Dim Datos As clsConexiones.clsConexiones
        Dim dt As DataTable
        Dim Conex As SqlClient.SqlConnection
        Dim c As Integer
        Dim r As Object
        ' Fallback image name EventoInv uses when a product has no image file.
        IconoLinea = "1a"
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            ' The image without the "bn" suffix marks the selected line; here it is always applied
            ' to the first button.
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        grid.Rows.Clear()

        ' BotonDinamico left intLeft past the last line button, so the product grid restarts at
        ' the margin.
        intLeft = Inc
        Datos = New clsConexiones.clsConexiones
        Conex = New SqlConnection
        Datos.Conexion(Conex)
        dt = New DataTable

        ' Single quotes in the line name are doubled so the value stays inside the SQL string
        ' literal.
        dt = Datos.LeerSQL("SELECT CODIGO, DESCRIPCION, TXTLIBRE2,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", Conex)
        Conex.Close()

        ' Sized to Count, which gives Count+1 slots, so one-based indices 1 to Count fit.
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)
        ' After the loop Indice is one past the last product. For example, 5 products leave Indice
        ' at 6, and the page loops stop at c >= Indice.
        Indice = 1

        ' Drops the previous line's buttons before the new page is drawn.
        PanelTodos.Controls.Clear()
        For Each r In dt.Rows


            Catalogo(Indice).Codigo = r("CODIGO")
            Catalogo(Indice).U1 = r("TXTLIBRE2")
            Catalogo(Indice).U2 = r("TXTLIBRE3")
            Catalogo(Indice).U3 = r("TXTLIBRE4")
            Catalogo(Indice).Imagen = r("TXTLIBRE1")
            Catalogo(Indice).Descripción = r("DESCRIPCION")

            Catalogo(Indice).SePesa = r("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = r("BOOLLIBRE2")
            Indice += 1
        Next
        ' The first page built here takes at most 113 products. If the loop runs to the end, c is
        ' left at 114, and c < Indice then means more products remain for btnSig.
        For c = 1 To 113 ' Total de la pagina

            If c >= Indice Then
                Exit For
            Else
                Call BotonProductos(c)
            End If
        Next

        If c < Indice Then
            Pagina = 0
            UltIndice = c
            btnSig.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Result of PrecioSINImp: the net unit price and the two tax amounts.
    ''' </summary>
    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure
    ''' <summary>
    ''' One product as shown on a button; U1–U3 come from TXTLIBRE2–4, Imagen from TXTLIBRE1, SePesa
    ''' from BOOLLIBRE1 and Preguntar from BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim U1 As String
        Dim U2 As String
        Dim U3 As String
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure
    ''' <summary>
    ''' One sale line as read by Grabar: price times quantity gives the line total.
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
    ''' Click handler for line buttons. It recolors the clicked button, reloads Catalogo for that
    ''' line and rebuilds page 0 of the products. Unlike CargaVerdura it leaves the order grid as it
    ''' is.
    ''' </summary>
    Private Sub Evento(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Datos As clsConexiones.clsConexiones
        Dim dt As DataTable
        Dim Conex As SqlClient.SqlConnection
        Dim NomImagen As String
        Dim dr As Object
        Dim c As Integer
        Dim Btn As String = sender.text
        ' Clearing all colored images first leaves only the clicked line in color.
        Call TodosBN()

        ' Both paging buttons stay off until the new line's product count shows another page is
        ' needed.
        btnAnt.Enabled = False
        btnSig.Enabled = False

        strLinea.Text = Btn

        ' Sets the class-level Linea; Load uses a local of the same name.
        Linea = sender.Tag

        'Poner el seleccionado a color'
        For x = 0 To UBound(ImagenLinea)
            If Linea = strTag(x) Then
                NomImagen = ImagenLinea(x)
                If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & NomImagen & ".png") Then oBoton(x).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & NomImagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                Exit For

            End If
        Next
        ' The product page must start at the left margin, because BotonDinamico and earlier pages
        ' move intLeft.
        intLeft = Inc


        Datos = New clsConexiones.clsConexiones
        Conex = New SqlConnection
        Datos.Conexion(Conex)
        dt = New DataTable

        dt = Datos.LeerSQL("SELECT CODIGO, DESCRIPCION, TXTLIBRE2,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", Conex)
        Conex.Close()

        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)
        PanelTodos.Controls.Clear()
        Indice = 1
        ' With Pagina at 0, the loop bound below is 113*0+113 = 113, the first page.
        Pagina = 0
        For Each dr In dt.Rows
            Catalogo(Indice).Codigo = dr("CODIGO")
            Catalogo(Indice).U1 = dr("TXTLIBRE2")
            Catalogo(Indice).U2 = dr("TXTLIBRE3")
            Catalogo(Indice).U3 = dr("TXTLIBRE4")
            Catalogo(Indice).Imagen = dr("TXTLIBRE1")
            Catalogo(Indice).Descripción = dr("DESCRIPCION")
            Catalogo(Indice).SePesa = dr("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = dr("BOOLLIBRE2")
            Indice += 1
        Next

        For c = 1 To 113 * Pagina + 113 ' Total de la pagina

            If c >= Indice Then
                Exit For
            Else
                Call BotonProductos(c)
            End If
        Next

        ' If the loop ran all 113 positions and c is still below Indice, a second page exists.
        If c < Indice Then
            Pagina = 0
            UltIndice = c
            btnSig.Enabled = True
        End If
        ' Returns focus to the code box so scanning can continue.
        txtCodigo.Enfoca()

    End Sub
    ''' <summary>
    ''' First catalog index not shown on page 0.
    ''' </summary>
    Private UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo index; paging stops when it reaches this value.
    ''' </summary>
    Private Indice As Integer = 0
    Private Referencia As String
    ''' <summary>
    ''' Sheet number printed in the "Pag x de y" header; btnCobrar resets it to 1 and the print
    ''' handler advances it.
    ''' </summary>
    Private ContadorPaginas As Integer
    Private TotalPaginas As Integer
    ''' <summary>
    ''' Rows printed so far in the current print job; it decides when to switch columns and when to
    ''' end a sheet.
    ''' </summary>
    Private Cuantos As Integer = 0

    ''' <summary>
    ''' Places one product button for the given Catalogo index at the shared cursor. A page holds 16
    ''' rows of seven plus one button, because 7*16 = 112 and position 113 starts row 17. Rows after
    ''' the first reset intLeft here, but the first row relies on the caller having set intLeft to
    ''' Inc.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        'Genera los controles dinámicamente
        Dim NoImagen As Boolean = False
        Cont = intIndice
        Dim NomBoton As String
        ' Folds a catalog index into a position on the current page, so the row and column checks
        ' below work on every page. For example, 114 becomes 1 and 226 becomes 113.
        Cont = ((Cont - 1) Mod 113) + 1

        ' Positions 1 to 7 form the first row. At positions 8, 15, 22 and every seventh after, the
        ' next row starts 102 px lower at the left margin. With a button height of 92 this leaves
        ' a 10 px gap between rows.
        If Cont <= 7 Then
            ' Every button in the first row sits at y = Inc (6 px).
            intTop = 0 + Inc

        Else
            If (Cont - 1) Mod 7 = 0 Then
                intTop = intTop + 102
                intLeft = 0 + Inc
            End If
        End If

        NoImagen = False
        ' Uses Imagen\<name>.png when that file exists; Dir returns an empty string for a missing
        ' file, so none.png is used and NoImagen is set.
        If Catalogo(intIndice).Imagen <> "" Then
            NomBoton = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"

            If Dir(NomBoton) = "" Then
                NomBoton = AppPath() & "\Imagen\none.png"
                NoImagen = True
            End If
        Else
            NomBoton = AppPath() & "\Imagen\none.png"
            NoImagen = True
        End If
        'Crear el botón dinámico
        oBotonInv(intIndice) = New btnPedidos2.btnPedidos2
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 92
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = NomBoton
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Visible = True

        ' Background color is applied only to products whose image was found. Descriptions ending
        ' in KG get a peach color and ones ending in CJ a light blue.
        If NoImagen Then
        Else
            'Poner color a lo que se vende por kilo

            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "CJ" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
            End If

        End If
        Me.PanelTodos.Controls.Add(oBotonInv(intIndice))
        Me.PanelTodos.Controls.Add(lblPrecios(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        ' Every product button shares EventoInv.
        AddHandler oBotonInv(intIndice).btnClick, AddressOf Me.EventoInv
        ' The next column starts one button width plus 2 px (Inc 6 minus 4) to the right.
        intLeft += (btnMuestra.Width + Inc - 4)
    End Sub

    ''' <summary>
    ''' Runs when a product button is tapped. It reads the Catalogo entry chosen by the sender's
    ''' Tag, picks an image, and opens the quantity dialog with the product's code, description and
    ''' U1–U3. Only a confirmed dialog adds a row through Mete, with the dialog's quantity and unit.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As System.Object, ByVal e As System.EventArgs, ByVal Indice As Integer)
        Dim SinPrecio As Boolean = False
        Dim bDato As Boolean
        Dim dPrecio As Double
        If Catalogo(Val(sender.tag)).SePesa Then SinPrecio = True


        dPrecio = 0
        bDato = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        Dim NomBoton As String

        ' Image fallback order: the product's own file, then the line icon named by IconoLinea.
        ' BotonProductos falls back to none.png instead.
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            NomBoton = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(NomBoton) = "" Then NomBoton = AppPath() & "\Imagen\" & IconoLinea & ".png"
        Else
            NomBoton = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If
        Dim F As New frmPreciosJalviro
        F.U1 = Catalogo(Val(sender.tag)).U1
        F.U2 = Catalogo(Val(sender.tag)).U2
        F.U3 = Catalogo(Val(sender.tag)).U3
        F.Codigo = Catalogo(Val(sender.tag)).Codigo
        F.Descripcion = Catalogo(Val(sender.tag)).Descripción
        F.Imagen = NomBoton
        F.ShowDialog()
        If F.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, F.Cantidad, F.UMed, F.U1, F.U2, F.U3)
        End If
        txtCodigo.Enfoca()
        F = Nothing

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for a client name and cancels without saving if it is left empty. Otherwise it asks for
    ''' observations, stores a PEDIDOS header with STATUS X and one DETALLE_PEDIDOS row per grid
    ''' row, prints the order sheet and clears the grid.
    ''' </summary>
    Private Sub btnCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCobrar.Click

        Dim T As New frmTecladoPedidos2
        Dim Datos As clsConexiones.clsConexiones
        Dim Conex As SqlClient.SqlConnection
        Dim dr As DataRow
        Dim dt As DataTable
        Dim Referencia As String
        Dim obs As String
        Dim i As Integer
        Dim con As String
        Dim Renglones As Integer

        T.Observaciones = "Nombre cliente"
        T.ShowDialog()
        ' The name is upper-cased before the empty check, so only a truly empty entry cancels.
        Referencia = UCase(T.Texto)
        If Referencia = "" Then
            Exit Sub
        Else
            T.Observaciones = "Observaciones"
            ' Clears the first answer so the observations prompt starts blank.
            T.Text = ""
            T.Texto = ""
            T.ShowDialog()
            obs = UCase(T.Texto)

            Cursor = Cursors.WaitCursor
            Datos = New clsConexiones.clsConexiones
            Conex = New SqlConnection

            dt = New DataTable

            ' Column names match the PEDIDOS columns that GrabarID writes.
            dt.Columns.Add("USUARIO")
            dt.Columns.Add("OBSERVACIONES")
            dt.Columns.Add("REFERENCIA")
            dt.Columns.Add("STATUS")


            dr = dt.NewRow
            dr("REFERENCIA") = Referencia : dr("OBSERVACIONES") = obs
            dr("USUARIO") = GlobalUsuario
            dr("STATUS") = "X"
            dt.Rows.Add(dr)

            Datos.Conexion(Conex)
            ' ID takes the new PEDIDOS id; the print handler reads it, so it must be set before
            ' Print.
            ID = Datos.GrabarID("PEDIDOS", dt, Conex)
            For i = 0 To grid.Rows.Count - 1
                ' Code and unit have single quotes doubled; the quantity is concatenated as it
                ' comes from the cell.
                con = "INSERT INTO DETALLE_PEDIDOS (IDPEDIDO, CODIGO, CANTIDAD, UMED) VALUES (" & ID & "," & "'" & Replace(grid.Item("CODIGO", i).Value, "'", "''") & "'," & grid.Item("CANTIDAD", i).Value & ",'" & Replace(grid.Item("UMED", i).Value, "'", "''") & "')"
                Datos.EjecutaSQL(con, Conex)
            Next
            Conex.Close()
            ' IDDetalle, Cuantos and ContadorPaginas are read and advanced by
            ' PrintSysalor_PrintPage. They must be reset here, before Print, or the sheet would
            ' resume from the previous order's position.
            IDDetalle = 0
            Cuantos = 0
            ContadorPaginas = 1
            Renglones = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONESPEDIDO", 20)
            ' Each sheet holds two columns of Renglones rows. With Renglones 20 and 45 rows, 45/40
            ' rounds up to 2 sheets.
            TotalPaginas = Math.Ceiling(grid.Rows.Count / (Renglones * 2))
            ' An empty grid gives 0, shown as 1 so the header never reads "de 0".
            If TotalPaginas = 0 Then TotalPaginas = 1
            ' Print raises PrintPage once per sheet until the handler leaves HasMorePages false.
            PrintSysalor.Print()

            ' The grid is emptied after printing; txtTotal is reset here, but the Total field is
            ' not.
            NoMeter = True
            grid.Rows.Clear()
            txtTotal.Text = "0.00"
            Cursor = Cursors.Default


        End If

    End Sub
    ''' <summary>
    ''' Clears the sale: grid, Partidas, the line counter and all total fields. btnPedido calls it
    ''' after a successful save.
    ''' </summary>
    Public Sub NuevaNota()
        Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ' Leaves one default element; Grabar's line loop stops at an entry with zero quantity or
        ' empty description, so it writes no lines from it.
        ReDim Partidas(0)
        txtTotal.Text = "0"
        txtTotal.Tag = 0
        Total = 0
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows the FOLIO value from the DATOS section of Folios.fol, defaulting to 1.
    ''' </summary>
    Private Sub DameFolio()
        Dim Ruta As String
        Ruta = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Ruta, "DATOS", "FOLIO", 1)
    End Sub

    ''' <summary>
    ''' Stores the shown folio plus one, e.g. 125 becomes 126; the text box itself is not refreshed
    ''' here.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim Ruta As String
        Ruta = AppPath() & "\Folios.fol"
        EscribirDatosIni(Ruta, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)

    End Sub
    ''' <summary>
    ''' Prints a sale ticket for ID. The ticket layout path comes from Ticket.ini under the current
    ''' note type; an empty key or a missing file shows a message and stops. Any exception during
    ''' printing is also shown as a message.
    ''' </summary>
    Private Sub Imprimir()
        Dim Tk As clsTicketPos
        Dim Ruta As String

        Try
            Ruta = modPOS.ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", Me.NotaActual)
            If Len(Ruta) = 0 Then
                modPOS.Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True)
                Exit Sub
            ElseIf Not System.IO.File.Exists(Ruta) Then
                modPOS.Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " + Ruta, "", True)
                Exit Sub
            End If

            Tk = New clsTicketPos
            Tk.Reimpresion = False

            Tk.IDVenta = ID
            Tk.Pago = Val(lblPago.Tag)
            Tk.Cambio = Cambio

            Tk.Ruta = Ruta

            Tk.Imprime(TIPOCAJA)
            Tk = Nothing

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True)
        End Try
    End Sub



    ''' <summary>
    ''' Removes both taxes from a tax-included price. For 125.28 with IEPS 8% and IVA 16%:
    ''' 125.28/1.08 = 116, /1.16 = 100 net; IEPS = 8; IVA = (100+8)*0.16 = 17.28; the parts sum back
    ''' to 125.28.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        Dim x As New DetalleImpuestos

        x.Precio = Precio / (1 + PORC_IEPS / 100) / (1 + PORC_IVA / 100)
        x.IEPS = x.Precio * (PORC_IEPS / 100)
        ' IVA stays at the structure default of 0 when the rate is not positive.
        If PORC_IVA > 0 Then
            x.IVA = (x.Precio + x.IEPS) * (PORC_IVA / 100)
        End If

        Return x
    End Function


    'fpago  contado credito 
    Private Function Grabar(ByVal dtFPago As DataTable, Optional TipoNota As String = "CONT") As Long
        Dim Codigo As String
        Dim Descripcion As String
        Dim Cant As Double

        ' Returns 0 if no connection opens; otherwise every write below runs in one transaction
        ' named COMPRA and the function returns the new document ID. Nothing is committed unless
        ' execution reaches Commit.
        Grabar = 0
        Dim Renglon As Integer = 0
        Dim Datos As New clsConexiones.clsConexiones
        Dim Conex As New SqlClient.SqlConnection
        If Not Datos.Conexion(Conex) Then
            Exit Function
        End If
        Dim Tran As SqlClient.SqlTransaction
        Tran = Conex.BeginTransaction("COMPRA")
        ' Re-saving a loaded open note deletes its old header and lines inside the same
        ' transaction.
        If AbiertaCargada Then
            Datos.EjecutaSQLAtomico("DELETE FROM CABEZAS WHERE ID=" & ID, Conex, Tran)
            Datos.EjecutaSQLAtomico("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, Conex, Tran)

        End If
        Dim Precio As Double
        Dim TotalAntes As Double = 0
        Dim Impresora As String = ""
        Dim dt As DataTable
        Dim NotaPedido As Boolean
        Dim UltimoCodigo As String
        Dim Costo As Double


        ' When GloCadaVenta is set, each line with a code becomes a V inventory movement posted
        ' atomically with the sale. TotalAntes is summed only in this branch, so it is 0
        ' otherwise.
        If GloCadaVenta Then 'Se va a sacar el inventario con cada venta
            Dim Minv As clsMinv.clsMinv
            Minv = New clsMinv.clsMinv
            Minv.Inicializa(False, True)
            Minv.CostoPromedio = False
            Minv.UltimoCosto = False
            For J = 0 To UBound(Partidas)
                Codigo = Partidas(J).Codigo
                UltimoCodigo = Codigo
                Precio = Partidas(J).Precio
                Cant = Partidas(J).Cantidad
                TotalAntes += Partidas(J).Precio * Cant
                If Len(Codigo) > 0 Then Minv.AddPartida("V", Codigo, Cant, 0, Precio, DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", Me.NotaActual, CLng(txtFolio.Texto), False, True, "MATRIZ")
            Next
            Minv.SalidaAtomica(DameFechaPOS, CLng(txtFolio.Texto), Conex, Tran, False, , True)
        End If
        Dim dtP As DataTable
        Dim dri As DataRow
        Dim dr As DataRow
        Dim T As clsCrearTablas.clsCrearTablas
        Dim Notas As clsNotas
        T = New clsCrearTablas.clsCrearTablas
        ' Cabeza supplies the header table's columns; exactly one row is added below.
        dtP = T.Cabeza
        dri = dtP.NewRow

        dri("TIPO") = Me.NotaActual
        dri("FECHA") = txtFecha.Fecha
        dri("FOLIO") = txtFolio.Texto
        dri("HORA") = TimeOfDay
        dri("USUARIO") = txtUsuario.Texto
        dri("CLIENTE") = txtCliente.Texto
        dri("CAJA") = GlobalCaja
        dri("STATUS") = "A"
        ' For note type PUBLICO and folio 125 this gives "PUBLICO-125".
        dri("REFERENCIA") = Me.NotaActual & "-" & txtFolio.Texto
        dri("SUBTOTAL_ANTES_DESC") = Total
        dri("DESCUENTO_PORC") = 0
        dri("DESCUENTO_MONTO") = 0
        dri("SUBTOTAL_DESP_DESC") = Total
        dri("IVA") = 0
        dri("IEPS") = 0
        dri("TOTAL") = Total

        dri("TOTALANTESDESC") = TotalAntes
        dri("TOTALPRECIO1") = Total
        dri("PAGO") = Total
        dri("CAMBIO") = 0
        ' FORMA_PAGO is TipoNota for VentaCredito or HayCredito, CRED for CreditoCxC, and CONT
        ' otherwise. In the credit cases the client is ClienteCredito and PAGO is Total minus
        ' MontoCredito: Total 500 with 200 on credit gives PAGO 300.
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            dri("CLIENTE") = ClienteCredito
            dri("PAGO") = Total - MontoCredito
            dri("CAMBIO") = 0
        Else
            If CreditoCxC Then
                Fpago = "CRED"
                dri("CLIENTE") = ClienteCredito
                dri("PAGO") = Total - MontoCredito
                dri("CAMBIO") = 0
            Else
                dri("CLIENTE") = txtCliente.Texto
                Fpago = "CONT"
            End If
        End If

        dri("FORMA_PAGO") = Fpago

        dri("OBSERVACIONES") = Me.Observaciones
        dri("VENDEDOR") = ""

        dtP.Rows.Add(dri)
        dt = New DataTable
        NotaPedido = False


        dt = T.Partidas(False, NotaPedido)
        Dim Subt As Double = 0

        For J = 0 To UBound(Partidas)
            Cant = Partidas(J).Cantidad
            Descripcion = Partidas(J).Descripcion
            Codigo = Partidas(J).Codigo

            UltimoCodigo = Codigo
            ' The first line with zero quantity or an empty description ends the loop, and every
            ' line after it is skipped.
            If Cant = 0 Or Descripcion = "" Then
                Exit For
            End If
            dr = dt.NewRow
            dr("TIPO_PROCTO") = "I"
            dr("NUM_PARTIDA") = J + 1
            dr("CODIGO") = Codigo
            dr("PRECIO_LISTA") = Partidas(J).Precio
            dr("PRECIO_SIVA") = Partidas(J).Precio
            dr("CANTIDAD") = Cant
            dr("SUBTOTAL_ANTES_DESC") = Partidas(J).Precio * Cant
            dr("DESCUENTO_UNI") = 0
            dr("IVA_PORC") = 0
            dr("IEPS_PORC") = 0
            dr("DESCUENTO_PORC") = 0
            ' In this loop every line is recorded with unit KG and all tax and discount fields at
            ' 0.
            dr("UMEDIDA") = "KG"

            dr("PRECIO_CON_DESC") = Partidas(J).Precio


            dr("DESCUENTO") = 0
            dr("SUBTOTAL_DESP_DESC") = Partidas(J).Precio * Cant
            dr("IVA") = 0
            dr("IEPS") = 0
            dr("TOTAL") = Partidas(J).Precio * Cant
            dr("PRECIO1") = Partidas(J).Precio
            Subt += Partidas(J).Precio * Cant

            ' The cost is read through the open transaction, so it sees the inventory movements
            ' already posted above.
            Costo = Datos.DameCosto(Codigo, Conex, Tran)

            dr("COSTO") = Costo
            dr("PRECIO_POLITICA") = Partidas(J).Precio

            dt.Rows.Add(dr)
        Next
        ' TOTALPRECIO1 becomes the sum of the lines actually written, which differs from Total
        ' when the loop stopped early.
        dtP(0)("TOTALPRECIO1") = Subt
        Notas = New clsNotas
        Dim IDAnt As Long
        IDAnt = ID
        ' GrabaDoctoAtomico returns the new document ID; the UPDATEs below and the payment record
        ' use it.
        ID = Notas.GrabaDoctoAtomico(dtP, dt, Conex, Tran, False, False)
        If Len(Direccion) > 0 Then
            Datos.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, Conex, Tran)
        End If
        If Len(Observaciones) > 0 Then
            Datos.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & ID, Conex, Tran)
        End If

        ' Records the payment rows from dtFPago against the new document.
        Notas.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, Conex, Tran, ID, True)
        ' On any credit sale the client's SALDO grows by MontoCredito, e.g. 200.
        If VentaCredito Or HayCredito Or CreditoCxC Then
            Datos.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & MontoCredito & " WHERE CLAVE='" & Replace(ClienteCredito, "'", "''") & "'", Conex, Tran)
        End If

        ' When the Pedidos button is visible with that caption, DIRECCION is written even when
        ' empty.
        If btnPedido.Visible And btnPedido.Text = "Pedidos" Then
            If Len(Me.Direccion) = 0 Then
                Me.Direccion = ""
            End If
            Datos.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Me.Direccion, "'", "''") & "' WHERE ID=" & ID, Conex, Tran)

        End If
        Notas = Nothing
        Tran.Commit()
        Conex.Close()
        Grabar = 1
        ' Delivery data and IDP are cleared only after a successful commit; the function returns
        ' ID, replacing the 1 assigned just above.
        Direccion = ""
        Observaciones = ""
        IDP = 0
        Grabar = ID
    End Function

    ''' <summary>
    ''' Looks up the typed code in CODIGO or CODIGO2. If it is not found, ALTERNOS maps it to a code
    ''' plus a quantity in EQUIVALENCIA, and the loop retries with that code. For example, an
    ''' alternate with EQUIVALENCIA 12 adds quantity 12. Products with BOOLLIBRE1 False are added at
    ''' once; others open the quantity dialog. The loop ends when neither table matches.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Dim Cantidad As Double


        If txtCodigo.Texto = "" Then Exit Sub
        Dim TempCodigo As String
        TempCodigo = txtCodigo.Texto
        Dim Datos As clsConexiones.clsConexiones
        Dim Conex As SqlClient.SqlConnection
        Dim dt As DataTable
        Cantidad = 1
        Datos = New clsConexiones.clsConexiones
        Conex = New SqlConnection
        Datos.Conexion(Conex)
        dt = New DataTable


        Do
            dt = Datos.LeerSQL("SELECT DESCRIPCION, TXTLIBRE2, TXTLIBRE3, TXTLIBRE4, BOOLLIBRE1, TXTLIBRE1  FROM INVENTARIO WHERE CODIGO='" & Replace(TempCodigo, "'", "''") & "' OR CODIGO2='" & Replace(TempCodigo, "'", "''") & "'", Conex)
            If dt.Rows.Count > 0 Then
                ' The connection closes as soon as a product is found, because the method returns
                ' inside this branch.
                Conex.Close()

                If dt(0)("BOOLLIBRE1") = False Then
                    ' On this path TXTLIBRE2 is passed both as the unit and as U1.
                    Mete(TempCodigo, dt(0)("DESCRIPCION"), Cantidad, dt(0)("TXTLIBRE2"), dt(0)("TXTLIBRE2"), dt(0)("TXTLIBRE3"), dt(0)("TXTLIBRE4"))
                Else
                    Dim F As New frmPreciosJalviro
                    F.U1 = dt(0)("TXTLIBRE2")
                    F.U2 = dt(0)("TXTLIBRE3")
                    F.U3 = dt(0)("TXTLIBRE4")
                    F.Codigo = TempCodigo
                    F.Descripcion = dt(0)("DESCRIPCION")
                    F.Imagen = dt(0)("TXTLIBRE1")
                    F.ShowDialog()

                    If F.Ok Then
                        Mete(TempCodigo, dt(0)("DESCRIPCION"), F.Cantidad, F.UMed, dt(0)("TXTLIBRE2"), dt(0)("TXTLIBRE3"), dt(0)("TXTLIBRE4"))
                    End If
                End If

                txtCodigo.Texto = ""
                txtCodigo.Enfoca()
                Exit Sub
            Else
                dt = Datos.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(TempCodigo, "'", "''") & "'", Conex)
                If dt.Rows.Count > 0 Then
                    TempCodigo = dt(0)(0)
                    Cantidad = dt(0)(1)
                Else
                    Exit Do
                End If
            End If
        Loop

        Conex.Close()
        ' A new message form is shown without blocking, so scanning can continue.
        FMensajeRetiro = New frmMensaje
        FMensajeRetiro.Mensaje = "No se encontro el código"
        FMensajeRetiro.Show()
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Opens the inventory search. On a confirmed pick it puts the chosen code in the box and runs
    ''' the same lookup as pressing Enter.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As AyudaInventario.clsAyudaInventario

        Ayuda = New AyudaInventario.clsAyudaInventario

        Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.PuntoVenta

        ' Updates the box value before its text seeds the search.
        txtCodigo.ActualizaDato()

        Ayuda.Mostrar2018(txtCodigo.Texto, True)

        If Ayuda.Ok Then
            txtCodigo.Texto = Ayuda.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()
        End If
        Ayuda = Nothing
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub frmPOSTouch_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself on its first tick and returns focus to the code box.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' A Y cut needs its permission and no sale in progress; a positive total in txtTotal.Tag
    ''' blocks it.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Acceso.Acceso(IDAcceso.CorteY, True) Then Exit Sub
        If Val(txtTotal.Tag) > 0 Then
            modPOS.Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True)
            Exit Sub
        End If

        Dim F As New frmCorteY2020
        F.ShowDialog()
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Discards every key so the total cannot be typed into.
    ''' </summary>
    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Closes only after the user confirms; otherwise focus goes back to the code box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If modPOS.Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True) Then Me.Close() Else txtCodigo.Enfoca()
    End Sub

    Private Sub lista_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim prod As Integer = 0
        Dim facili As Integer
        If prod = -1 Then Exit Sub
        If (prod Mod 2) = 1 Then
            prod -= 1
        End If

        Dim i As Integer
        facili = prod
        prod \= 2

        Dim F As New frmEditar

        F.Descripcion = Partidas(prod).Descripcion
        F.Cantidad = Partidas(prod).Cantidad
        F.ShowDialog()

        If F.Ok Then

            Total = Total - Partidas(prod).Cantidad * Partidas(prod).Precio
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart = ContPart - 1
            For i = prod To ContPart - 1
                Partidas(i) = Partidas(i + 1)
            Next
        End If
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Shows the previous page. No end check is needed because btnSig only advances past full
    ''' pages, so every earlier page holds all 113 products.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim i As Integer
        ' Going back to Pagina 1 rebuilds indices 114 to 226.
        i = 113 * Pagina + 1

        intLeft = Inc
        PanelTodos.Controls.Clear()
        For i = i To 113 * Pagina + 113 ' Total de la pagina


            Call BotonProductos(i)

        Next
        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows the next page, stopping at Indice. With 250 products, Indice is 251: page 1 runs
    ''' 114–226 and ends with i = 227 &lt; 251, so Next stays on; page 2 exits at i = 251 and Next
    ''' turns off.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Dim i As Integer
        i = 113 * Pagina + 1

        For i = i To 113 * Pagina + 113 ' Total de la pagina
            If i >= Indice Then
                Exit For
            End If
            Call BotonProductos(i)

        Next

        If i < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    ''' <summary>
    ''' Derecha has the value 3, which ImprimeTexto tests as a number.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro
        Derecha
    End Enum
    ''' <summary>
    ''' Draws one string on the print page in Arial of the given size; the font and format are
    ''' created per call and disposed at the end.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As PrintPageEventArgs, Optional tamaño As Integer = 12)
        Dim someFont As New Font("Arial", tamaño)
        Dim sf As New StringFormat(StringFormatFlags.NoClip)

        ' Derecha (3) right-aligns the text inside an 80 px box that starts at X, unclipped (Mono's
        ' printer pages place text off the box they clip to). Other alignments draw it from (X, Y).
        If Alineación = 3 Then
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Far

            e.Graphics.DrawString(Texto, someFont, Brushes.Black, New Rectangle(X, Y, 80, someFont.Height), sf)
        Else
            e.Graphics.DrawString(Texto, someFont, Brushes.Black, X, Y)
        End If
        someFont.Dispose() : sf.Dispose()
    End Sub
    ''' <summary>
    ''' Prints one sheet of the order in ID. The header is read from PEDIDOS, and only lines with
    ''' DETALLE_PEDIDOS.ID above IDDetalle are fetched, so each call resumes after the last printed
    ''' line. Each row shows the quantity right-aligned in an 80 px box, "(unit) description" at
    ''' x+80, and a blank line at x+280.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage
        Dim f As New Font("Arial", 12)
        Dim dr As DataRow
        Dim Personas As Double
        Dim sMarcoArriba As Double
        sMarcoArriba = e.MarginBounds.Top
        Personas = 0
        Dim Linea10 As Integer = 12
        Dim Contador As Integer
        Dim mcc As Integer = 50

        Dim Linea As Double = 150
        Dim Datos As New clsConexiones.clsConexiones
        Dim Conex As New SqlClient.SqlConnection

        Dim Renglones As Integer
        Dim strCon As String
        Dim dt As New DataTable
        Dim Descripcion As String

        Datos.Conexion(Conex)
        strCon = "SELECT  * FROM   PEDIDOS WHERE ID=" & ID
        dt = Datos.LeerSQL(strCon, Conex)




        Dim dtPartidas As New DataTable
        ' Ordering by ID keeps IDDetalle rising as rows print, so the next sheet's filter skips
        ' exactly what was printed.
        strCon = "SELECT  dbo.DETALLE_PEDIDOS.CANTIDAD,  dbo.DETALLE_PEDIDOS.UMED, dbo.DETALLE_PEDIDOS.ID, dbo.INVENTARIO.DESCRIPCION " & _
                    "FROM dbo.INVENTARIO INNER JOIN  dbo.DETALLE_PEDIDOS ON dbo.INVENTARIO.CODIGO = dbo.DETALLE_PEDIDOS.CODIGO " & _
                    "WHERE dbo.DETALLE_PEDIDOS.IDPEDIDO = " & ID & " AND dbo.DETALLE_PEDIDOS.ID > " & IDDetalle & "ORDER BY dbo.DETALLE_PEDIDOS.ID"
        dtPartidas = Datos.LeerSQL(strCon, Conex)
        Conex.Close()

        Dim Cant As Double
        Dim TamañoCod As Integer
        Dim BitMap As Bitmap
        TamañoCod = 25
        ' The Code128 bitmap of ID is kept in pbCodigos, which is what is drawn at (600, 20).
        BitMap = clsCodigo.Codigo128(ID, False, TamañoCod)
        If Not IsNothing(BitMap) Then
            pbCodigos.Image = BitMap

        End If
        e.Graphics.DrawImage(pbCodigos.Image, 600, 20)

        ImprimeTexto(ID, 600, 50, sAlineacion.Izquierda, e, 12)


        ImprimeTexto(Format(DameFechaPOS, "dd/MMM/yy"), 400, 20, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Format(Date.Now, "HH:mm"), 500, 20, sAlineacion.Izquierda, e, 12)


        ImprimeTexto("Pag " & ContadorPaginas & " de " & TotalPaginas, 400, 50, sAlineacion.Izquierda, e, 12)

        ImprimeTexto("REF: " & dt(0)("REFERENCIA"), 50, 20, sAlineacion.Izquierda, e, 12)
        ImprimeTexto("OBS: " & dt(0)("OBSERVACIONES"), 50, 40, sAlineacion.Izquierda, e, 12)
        ' Must match the RENGLONESPEDIDO value btnCobrar used to compute TotalPaginas, or the page
        ' count in the header will disagree.
        Renglones = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONESPEDIDO", 20)
        Linea = 100
        Contador = 10
        For Each dr In dtPartidas.Rows
            ' Updated per row so a sheet break leaves IDDetalle at the last row printed.
            IDDetalle = dr("ID")
            Cant = dr("CANTIDAD")
            Descripcion = "(" & Trim(dr("UMED")) & ") " & Trim(dr("DESCRIPCION"))
            ImprimeTexto(Format(Cant, "#,##0.00"), Contador, Linea, 3, e, 12)

            ImprimeTexto(Descripcion, Contador + 80, Linea, 1, e, 12)
            ImprimeTexto("_____________", Contador + 280, Linea, 3, e, 12)
            ' At 20 px per row, 20 rows run from y = 100 down to y = 480.
            Linea += 20 'gap linea
            Cuantos += 1
            ' Each sheet holds two columns of Renglones rows. After each odd multiple of Renglones
            ' rows, printing moves to the right column at x=400. After each even multiple it
            ' returns, setting HasMorePages while rows remain, so the next call starts a new
            ' sheet. With Renglones = 20, rows 1–20 go left and 21–40 go right on page 1, and row
            ' 41 starts page 2.
            If Cuantos Mod (Renglones * 2) = Renglones Then
                Linea = 100
                Contador = 400
            Else
                If Cuantos Mod (Renglones * 2) = 0 Then
                    ContadorPaginas += 1
                    Linea = 100
                    Contador = 10
                    ' More sheets are requested only if the row just printed was not the last one
                    ' fetched, so a sheet that fills exactly at the end adds no blank page. If the
                    ' loop runs out first, HasMorePages stays false.
                    e.HasMorePages = dr IsNot dtPartidas.Rows(dtPartidas.Rows.Count - 1)
                    Exit Sub
                End If
            End If
        Next

    End Sub

    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim F As New frmCreditos
        F.Show()
    End Sub

    ''' <summary>
    ''' Refuses an empty order, then collects payment and delivery data in the FPP dialog. On
    ''' confirmation it saves through Grabar, prints two copies, advances the folio, marks a linked
    ''' app order as P and starts a new note.
    ''' </summary>
    Private Sub btnPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPedido.Click
        Dim Respuesta As Boolean

        Respuesta = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", False)
        If Total = 0 Then
            modPOS.Mensaje.Mensaje("No puedes registrar un pedido en 0", "", True)
            Exit Sub
        End If

        modPOS.FPP = New frmDatosPedido
        modPOS.FPP.TotalaPagar = Me.Total
        modPOS.FPP.Referencia = Me.NotaActual & "-" & Me.txtFolio.Texto
        modPOS.FPP.ShowDialog()

        If modPOS.FPP.Ok Then
            Direccion = modPOS.FPP.Direccion
            Observaciones = modPOS.FPP.Observaciones
            If AbiertaCargada Then
                Dim cwbN As clsConexiones.clsConexiones
                Dim Conex As SqlClient.SqlConnection

                cwbN = New clsConexiones.clsConexiones
                Conex = New SqlClient.SqlConnection

                cwbN.Conexion(Conex)

                ' A COBROS register stores its documents in the payment tables, so those are the
                ' rows removed.
                If TIPOCAJA = "COBROS" Then
                    cwbN.EjecutaSQL("DELETE FROM CABEZAS_PAGOS WHERE ID=" & ID, Conex)
                    cwbN.EjecutaSQL("DELETE FROM PARTIDAS_PAGOS WHERE IDVENTA=" & ID, Conex)
                Else
                    cwbN.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & ID, Conex)
                    cwbN.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, Conex)
                End If

                Conex.Close()

            End If
            Cursor = Cursors.WaitCursor
            Dim Gr As Long
            ' Gr is 0 when Grabar could not connect; nothing is then printed or reset.
            Gr = Grabar(FPP.dtIng, FPP.TipoNota)
            If Gr > 0 Then


                ' Two copies are printed. Copies stays at 2 on PrintSysalor for every later print
                ' of this document.
                PrintSysalor.PrinterSettings.Copies = 2
                PrintSysalor.Print()
                ' The folio advances only after a successful save and print.
                GrabaFolio()
                If APP Then
                    If IDPedidoAPP > 0 Then
                        Dim cwbN As clsConexiones.clsConexiones
                        Dim Conex As SqlClient.SqlConnection

                        cwbN = New clsConexiones.clsConexiones
                        Conex = New SqlClient.SqlConnection

                        cwbN.Conexion(Conex)
                        cwbN.EjecutaSQL("UPDATE PEDIDOS SET STATUS='P' WHERE ID=" & IDPedidoAPP, Conex)
                        Conex.Close()
                    End If
                End If

                NuevaNota()
                Cursor = Cursors.Default

            End If


        Else

        End If

    End Sub

    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        Dim F As New frmConsultasPedidos2
        F.Show()
    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaInventario.Click
        Dim Invent As New clsInventario.clsInventario
        Invent.NuevoCodigoTouch(True)
    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaCliente.Click
        Dim AltaCliente As New clsClientes.clsClientes
        AltaCliente.NuevoCliente(False)
    End Sub

    Private Sub btnPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPedidos.Click
        Dim F As New frmCargarPedidos2
        F.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the quantity dialog in view mode for the clicked row, filled from its visible and
    ''' hidden columns. Quitar removes the row; Ok writes back the quantity and unit.
    ''' </summary>
    Private Sub GridListado_CellContentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grid.CellContentClick
        Dim i As Integer
        ' Guards against clicks with no current row or an empty grid.
        If grid.CurrentRow.Index < 0 Or grid.Rows.Count = 0 Then Exit Sub
        i = grid.CurrentRow.Index

        If i = -1 Then Exit Sub

        Dim F As New frmPreciosJalviro
        F.Descripcion = grid.Item("DESCRIPCION", i).Value
        F.Cantidad = grid.Item("CANTIDAD", i).Value
        F.Codigo = grid.Item("CODIGO", i).Value
        F.U1 = grid.Item("U1", i).Value
        F.U2 = grid.Item("U2", i).Value
        F.U3 = grid.Item("U3", i).Value
        F.Ver = True
        F.ShowDialog()


        If F.Quitar Then
            NoMeter = True
            ' Set to the count minus one before the row is removed, so it equals the count
            ' afterwards.
            lblCuantos.Text = grid.Rows.Count - 1
            grid.Rows.RemoveAt(i)
            NoMeter = False
        ElseIf F.Ok Then
            grid.Item("CANTIDAD", i).Value = F.Cantidad
            grid.Item("UMED", i).Value = F.UMed

        End If

        txtCodigo.Enfoca()
    End Sub


    Private Sub grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub
End Class

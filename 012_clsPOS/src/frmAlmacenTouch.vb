''' <summary>
''' Touch-screen order form. At load it turns each LINEAS row into a button along panelTop, and for
''' the chosen line it fills Catalogo from INVENTARIO and draws pages of up to 36 picture buttons.
''' Items reach the order grid only through Mete: either from a product button after a quantity
''' dialog, or from a code typed in txtCodigo that is looked up in INVENTARIO and then ALTERNOS.
''' Totales and the edit/delete handlers keep Total and txtTotal.Tag in step with the hidden TOTAL
''' column. btnGrabar_Click stores an open order through GrabarAbierta, and btnMovs_Click pays it in
''' cash through Grabar; each first removes the note loaded for editing when AbiertaCargada is set.
''' Cliente, Area, Precio, Editar and IDNota must be set before the form loads, and Ok and Libre
''' tell the caller how it ended.
''' </summary>
Public Class frmAlmacenTouch
    ''' <summary>
    ''' Set True by the first Mete call. While it is still False and the grid already holds rows
    ''' loaded from an earlier note, Mete first inserts a "---" separator row. btnGrabar_Click and
    ''' Button1_Click close without saving while it is False.
    ''' </summary>
    Dim HayMovimiento As Boolean = False
    ''' <summary>
    ''' Set True by btnGrabar_Click whenever something was added, and by btnMovs_Click once Grabar
    ''' returns a non-zero ID.
    ''' </summary>
    Public Ok As Boolean ' Variable en la que EL formulario padre valida que si se asigno la cantidad especificada
    Public Usuario As String ' Guarda el usuario asignado para la venta
    Public Cliente As String
    Public Area As String
    ''' <summary>
    ''' Suffix appended to the column name "PRECIO" in every INVENTARIO query, so a value of "2"
    ''' reads PRECIO2 AS PRECIO. It therefore chooses the price list for the whole form.
    ''' </summary>
    Public Precio As String
    ''' <summary>
    ''' Read only at load: True loads note IDNota through CargaAnterior, and False reads a fresh
    ''' folio from Folios.fol.
    ''' </summary>
    Public Editar As Boolean
    ''' <summary>
    ''' ID of the CABEZAS row that is being edited. Each save path overwrites it with the ID
    ''' returned by clsNotas.GrabaDoctoAtomico.
    ''' </summary>
    Public IDNota As Long
    ''' <summary>
    ''' Left False after an open order is stored by btnGrabar_Click, and set True after a payment in
    ''' btnMovs_Click.
    ''' </summary>
    Public Libre As Boolean
    ''' <summary>
    ''' Button captions and tags per line. Both come from LINEA, and Evento matches the clicked
    ''' button's Tag against strTag to find its index in oBoton and ImagenLinea.
    ''' </summary>
    Dim strCaption() As String
    Dim strTag() As String
    Dim Cont As Integer = 0
    ''' <summary>
    ''' Vertical layout cursor shared by BotonDinamico (fixed at 2) and BotonProductos (moved down
    ''' 124 per row of six).
    ''' </summary>
    Dim intTop As Integer = 0
    ''' <summary>
    ''' Horizontal layout cursor. BotonDinamico starts it at 0 and advances it 82 per line button.
    ''' Every product page must reset it to Inc before drawing, or the buttons would continue from
    ''' the previous page's last position.
    ''' </summary>
    Dim intLeft As Integer = 0
    Dim txtLinea As String
    Dim Linea As String
    Dim Marca As String
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Note type written to TIPO and REFERENCIA by both save paths, and used as the key in
    ''' Ticket.ini by Imprimir.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO"
    Dim FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based product page shown in PanelTodos. btnSig_Click and btnAnt_Click step it and draw
    ''' slots 36*Pagina+1 to 36*Pagina+36.
    ''' </summary>
    Dim Pagina As Integer = 0
    Dim IDDetalle As Integer
    ''' <summary>
    ''' True when the form was opened to edit an existing note. GrabarAbierta, btnPedido_Click and
    ''' btnMovs_Click then delete that note's CABEZAS and PARTIDAS rows before writing the new one.
    ''' </summary>
    Dim AbiertaCargada As Boolean = False
    Public Observaciones As String = ""
    Public Direccion As String = ""
    ''' <summary>
    ''' Read by Grabar together with HayCredito and CreditoCxC to choose the payment form, the
    ''' amount paid and whether the client's SALDO grows.
    ''' </summary>
    Dim VentaCredito As Boolean = False
    Dim IDP As Long
    Dim CreditoCxC As Boolean = False
    Dim Fpago As String
    ''' <summary>
    ''' Used only by NuevaNota, which resets it, and by lista_Click1, which edits and compacts its
    ''' entries.
    ''' </summary>
    Dim Partidas() As sPartidas
    ''' <summary>
    ''' Products of the current line, filled from slot 1 upward. Slot 0 stays empty, so a product's
    ''' slot number is also its overall position when paging.
    ''' </summary>
    Dim Catalogo() As sCatalogo
    Dim oBoton() As Windows.Forms.Button
    ''' <summary>
    ''' Product buttons kept at the same indices as Catalogo. Only the slots of pages that have been
    ''' drawn are filled.
    ''' </summary>
    Dim oBotonInv() As btnGartevik.UserControl1
    Dim lblPrecios() As Label
    ''' <summary>
    ''' Base image name per line button, aligned with strTag. The file "&lt;name&gt;bn.png" shows an
    ''' unselected line and "&lt;name&gt;.png" the selected one.
    ''' </summary>
    Dim ImagenLinea() As String
    Dim ContProv As Integer
    Dim IconoLinea As String
    ''' <summary>
    ''' Margin in pixels used as the starting offset of each product row and in the spacing between
    ''' product buttons.
    ''' </summary>
    Dim Inc As Integer = 6
    ''' <summary>
    ''' Running order total. It is rebuilt by Totales, CargaAnterior and btnDelPartida_Click, and
    ''' read by both save paths and btnPedido_Click.
    ''' </summary>
    Dim Total As Double
    Dim PP() As String
    Dim ContPart As Integer
    Dim NoMeter As Boolean
    ''' <summary>
    ''' First catalogue slot that did not fit on the first page, recorded when a line has more than
    ''' 36 products.
    ''' </summary>
    Dim UltIndice As Integer
    ''' <summary>
    ''' After a catalogue load this is one past the last filled Catalogo slot, so the line holds
    ''' Indice - 1 products. Every paging loop stops at i &lt; Indice.
    ''' </summary>
    Dim Indice As Integer = 0
    Dim ContadorPaginas As Integer
    Dim TotalPaginas As Integer
    Dim Cuantos As Integer = 0

    ''' <summary>
    ''' Appends one row holding the description, quantity, hidden code, observations, price and a
    ''' TOTAL of Precio * Cant, selects that row, and refreshes the row count and the total. The
    ''' first real item added to a grid that already holds rows recurses once with "---" to insert a
    ''' separator; that inner call ends the recursion because its description is "---". Example:
    ''' editing a note with 3 rows and adding an item gives row 4 "---" and row 5 the item.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Observaciones As String, ByVal Precio As Double)
        ' The Descripcion test stops the inner separator call from recursing again. The Else
        ' branch marks movement for every other call.
        If Not HayMovimiento And grid.Rows.Count > 0 And Descripcion <> "---" Then
            HayMovimiento = True
            Mete("---", "---", 1, "", 0)
        Else
            HayMovimiento = True
        End If
        Beep()
        NoMeter = True
        grid.Rows.Add()
        grid.Item("DESCRIPCION", grid.Rows.Count - 1).Value = Descripcion
        ' Separator rows keep CANTIDAD empty, so later Val reads give 0. Their TOTAL is 0 * 1 = 0.
        If Codigo <> "---" Then
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = Cant
        Else
            grid.Item("CANTIDAD", grid.Rows.Count - 1).Value = ""
        End If
        grid.Item("CODIGO", grid.Rows.Count - 1).Value = Codigo
        grid.Item("OBSERVACIONES", grid.Rows.Count - 1).Value = Observaciones
        grid.Item("PRECIO", grid.Rows.Count - 1).Value = Precio
        grid.Item("TOTAL", grid.Rows.Count - 1).Value = Precio * Cant
        ' This local shadows the Indice field, so adding a row never disturbs catalogue paging.
        Dim Indice As Integer = grid.Rows.Count - 1
        grid.Rows(Indice).Selected = True
        grid.CurrentCell = grid.Rows(Indice).Cells(0)
        lblCuantos.Text = grid.Rows.Count
        Totales()
        NoMeter = False
    End Sub

    ''' <summary>
    ''' Sums the hidden TOTAL column through Val, so empty values count as 0. For example, separator
    ''' rows loaded by CargaAnterior contribute nothing. txtTotal.Tag keeps the unformatted number
    ''' that btnMovs_Click and btnCorte_Click read back.
    ''' </summary>
    Private Sub Totales()
        Total = 0
        For t = 0 To grid.Rows.Count - 1
            Total += Val(grid.Item("TOTAL", t).Value)
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub

    ''' <summary>
    ''' The order of steps matters. The grid columns must exist before CargaAnterior or Mete write
    ''' by column name. oBoton must be sized before BotonDinamico fills it, and CargaVerdura then
    ''' sets oBoton(0)'s image.
    ''' </summary>
    Private Sub frmAlmacenTouch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IO.File.Exists(modPOS.AppPath() & "\Galeria\" & Area & ".png") Then
            ' Shows a company picture named after Area from the Galeria folder when that file
            ' exists. Backslashes are swapped for the platform's separator.
            picEmpresa.Image = Image.FromFile((modPOS.AppPath() & "\Galeria\" & Area & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        txtCliente.Texto = Cliente
        txtFecha.Fecha = DameFechaPOS()
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Cells change only through code, so quantities are edited through dialogs that also
            ' update TOTAL.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' Columns are addressed by name elsewhere. The numeric indices used here for width and
            ' visibility follow the order in which they are added: 0 DESCRIPCION, 1 CANTIDAD, 2
            ' CODIGO, 3 OBSERVACIONES, 4 PRECIO, 5 STATUS, 6 TOTAL.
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
        Dim cnn As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)

        ' Shows the client's name in lblEvento. Single quotes in Cliente are doubled so they stay
        ' inside the SQL literal.
        dt = cnn.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", ocnn)
        lblEvento.Text = dt(0)(0)
        dt = cnn.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", ocnn)
        ocnn.Close()

        ' Each array gets one slot more than there are lines. BotonDinamico fills only indices 0
        ' to Count - 1.
        ReDim strCaption(0 To dt.Rows.Count)
        ReDim strTag(0 To dt.Rows.Count)
        ReDim oBoton(0 To dt.Rows.Count)

        ' The first line in ORDEN becomes the default catalogue. LINEAS must return at least one
        ' row, because row 0 is read here.
        Dim Linea As String = dt(0)("LINEA")
        Dim Imagen As String = dt(0)("IMAGEN")
        Dim i As Integer = 0
        For Each x As DataRow In dt.Rows
            ReDim Preserve ImagenLinea(0 To i)
            ImagenLinea(i) = x("IMAGEN")
            strCaption(i) = x("LINEA")
            strTag(i) = x("LINEA")
            BotonDinamico(i)
            i += 1
        Next
        ' Carga por defecto la primer linea de productos al cargar el formulario
        CargaVerdura(Linea, Imagen)

        ' A new note reads its folio from Folios.fol. An edited note takes its folio and rows from
        ' the database instead.
        If Not Editar Then
            DameFolio()
        Else
            AbiertaCargada = True
            CargaAnterior()
        End If
    End Sub

    ''' <summary>
    ''' Loads header folio and rows of note IDNota into the grid. Rows are joined to INVENTARIO to
    ''' obtain descriptions, and ordered by PARTIDAS.ID to keep their saved order. Each loaded row
    ''' is stamped STATUS "X". GridListado_CellContentClick and btnDelPartida_Click refuse to change
    ''' such rows, and GrabarAbierta copies the stamp into AUX so saved rows can be told from new
    ''' ones, which carry an empty STATUS.
    ''' </summary>
    Private Sub CargaAnterior()
        Dim cnn As New clsConexiones.clsConexiones
        Dim dt As New DataTable
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)
        Dim SQL_CAB As String = "SELECT FOLIO FROM CABEZAS WHERE ID=" & IDNota
        dt = cnn.LeerSQL(SQL_CAB, ocnn)
        txtFolio.Texto = dt(0)(0)
        Dim SQL_PART As String = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.OBSERVACIONES, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.PRECIO_LISTA AS PRECIO " & _
        " FROM            dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                         " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" & _
        " WHERE dbo.CABEZAS.ID = " & IDNota & " ORDER BY dbo.PARTIDAS.ID"
        dt = cnn.LeerSQL(SQL_PART, ocnn)
        ocnn.Close()
        Dim i As Integer = 0
        Total = 0
        For Each x As DataRow In dt.Rows
            grid.Rows.Add()
            grid.Item("CODIGO", i).Value = x("CODIGO")
            grid.Item("PRECIO", i).Value = x("PRECIO")
            ' Separator rows are shown with empty quantity and total, as Mete creates them.
            If x("CODIGO") <> "---" Then
                grid.Item("CANTIDAD", i).Value = x("CANTIDAD")
                grid.Item("TOTAL", i).Value = grid.Item("PRECIO", i).Value * Val(grid.Item("CANTIDAD", i).Value)
            Else
                grid.Item("CANTIDAD", i).Value = ""
                grid.Item("TOTAL", i).Value = ""
            End If
            grid.Item("DESCRIPCION", i).Value = x("DESCRIPCION")
            grid.Item("OBSERVACIONES", i).Value = x("OBSERVACIONES")
            grid.Item("STATUS", i).Value = "X"
            i += 1
            ' Separator rows were stored with CANTIDAD 0 by the save paths, so they add nothing to
            ' this running total.
            Total += x("CANTIDAD") * x("PRECIO")
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub

    ''' <summary>
    ''' Creates one line button at (intLeft, 2), 84 wide and as tall as btnMuestra minus 2, and
    ''' wires its Click event to Evento. A "SALIR" tag gets salir.png and a coral background in
    ''' place of the line image.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim Ancho As Integer = 72
        intTop = 2
        oBoton(intIndice) = New Windows.Forms.Button
        oBoton(intIndice).Width = Ancho + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Image.FromFile((modPOS.AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then
            oBoton(intIndice).BackColor = Color.Coral
        End If
        AddHandler oBoton(intIndice).Click, New System.EventHandler(AddressOf Evento)
        ' The step is 82 per button, so index 2 sits at left 164.
        intLeft += (Ancho + 10)
    End Sub

    ''' <summary>
    ''' Switches every line button whose "bn" image exists back to that image. The previous image is
    ''' disposed first, which frees the file that Image.FromFile holds open.
    ''' </summary>
    Private Sub TodosBN()
        For i = 0 To UBound(ImagenLinea)
            If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png") Then
                If oBoton(i).Image IsNot Nothing Then oBoton(i).Image.Dispose()
                oBoton(i).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the products of a line into Catalogo and draws the first page. This is the load-time
    ''' counterpart of Evento: it always highlights oBoton(0), so it expects the first line button's
    ''' data. For each product it runs one PRESENTACIONES query to set the Presentaciones flag.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        ' Carga los productos relacionados con la linea
        IconoLinea = "1a"
        ' Highlights the first line button with its selected image.
        If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        ' Clears the order grid. Because this runs at load before CargaAnterior, rows from an
        ' edited note are not lost.
        grid.Rows.Clear()
        intLeft = Inc
        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)
        Dim dt As New DataTable
        dt = cnn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO" & Precio & " AS PRECIO,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", ocnn)
        Dim ds As New DataTable
        ReDim oBotonInv(0 To dt.Rows.Count)
        ReDim lblPrecios(0 To dt.Rows.Count)
        ReDim Catalogo(0 To dt.Rows.Count)
        Indice = 1
        PanelTodos.Controls.Clear()
        For Each x In dt.Rows
            Catalogo(Indice).Codigo = x("CODIGO")
            Catalogo(Indice).Precio = x("PRECIO")
            Catalogo(Indice).Imagen = x("TXTLIBRE1")
            Catalogo(Indice).Descripción = x("DESCRIPCION")
            ds = cnn.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 FROM            dbo.INVENTARIO INNER JOIN  dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Catalogo(Indice).Codigo, "'", "''") & "'", ocnn)
            If ds.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Indice += 1
        Next
        ocnn.Close()
        Dim i As Integer = 1
        ' Draws at most 36 slots. Example: 50 products leave Indice at 51, slots 1 to 36 are
        ' drawn, and i ends at 37, which is less than 51, so btnSig is enabled.
        While i <= 36 And i < Indice
            BotonProductos(i)
            i += 1
        End While
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Click handler for every line button. It shows the clicked caption in strLinea, resets all
    ''' line images, then highlights the one whose tag matches. Next it reloads Catalogo for that
    ''' line exactly as CargaVerdura does and draws page 0. The paging buttons are disabled first,
    ''' so btnSig re-enables only when a second page exists.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As EventArgs)
        Dim Cate As String = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = Cate
        Linea = sender.tag
        ' Stops at the first matching tag, so if lines share a name only the first button is
        ' highlighted.
        For Y = 0 To UBound(ImagenLinea)
            If Linea = strTag(Y) Then
                Dim Imagen As String = ImagenLinea(Y)
                If IO.File.Exists(modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
                    oBoton(Y).Image = Image.FromFile((modPOS.AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For
            End If
        Next
        intLeft = Inc
        ' Carga los productos relacionados con el producto seleccionado
        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)
        Dim dt As New DataTable
        dt = cnn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO" & Precio & " AS PRECIO,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", ocnn)
        Dim ds As New DataTable
        ReDim oBotonInv(0 To dt.Rows.Count)
        ReDim lblPrecios(0 To dt.Rows.Count)
        ReDim Catalogo(0 To dt.Rows.Count)
        PanelTodos.Controls.Clear()
        Indice = 1
        Pagina = 0
        For Each x In dt.Rows
            Catalogo(Indice).Codigo = x("CODIGO")
            Catalogo(Indice).Precio = x("PRECIO")
            Catalogo(Indice).Imagen = x("TXTLIBRE1")
            Catalogo(Indice).Descripción = x("DESCRIPCION")
            ds = cnn.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 FROM            dbo.INVENTARIO INNER JOIN  dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Catalogo(Indice).Codigo, "'", "''") & "'", ocnn)
            If ds.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Indice += 1
        Next
        ocnn.Close()
        Dim i As Integer = 1
        ' Pagina was just set to 0, so this limit is 36, as in CargaVerdura.
        While i <= 36 * Pagina + 36 And i < Indice
            BotonProductos(i)
            i += 1
        End While
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Places one product button on PanelTodos at its grid position within the page, six per row
    ''' with rows 124 pixels apart. It picks the button image and a tint from the description, and
    ''' wires btnClick to EventoInv. Callers draw slots in ascending order starting at a page's
    ''' first slot, with intLeft reset to Inc, because intTop and intLeft carry over from the
    ''' previous call.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice
        ' Maps the catalogue slot to a position 1 to 36 within its page.
        ' Example: slot 40 is position 4 of the second page.
        Cont = ((Cont - 1) Mod 36) + 1

        ' Positions 1 to 6 sit on the top row at Inc. Positions 7, 13, 19, 25 and 31 start a new
        ' row: they move down 124 and return intLeft to Inc. Example: position 8 is on the second
        ' row, second column.
        If Cont <= 6 Then
            intTop = 0 + Inc
        ElseIf Cont = 7 Or Cont = 13 Or Cont = 19 Or Cont = 25 Or Cont = 31 Or Cont = 37 Then
            intTop = intTop + 124
            intLeft = 0 + Inc
        End If
        Dim SinImagen As Boolean = False
        Dim Ruta As String
        ' Without an image name, or when Dir returns "" because the file is missing, none.png is
        ' used and SinImagen skips the tint below.
        If Catalogo(intIndice).Imagen <> "" Then
            Ruta = modPOS.AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Ruta, FileAttribute.Normal) = "" Then
                Ruta = modPOS.AppPath() & "\Imagen\none.png"
                SinImagen = True
            End If
        Else
            Ruta = modPOS.AppPath() & "\Imagen\none.png"
            SinImagen = True
        End If
        oBotonInv(intIndice) = New btnGartevik.UserControl1
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 120
        oBotonInv(intIndice).Location = New Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = Ruta
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Visible = True
        If SinImagen Then

        Else
            ' The last two characters of the description choose the tint: "KG" gets one background
            ' color and "CJ" another.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "CJ" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
            End If
        End If
        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If
        ' EventoInv finds the product by reading the sender's Tag through Val as a Catalogo slot.
        AddHandler oBotonInv(intIndice).btnClick, New btnGartevik.UserControl1.btnClickEventHandler(AddressOf EventoInv)
        ' The horizontal step is the button width plus Inc minus 4, so with Inc at 6 buttons sit 2
        ' pixels apart.
        intLeft += (btnMuestra.Width + Inc - 4)
    End Sub

    ''' <summary>
    ''' Handles a product button press. It chooses the product's own image, or else the line icon,
    ''' for frmObservacionesPlatillo. When that dialog returns Ok, it adds the product through Mete
    ''' with the dialog's quantity and observations and the catalogue price.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As EventArgs, ByVal Indice As Integer)
        Dim EsImagenPredeterminada As Boolean = False
        Dim ImagenUsar As String
        If Catalogo(CInt(Val(sender.tag))).Imagen <> "" Then
            ImagenUsar = modPOS.AppPath() & "\Imagen\" & Catalogo(CInt(Val(sender.tag))).Imagen & ".png"
            If Dir(ImagenUsar, FileAttribute.Normal) = "" Then
                ImagenUsar = modPOS.AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            ImagenUsar = modPOS.AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If
        Dim dblPrecio As Double = 0
        Dim frm As New frmObservacionesPlatillo
        frm.Descripcion = Catalogo(CInt(Val(sender.tag))).Imagen
        frm.Codigo = Catalogo(CInt(Val(sender.tag))).Codigo
        frm.Descripcion = Catalogo(CInt(Val(sender.tag))).Descripción
        frm.Imagen = ImagenUsar
        frm.ShowDialog()
        If frm.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, frm.Cantidad, frm.Observaciones, Catalogo(Val(sender.tag)).Precio)
        End If
        txtCodigo.Enfoca()
        frm = Nothing
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' Stores the order as an open note without payment. With nothing added it only closes.
    ''' Otherwise it calls GrabarAbierta, then sets Ok and Libre and closes whatever ID came back.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not HayMovimiento Then
            Close()
        Else
            Dim Ok As Integer
            Ok = GrabarAbierta()
            If Ok > 0 Then
                Dim oCB As New clsTermica80.clsTermica
                ' Reads COMANDA58 from Conf.ini, defaulting to False.
                Dim Usa58 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMANDA58", False)
                If Usa58 Then
                Else
                End If

            End If
            Me.Ok = True
            Libre = False
            formEvento.Close()
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid, the row count, Partidas and every total so the next order starts clean.
    ''' HayMovimiento and the folio are left as they are.
    ''' </summary>
    Public Sub NuevaNota()
        Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ReDim Partidas(0)
        txtTotal.Text = "0"
        txtTotal.Tag = 0
        Total = 0
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the current folio from Folios.fol (section DATOS, key FOLIO), defaulting to "1".
    ''' </summary>
    Private Sub DameFolio()
        Dim Fol As String = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Fol, "DATOS", "FOLIO", "1")
    End Sub
    ''' <summary>
    ''' Stores the folio after the one on screen. Example: "41" writes 42. It must run after a save
    ''' that used the on-screen folio and before DameFolio reads the next one.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim Fol As String = AppPath() & "\Folios.fol"
        EscribirDatosIni(Fol, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub

    ''' <summary>
    ''' Prints a ticket for IDNota. The format file path comes from Ticket.ini, section TICKET,
    ''' keyed by NotaActual. A missing key or missing file shows a message and stops. Any exception
    ''' during printing is shown as a message, not raised.
    ''' </summary>
    Private Sub Imprimir()
        Try
            Dim RutaFor As String = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(RutaFor) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If
            If Not System.IO.File.Exists(RutaFor) Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & RutaFor, "", True, False, True)
                Exit Sub
            End If

            Dim cTK As New clsTicketPos
            cTK.Reimpresion = False
            cTK.IDVenta = IDNota
            ' The paid amount is read from lblPago.Tag through Val.
            cTK.Pago = Val(lblPago.Tag)
            cTK.Cambio = Cambio
            cTK.Ruta = RutaFor
            cTK.Imprime(TIPOCAJA)
            cTK = Nothing


        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Net price per unit and the IEPS and IVA amounts, as returned by PrecioSINImp.
    ''' </summary>
    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure

    ''' <summary>
    ''' One catalogue product, filled from INVENTARIO. Presentaciones is True when PRESENTACIONES
    ''' lists at least one component for the code.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Imagen As String
        Dim Precio As Double
        Dim Presentaciones As Boolean
    End Structure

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
    ''' Splits a tax-inclusive price. The net price divides out both rates, IEPS is charged on the
    ''' net price, and IVA on net plus IEPS. Example: 116 with IEPS 0 and IVA 16 gives net 100, IEPS
    ''' 0 and IVA 16. IVA stays 0 when PORC_IVA is not positive, and with both rates at 0 the price
    ''' comes back unchanged.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        Dim ob As DetalleImpuestos
        ob.Precio = Precio / (1 + PORC_IEPS / 100) / (1 + PORC_IVA / 100)
        ob.IEPS = ob.Precio * (PORC_IEPS / 100)
        If PORC_IVA > 0 Then
            ob.IVA = (ob.Precio + ob.IEPS) * (PORC_IVA / 100)
        End If
        Return ob
    End Function

    ''' <summary>
    ''' Saves a closed sale inside one transaction and returns the new note ID, or 0 when the
    ''' connection or the stock exit fails. Steps: when GloCadaVenta is set, inventory exits are
    ''' registered through clsMinv. Next come the CABEZAS header, one PARTIDAS row per grid row with
    ''' cost from DameCosto, the optional address and observation updates, and the income rows from
    ''' dtFPago. For credit sales it also raises the credit client's SALDO. Nothing is committed
    ''' until every step has run.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, Optional ByVal TipoNota As String = "CONT") As Long
        Dim Grabado As Long = 0
        Dim NumVtas As Integer = 0
        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        Dim Cantidad As Double
        Dim Descripcion As String
        NumVtas = 0
        If Not cnn.Conexion(ocnn) Then
            Exit Function
        End If
        Dim tran As SqlClient.SqlTransaction
        tran = ocnn.BeginTransaction("COMPRA")

        Dim TotalSinIMP As Double = 0
        Dim SQL As String = ""
        ' TotalSinIMP is only accumulated inside this block, so without GloCadaVenta the header's
        ' TOTALANTESDESC stays 0.
        If GloCadaVenta Then

            Dim oCat As New clsMinv.clsMinv
            oCat.Inicializa(False, True)
            oCat.CostoPromedio = False
            oCat.UltimoCosto = False
            For c = 0 To grid.Rows.Count - 1
                Dim Codigo As String = grid.Item("CODIGO", c).Value
                Dim Cod As String = Codigo
                Dim Precio As Double = grid.Item("PRECIO", c).Value
                Cantidad = Val(grid.Item("CANTIDAD", c).Value)
                TotalSinIMP += grid.Item("PRECIO", c).Value * Cantidad
                ' Separator rows ("---") and empty codes produce no stock movement.
                If Len(Codigo) > 0 And Codigo <> "---" Then
                    oCat.AddPartida("V", Codigo, Cantidad, 0, Precio, modPOS.DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
                End If
            Next
            ' A result of 0 from SalidaAtomica rolls back the transaction and leaves the function
            ' with its default 0.
            If oCat.SalidaAtomica(modPOS.DameFechaPOS, txtFolio.Texto, ocnn, tran, False, False, True) = 0 Then
                tran.Rollback()
                ocnn.Close()
                Cursor = Cursors.Default
                Exit Function
            End If
        End If

        ' Inserta el registro en la tabla de CABEZ
        Dim oCrear As New clsCrearTablas.clsCrearTablas

        Dim dtCAB As New DataTable
        dtCAB = oCrear.Cabeza
        dtCAB.Columns.Add("AREA")
        Dim drCAB As DataRow
        drCAB = dtCAB.NewRow
        drCAB("TIPO") = NotaActual
        drCAB("FECHA") = txtFecha.Fecha
        drCAB("FOLIO") = txtFolio.Texto
        drCAB("HORA") = TimeOfDay
        drCAB("USUARIO") = txtUsuario.Texto
        drCAB("CLIENTE") = txtCliente.Texto
        drCAB("CAJA") = GlobalCaja
        drCAB("STATUS") = "A"
        drCAB("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        drCAB("SUBTOTAL_ANTES_DESC") = Total
        drCAB("DESCUENTO_PORC") = 0
        drCAB("DESCUENTO_MONTO") = 0
        drCAB("SUBTOTAL_DESP_DESC") = Total
        drCAB("IVA") = 0
        drCAB("IEPS") = 0
        drCAB("TOTAL") = Total
        drCAB("TOTALANTESDESC") = TotalSinIMP
        drCAB("TOTALPRECIO1") = Total
        drCAB("PAGO") = Total
        drCAB("CAMBIO") = 0
        ' In credit sales PAGO is the total minus the credited amount. Example: Total 500 with
        ' MontoCredito 200 stores PAGO 300. FORMA_PAGO is TipoNota here, "CRED" for CreditoCxC,
        ' and "CONT" otherwise.
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            drCAB("CLIENTE") = ClienteCredito
            drCAB("PAGO") = Total - modPOS.MontoCredito
            drCAB("CAMBIO") = 0
        Else
            If CreditoCxC Then
                Fpago = "CRED"
                drCAB("CLIENTE") = ClienteCredito
                drCAB("PAGO") = Total - modPOS.MontoCredito
                drCAB("CAMBIO") = 0
            Else
                drCAB("CLIENTE") = txtCliente.Texto
                Fpago = "CONT"
            End If
        End If

        drCAB("CLIENTE") = txtCliente.Texto
        drCAB("FORMA_PAGO") = Fpago
        drCAB("OBSERVACIONES") = Observaciones
        drCAB("VENDEDOR") = Usuario
        drCAB("AREA") = Area
        dtCAB.Rows.Add(drCAB)

        Dim dtPart As New DataTable
        Dim GrabaIeps As Boolean = False
        dtPart = oCrear.Partidas(False, GrabaIeps)
        Dim drPart As DataRow
        'Inserta las partidas
        Dim TotalSIVA As Double = 0

        ' Every grid row becomes a PARTIDAS row, separators included. Their empty CANTIDAD becomes
        ' 0 through Val, so their amounts are 0.
        For p = 0 To grid.Rows.Count - 1
            Cantidad = Val(grid.Item("CANTIDAD", p).Value)
            Descripcion = grid.Item("DESCRIPCION", p).Value

            Dim Codigo As String = grid.Item("CODIGO", p).value
            Dim Cod As String = Codigo
            drPart = dtPart.NewRow
            drPart("TIPO_PROCTO") = "I"
            drPart("NUM_PARTIDA") = p + 1
            drPart("CODIGO") = Codigo
            drPart("PRECIO_LISTA") = grid.Item("PRECIO", p).Value
            drPart("PRECIO_SIVA") = grid.Item("PRECIO", p).Value
            drPart("CANTIDAD") = Cantidad
            drPart("SUBTOTAL_ANTES_DESC") = grid.Item("PRECIO", p).Value * Cantidad
            drPart("DESCUENTO_UNI") = 0
            drPart("IVA_PORC") = 0
            drPart("IEPS_PORC") = 0
            drPart("DESCUENTO_PORC") = 0
            drPart("UMEDIDA") = "KG"
            drPart("PRECIO_CON_DESC") = grid.Item("PRECIO", p).Value
            drPart("DESCUENTO") = 0
            drPart("SUBTOTAL_DESP_DESC") = grid.Item("PRECIO", p).Value * Cantidad
            drPart("IVA") = 0
            drPart("IEPS") = 0
            drPart("TOTAL") = grid.Item("PRECIO", p).Value * Cantidad
            drPart("PRECIO1") = grid.Item("PRECIO", p).Value

            ' The cost is read inside the same transaction, so it sees any stock exits already
            ' applied above.
            Dim Costo As Double = cnn.DameCosto(Cod, ocnn, tran, 0)
            drPart("COSTO") = Costo
            drPart("OBSERVACIONES") = grid.Item("OBSERVACIONES", p).Value
            drPart("PRECIO_POLITICA") = grid.Item("PRECIO", p).Value
            dtPart.Rows.Add(drPart)
            TotalSIVA += grid.Item("PRECIO", p).Value * Cantidad


        Next
        ' Replaces the header's TOTALPRECIO1 with the sum of price times quantity over all rows.
        dtCAB(0)("TOTALPRECIO1") = TotalSIVA

        Dim oNotas As New clsNotas

        ' The ID returned here keys the address and observation updates and the income rows that
        ' follow.
        IDNota = oNotas.GrabaDoctoAtomico(dtCAB, dtPart, ocnn, tran, False, False)
        If Len(Direccion) > 0 Then
            cnn.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, ocnn, tran)
        End If
        If Len(Observaciones) > 0 Then
            cnn.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & IDNota, ocnn, tran)
        End If

        ' Ingresos
        oNotas.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, ocnn, tran, IDNota, True)
        ' Every credit variant adds MontoCredito to SALDO of ClienteCredito, within the same
        ' transaction.
        If VentaCredito Or HayCredito Or CreditoCxC Then
            cnn.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & modPOS.MontoCredito & " WHERE CLAVE='" & Replace(modPOS.ClienteCredito, "'", "''") & "'", ocnn, tran)
        End If
        oNotas = Nothing
        tran.Commit()
        ocnn.Close()
        Grabado = 1
        ' Order-level text is cleared after the commit so the next note does not inherit it.
        Direccion = ""
        Observaciones = ""
        IDP = 0
        Grabado = IDNota
        Return (Grabado)
    End Function

    ''' <summary>
    ''' Saves the grid as an open note: STATUS "M", DOCTO_VENTA "Mesero", and no payment or payment
    ''' form. When TIPOCAJA is "COBROS" it writes to CABEZAS_PAGOS and PARTIDAS_PAGOS. An edited
    ''' note is deleted and rewritten inside the same transaction. On a positive ID it advances the
    ''' folio and clears the form through NuevaNota.
    ''' </summary>
    Private Function GrabarAbierta() As Long
        Dim Costo As Double
        Dim Grabado As Long = 0

        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim CABEZAS, PARTIDAS As String
        If TIPOCAJA = "COBROS" Then
            CABEZAS = "CABEZAS_PAGOS"
            PARTIDAS = "PARTIDAS_PAGOS"
        Else
            CABEZAS = "CABEZAS"
            PARTIDAS = "PARTIDAS"
        End If
        If Not cnn.Conexion(ocnn) Then
            Exit Function
        End If
        Dim tran As SqlClient.SqlTransaction
        tran = ocnn.BeginTransaction("ABIERTA")

        Dim TotalSinIMP As Double = 0

        ' The date is captured once, so the header carries the value shown when saving started.
        Dim D As Date = txtFecha.Fecha
        If AbiertaCargada Then
            ' Deleting the old rows inside the transaction means the note is either replaced as a
            ' whole or left intact.
            cnn.EjecutaSQLAtomico("DELETE FROM " & CABEZAS & " WHERE ID=" & IDNota, ocnn, tran)
            cnn.EjecutaSQLAtomico("DELETE FROM " & PARTIDAS & " WHERE IDVENTA=" & IDNota, ocnn, tran)
        End If
        ' Inserta el registro en la tabla de CABEZ
        Dim oCrear As New clsCrearTablas.clsCrearTablas

        Dim dtCAB As New DataTable
        dtCAB = oCrear.Cabeza
        Dim drCAB As DataRow
        drCAB = dtCAB.NewRow
        drCAB("TIPO") = NotaActual
        drCAB("FECHA") = D
        drCAB("FOLIO") = txtFolio.Texto
        drCAB("HORA") = TimeOfDay
        drCAB("USUARIO") = txtUsuario.Texto
        drCAB("CLIENTE") = txtCliente.Texto
        drCAB("CAJA") = GlobalCaja
        drCAB("STATUS") = "M"
        drCAB("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        drCAB("DOCTO_VENTA") = "Mesero"
        drCAB("OBSERVACIONES") = Observaciones
        drCAB("VENDEDOR") = ""
        drCAB("SUCURSAL") = ""
        drCAB("SUBTOTAL_ANTES_DESC") = Total
        drCAB("DESCUENTO_PORC") = 0
        drCAB("DESCUENTO_MONTO") = 0
        drCAB("SUBTOTAL_DESP_DESC") = Total
        drCAB("IVA") = 0
        drCAB("IEPS") = 0
        drCAB("TOTAL") = Total
        drCAB("TOTALANTESDESC") = TotalSinIMP
        drCAB("TOTALPRECIO1") = 0
        drCAB("PAGO") = 0
        drCAB("CAMBIO") = 0
        drCAB("FORMA_PAGO") = ""
        dtCAB.Rows.Add(drCAB)

        Dim dtPart As New DataTable
        dtPart = oCrear.Partidas(False, False)
        Dim drPart As DataRow
        'Inserta las partidas
        Dim CuantosNuevos As Integer = 0

        For p = 0 To grid.Rows.Count - 1
            ' Both tax rates are 0, so PRECIO_SIVA equals the list price and the IVA and IEPS
            ' amounts are 0.
            Dim oD = PrecioSINImp(grid.Item(grid.Columns("PRECIO").Index, p).Value, 0, 0)

            Cantidad = Val(grid.Item(grid.Columns("CANTIDAD").Index, p).Value)
            Descripcion = grid.Item(grid.Columns("DESCRIPCION").Index, p).Value

            drPart = dtPart.NewRow

            drPart("TIPO_PROCTO") = "I"
            drPart("NUM_PARTIDA") = p + 1
            drPart("CODIGO") = grid.Item(grid.Columns("CODIGO").Index, p).value
            drPart("PRECIO_LISTA") = grid.Item(grid.Columns("PRECIO").Index, p).value
            drPart("PRECIO_SIVA") = oD.Precio
            ' Separator rows hold an empty quantity, and any non-positive quantity is stored as 0.
            If Val(grid.Item("CANTIDAD", p).Value) > 0 Then
                drPart("CANTIDAD") = grid.Item(grid.Columns("CANTIDAD").Index, p).value
            Else
                drPart("CANTIDAD") = 0
            End If
            drPart("SUBTOTAL_ANTES_DESC") = oD.Precio * Cantidad
            drPart("DESCUENTO_UNI") = 0
            drPart("IVA_PORC") = 0
            drPart("IEPS_PORC") = 0
            drPart("DESCUENTO_PORC") = 0
            drPart("UMEDIDA") = "NA"
            drPart("PRECIO_CON_DESC") = oD.Precio
            drPart("DESCUENTO") = 0
            drPart("SUBTOTAL_DESP_DESC") = oD.Precio * Cantidad
            drPart("IVA") = oD.IVA * Cantidad
            drPart("IEPS") = oD.IEPS * Cantidad
            drPart("TOTAL") = oD.Precio * Cantidad
            drPart("PRECIO1") = grid.Item(grid.Columns("PRECIO").Index, p).Value
            drPart("OBSERVACIONES") = grid.Item("OBSERVACIONES", p).Value
            drPart("COSTO") = Costo
            Dim Precio As Double = grid.Item(grid.Columns("PRECIO").Index, p).Value()
            ' AUX carries "X" for rows loaded from the earlier note and "" for rows added in this
            ' session.
            drPart("AUX") = grid.Item("STATUS", p).value
            drPart("PRECIO_POLITICA") = Precio
            dtPart.Rows.Add(drPart)
            If grid.Item("STATUS", p).value = "" Then
                CuantosNuevos += 1
            End If

        Next

        Dim oNotas As New clsNotas
        Dim Pago As Boolean = False
        ' The Pago flag passed to GrabaDoctoAtomico is True only for the "COBROS" cash type.
        If TIPOCAJA = "COBROS" Then
            Pago = True
        End If
        IDNota = oNotas.GrabaDoctoAtomico(dtCAB, dtPart, ocnn, tran, Pago, False)

        oNotas = Nothing
        tran.Commit()
        ocnn.Close()
        Cursor = Cursors.Default
        ' The folio advances only when a note ID came back. IDNota is overwritten with the result
        ' in either case.
        If IDNota > 0 Then
            GrabaFolio()
            NuevaNota()
        End If
        Grabado = IDNota
        Return Grabado
    End Function

    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        txtCodigo.Enfoca()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    ''' <summary>
    ''' Runs the Y cut only with CorteY access, and only while txtTotal.Tag is not positive, meaning
    ''' no order is under way.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then
            Exit Sub
        End If

        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)

        Else
            Dim FCorteY As New frmCorteY2020
            FCorteY.ShowDialog()
            txtCodigo.Enfoca()
        End If
    End Sub

    ''' <summary>
    ''' Swallows every key, so the total cannot be typed over.
    ''' </summary>
    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Closes without asking when nothing was added or the grid is empty. Otherwise it asks for
    ''' confirmation, and on refusal returns focus to the code box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not HayMovimiento Then
            Close()
        Else

            If grid.Rows.Count = 0 Then
                Close()
            Else

                If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) Then
                    Close()
                Else
                    txtCodigo.Enfoca()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps a list row to a Partidas entry, two list rows per entry. An odd row is moved back to
    ''' the even one and then halved; for instance, Fila 5 becomes 4 and then 2. On Ok it subtracts
    ''' that entry's amount from Total and shifts the later entries down one place.
    ''' </summary>
    Private Sub lista_Click1(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Fila As Integer = 0
        If Fila = -1 Then
            Exit Sub
        End If
        If Fila Mod 2 = 1 Then
            Fila -= 1
        End If
        Dim Indice As Integer = Fila
        Fila \= 2
        Dim Fedit As New frmEditar
        Fedit.Descripcion = Partidas(Fila).Descripcion
        Fedit.Cantidad = Partidas(Fila).Cantidad
        Fedit.ShowDialog()
        If Fedit.Ok Then
            Total -= (Partidas(Fila).Cantidad * Partidas(Fila).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart -= 1
            For x = Fila To ContPart - 1
                Partidas(x) = Partidas(x + 1)
            Next
        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Returns to the previous page and draws all 36 of its slots without a bound check. A page
    ''' before the current one is always full, because a further page can exist only after 36
    ''' products.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim i As Integer = 36 * Pagina + 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        While i <= 36 * Pagina + 36
            BotonProductos(i)
            i += 1
        End While
        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws the next page up to the last product. Example: with 50 products (Indice 51) page 1
    ''' draws slots 37 to 50. Then i reaches 51, which is not less than 51, so btnSig is disabled.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Dim i As Integer = 36 * Pagina + 1
        While i <= 36 * Pagina + 36 And i < Indice
            BotonProductos(i)
            i += 1
        End While
        If i < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    ''' <summary>
    ''' Draws text on a print page. With Derecha alignment the text is right- and bottom-aligned
    ''' inside an 80-pixel-wide box starting at X, so it ends at X + 80. Any other alignment draws
    ''' from (X, Y). The font and format are disposed after each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim fuente As Font = New Font("Arial", Tamaño)
        Dim sf As New StringFormat
        If Alineación = sAlineacion.Derecha Then
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, New Rectangle(X, Y, 80, fuente.Height), sf)
        Else
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, X, Y)
        End If
        fuente.Dispose() : sf.Dispose()
    End Sub

    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmc As New frmCreditos
        frmc.Show()
    End Sub

    ''' <summary>
    ''' Saves the order as an order or delivery. A zero total is refused. frmDatosPedido supplies
    ''' the address, observations, income table and note type, and the address and observations are
    ''' kept in the fields Grabar writes. An edited note is deleted from the tables chosen by
    ''' TIPOCAJA before Grabar runs, outside Grabar's transaction. The folio advances and the form
    ''' clears only when Grabar returns an ID.
    ''' </summary>
    Private Sub btnPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Vender0 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", False)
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

            If AbiertaCargada Then
                ' Elimina la nota anterior
                Dim cnn As New clsConexiones.clsConexiones
                Dim ocnn As New SqlClient.SqlConnection
                cnn.Conexion(ocnn)
                If TIPOCAJA = "COBROS" Then
                    cnn.EjecutaSQL("DELETE FROM CABEZAS_PAGOS WHERE ID=" & IDNota, ocnn)
                    cnn.EjecutaSQL("DELETE FROM PARTIDAS_PAGOS WHERE IDVENTA=" & IDNota, ocnn)
                Else
                    cnn.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, ocnn)
                    cnn.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, ocnn)
                End If
                ocnn.Close()
            End If
            Cursor = Cursors.WaitCursor

            Dim Ok As Long = Grabar(FPP.dtIng, FPP.TipoNota)
            If Ok > 0 Then
                GrabaFolio()
                NuevaNota()
                Cursor = Cursors.Default
            End If
        End If
    End Sub

    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CPZ As New frmConsultasPedidos2
        CPZ.Show()
    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Ins As New clsInventario.clsInventario
        Ins.NuevoCodigoTouch(True)
    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmc As New clsClientes.clsClientes
        frmc.NuevoCliente(False)
    End Sub

    Private Sub btnPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ff As New frmCargarPedidos2
        ff.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens frmPreciosComanda for the current row, except for rows loaded from an earlier note
    ''' ("X"). Quitar removes the row; Ok stores the new quantity and recomputes its TOTAL. Totales
    ''' runs in every case, so txtTotal matches the grid afterwards.
    ''' </summary>
    Private Sub GridListado_CellContentClick(ByVal sender As Object, ByVal e As EventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Or grid.Rows.Count = 0 Then Exit Sub
        Dim Fila As Integer = grid.CurrentRow.Index

        If Fila = -1 Then
            Exit Sub
        End If
        If grid.Item("STATUS", Fila).Value = "X" Then
            Exit Sub
        End If
        Dim Fedit As New frmPreciosComanda
        Fedit.Descripcion = grid.Item("DESCRIPCION", Fila).Value
        Fedit.Cantidad = grid.Item("CANTIDAD", Fila).Value
        Fedit.Codigo = grid.Item("CODIGO", Fila).Value
        Fedit.Ver = True
        Fedit.ShowDialog()
        If Fedit.Quitar Then
            NoMeter = True
            ' The count is set to the size after removal before the row is actually removed.
            lblCuantos.Text = grid.Rows.Count - 1
            grid.Rows.RemoveAt(Fila)
            NoMeter = False
        ElseIf Fedit.Ok Then
            grid.Item("CANTIDAD", Fila).Value = Fedit.Cantidad
            grid.Item("TOTAL", Fila).Value = grid.Item("CANTIDAD", Fila).Value * grid.Item("PRECIO", Fila).Value
        End If
        Totales()
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Pays the whole order in cash. It builds a one-row INGRESOS table whose CANTIDAD and IMPORTE
    ''' both equal the total, with concept "EFECT". Then it deletes any edited note and saves
    ''' through Grabar with the default "CONT" type. If IMPRIME2020 is set in Conf.ini, the saved
    ''' note is printed. A zero ID from Grabar stops everything before the folio advances or the
    ''' form closes.
    ''' </summary>
    Private Sub btnMovs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPagar.Click
        Dim dblTotal As Double = Val(txtTotal.Tag)
        Dim EsPago As Boolean = True

        Pago = Val(txtTotal.Tag)
        Cambio = 0
        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Pago, "#,##0.00")

        Cursor = Cursors.WaitCursor
        Dim dt As New DataTable("INGRESOS")
        dt.Columns.Add("TIPO")
        dt.Columns.Add("CONCEPTO")
        dt.Columns.Add("REFERENCIA")
        Dim CantColumn As New DataColumn("CANTIDAD")
        ' CANTIDAD and IMPORTE are typed Double, and the other columns are strings.
        CantColumn.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(CantColumn)

        Dim ImpColumn As New DataColumn("IMPORTE")
        ImpColumn.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(ImpColumn)
        dt.Columns.Add("STATUS")

        Dim dr As DataRow
        dr = dt.NewRow
        dr("TIPO") = "I"
        dr("REFERENCIA") = txtFolio.Texto
        dr("CONCEPTO") = "EFECT"
        dr("CANTIDAD") = dblTotal
        dr("IMPORTE") = dblTotal
        dr("STATUS") = "A"
        dt.Rows.Add(dr)

        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)

        If AbiertaCargada Then
            ' Elimina la nota anterior
            cnn.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, ocnn)
            ' These deletes run on their own before Grabar opens its transaction, so a failed
            ' Grabar leaves the old note removed.
            cnn.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, ocnn)
            ocnn.Close()
        End If

        IDNota = Grabar(dt)
        If IDNota = 0 Then Exit Sub
        Dim Imprimir As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
        If Imprimir Then
            Dim oCB As New clsTermica80.clsTermica
            oCB.ImprimeGartevik(IDNota, False)
        End If
        ' GrabaFolio writes the on-screen folio plus one, NuevaNota clears the order, and
        ' DameFolio then reads that new folio back onto the screen.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        Cursor = Cursors.Default
        Me.Ok = True
        Libre = True
        formEvento.Close()
        Close()


    End Sub

    ''' <summary>
    ''' Adds a "---" separator after the last row, unless the grid is empty or already ends with
    ''' one.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Cuantos As Integer = grid.Rows.Count
        If Cuantos = 0 Then Exit Sub
        Cuantos -= 1
        If grid.Item("CODIGO", Cuantos).Value = "---" Then
            Exit Sub
        End If
        Mete("---", "---", 1, "", 0)
    End Sub

    ''' <summary>
    ''' Deletes the selected row after confirmation. Rows loaded from an earlier note and separators
    ''' are refused. The total is recomputed from PRECIO times Val(CANTIDAD), so separators with an
    ''' empty quantity add 0.
    ''' </summary>
    Private Sub btnDelPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPartida.Click
        If grid.CurrentRow.Index < 0 Then Exit Sub
        Dim Indice As Integer = grid.CurrentRow.Index
        If Indice = -1 Then
            Exit Sub
        End If
        If grid.Item("STATUS", Indice).Value = "X" Then
            Exit Sub
        End If
        If grid.Item("CODIGO", Indice).Value = "---" Then
            Exit Sub
        End If
        If Not Mensaje.Mensaje("¿Eliminar la partida seleccionada?", "", True, True, True) Then
            Exit Sub
        End If
        grid.Rows.RemoveAt(Indice)

        Dim T As Double = 0
        For r = 0 To grid.Rows.Count - 1
            T += (grid.Item("PRECIO", r).Value) * Val(grid.Item("CANTIDAD", r).Value)
        Next
        Total = T
        txtTotal.Text = Format(T, "#,##0.00")
        txtTotal.Tag = T
    End Sub

    Private Sub btnConsulta_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the order query only when Acceso grants the permission passed.
        If Acceso.Acceso(655, False, "") Then
            Dim CPZ As New frmConsultasPedidos2
            CPZ.Show()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed or scanned code and adds it. INVENTARIO is searched by CODIGO or CODIGO2.
    ''' If there is no match, ALTERNOS maps CODALTERNO to a base code and an EQUIVALENCIA quantity,
    ''' and the loop searches again with them. Example: an alternate code with EQUIVALENCIA 12 adds
    ''' the base product with quantity 12. Products with BOOLLIBRE1 set go through
    ''' frmPreciosUniversal, whose chosen quantity and price replace Cant and the list price.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        If txtCodigo.Texto = "" Then Exit Sub
        Dim Codigo As String = txtCodigo.Texto
        Dim Cant As Double = 1
        Dim cnn As New clsConexiones.clsConexiones
        Dim ocnn As New SqlClient.SqlConnection
        cnn.Conexion(ocnn)
        Dim dt As New DataTable
        Do
            dt = cnn.LeerSQL("SELECT DESCRIPCION, PRECIO" & Precio & " AS PRECIO, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, TXTLIBRE1  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' OR CODIGO2='" & Replace(Codigo, "'", "''") & "'", ocnn)
            If dt.Rows.Count > 0 Then
                ocnn.Close()
                ' Plain products are added directly at the price column selected by Precio.
                If dt(0)("BOOLLIBRE1") = False Then
                    Mete(Codigo, dt(0)("DESCRIPCION"), Cant, "", dt(0)("PRECIO"))
                Else
                    Dim Fprecios As New frmPreciosUniversal
                    Fprecios.Precio1 = dt(0)("PRECIO1")
                    Fprecios.Precio2 = dt(0)("PRECIO2")
                    Fprecios.Precio3 = dt(0)("PRECIO3")
                    Fprecios.Precio4 = dt(0)("PRECIO4")
                    Fprecios.Precio5 = dt(0)("PRECIO5")
                    Fprecios.Codigo = Codigo
                    Fprecios.Descripcion = dt(0)("DESCRIPCION")
                    Fprecios.SePesa = True
                    Fprecios.Imagen = dt(0)("TXTLIBRE1")
                    Fprecios.ShowDialog()
                    If Fprecios.Ok Then
                        Mete(Codigo, dt(0)("DESCRIPCION"), Fprecios.ValorNuero, "", Fprecios.Precio)
                    End If
                End If

                Exit Do
            Else
                dt = cnn.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", ocnn)
                If dt.Rows.Count > 0 Then
                    Codigo = dt(0)(0)
                    Cant = dt(0)(1)
                Else
                    ' Producto no existe
                    ocnn.Close()
                    ' An unknown code shows a non-modal message and adds nothing.
                    FMensajeRetiro = New frmMensaje
                    FMensajeRetiro.Mensaje = "No se encontro el código"
                    FMensajeRetiro.Show()
                    Exit Do
                End If
            End If
        Loop
        ' The box is cleared and refocused after every attempt, ready for the next scan.
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Opens the inventory search for sales. A chosen code is put in the box and processed through
    ''' txtCodigo_Avanza as if it had been typed.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim frm As New AyudaInventario.clsAyudaInventario
        frm.TD = AyudaInventario.clsAyudaInventario.TipoDocto.VENTAS
        txtCodigo.ActualizaDato()
        frm.Mostrar2018(txtCodigo.Texto, True)
        If frm.Ok Then
            txtCodigo.Texto = frm.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()
        End If
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Each resize only starts tmrIniciar. Its first tick switches the timer off and focuses the
    ''' code box, so a burst of resizes sets focus once.
    ''' </summary>
    Private Sub frmAlmacenTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        tmrIniciar.Enabled = True
    End Sub

    Private Sub tmrIniciar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrIniciar.Tick
        tmrIniciar.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lblEvento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEvento.Click

    End Sub

End Class

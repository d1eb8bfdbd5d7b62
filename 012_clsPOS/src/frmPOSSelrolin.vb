' Runs a touch-screen order screen that builds a note in a grid from product buttons and saves it
' either as an open note or as a paid sale. On load it reads LINEAS to create one button per
' product line, then fills Catalogo from INVENTARIO for the chosen line and lays out up to 36
' product buttons per page, paged with btnAnt and btnSig. A product click goes through option
' dialogs into Mete, which appends a grid row and calls Totales to keep Total and txtTotal in
' step. btnGrabar saves through GrabarAbierta, and btnPagar and btnPedido save through Grabar;
' each of those two functions writes inside one database transaction. After a save, GrabaFolio,
' NuevaNota and DameFolio run in that order to advance the folio kept in Folios.fol and clear the
' note, while the grid, Total, IDNota, AbiertaCargada and HayMovimiento carry the note's state
' between all these paths.
Option Explicit On
Imports BigText
Imports System.Data.SqlClient
Imports ReportesImpresiones
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports clsConexiones
Imports ClassLibrary1
Imports clsPOS.modPOS

Public Class frmPOSSelrolin

#Region "Variables de la forma"
#Region "Estructuras"
    ''' <summary>
    ''' One entry per product of the line on screen. Catalogo is filled from index 1, so a button's
    ''' catalogue index is used directly and entry 0 stays empty.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Imagen As String
        Dim Precio As Double
        'Si es TRUE, estos productos cuentan con presentaciones
        Dim Presentaciones As Boolean
    End Structure
    ''' <summary>
    ''' Item record used only by NuevaNota, which resets the array, and by lista_Click1; the live
    ''' items of the note are the grid rows.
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
    ''' Used by ImprimeTexto, where only Derecha changes the drawing; the other values draw the text
    ''' at the given point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
    ''' <summary>
    ''' Result of PrecioSINImp: the unit price without taxes plus the IEPS and IVA amounts for one
    ''' unit.
    ''' </summary>
    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure
#End Region
    ''' <summary>
    ''' Becomes True on the first Mete call. It decides whether a separator row is inserted first,
    ''' and whether btnGrabar and Button1 simply close the form.
    ''' </summary>
    Private HayMovimiento As Boolean = False
    Public Ok As Boolean
    Public Editar As Boolean
    ''' <summary>
    ''' Set by the caller when Editar is True to pick the note to reload; after each save it holds
    ''' the ID returned by GrabaDoctoAtomico, which the printing calls then use.
    ''' </summary>
    Public IDNota As Long

    ''' <summary>
    ''' strCaption, strTag, oBoton and ImagenLinea are parallel: position N in each belongs to row N
    ''' of LINEAS in ORDEN order.
    ''' </summary>
    Private strCaption() As String
    Private strTag() As String

    ''' <summary>
    ''' Layout cursor shared by BotonDinamico and BotonProductos; every caller that lays out a page
    ''' of products first resets intLeft to Inc.
    ''' </summary>
    Private Cont As Integer = 0
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim txtLinea As String
    Dim Linea As String
    Dim Marca As String
    Public Pago As Double
    Public Cambio As Double

    ''' <summary>
    ''' Note type written to TIPO and REFERENCIA of the header and used as the key into Ticket.ini.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO"

    Dim FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based page of product buttons; page p shows catalogue indices 36p+1 through 36p+36.
    ''' </summary>
    Private Pagina As Integer = 0
    Private IDDetalle As Integer
    ''' <summary>
    ''' True when the note came from the database; the save paths then delete the old header and
    ''' items before writing the note again under a new ID.
    ''' </summary>
    Private AbiertaCargada As Boolean = False
    Public Observaciones As String = ""
    Public Direccion As String = ""

    ''' <summary>
    ''' These flags, together with HayCredito, decide which FORMA_PAGO and PAGO Grabar writes.
    ''' </summary>
    Dim VentaCredito As Boolean = False
    Dim IDP As Long
    Dim CreditoCxC As Boolean = False
    Dim Fpago As String


    Dim Partidas() As sPartidas

    ''' <summary>
    ''' Sized in CargaVerdura and Evento to the product count of the line, with upper bound equal to
    ''' that count so indices 1..count fit.
    ''' </summary>
    Private Catalogo() As sCatalogo
    Private oBoton() As Button
    Private oBotonInv() As btnSelrolin.btnSelrolin
    Private lblPrecios() As Label
    Private ImagenLinea() As String
    Private ContProv As Integer
    Private IconoLinea As String
    ''' <summary>
    ''' Pixel margin used as the start position of each product row and in the step between product
    ''' buttons.
    ''' </summary>
    Private Inc As Integer = 6
    ''' <summary>
    ''' Sum of the grid TOTAL column; txtTotal shows it formatted and keeps the raw number in Tag,
    ''' which other handlers read back with Val.
    ''' </summary>
    Private Total As Double
    Private PP() As String
    Private ContPart As Integer
    Private NoMeter As Boolean
    ''' <summary>
    ''' First catalogue index left off the first page when a line has more than 36 products.
    ''' </summary>
    Private UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo entry, so product count plus one; paging stops when the
    ''' next index reaches it.
    ''' </summary>
    Private Indice As Integer = 0
    Private ContadorPaginas As Integer
    Private TotalPaginas As Integer
    Private Cuantos As Integer = 0
#End Region


    ''' <summary>
    ''' Appends one item row and recomputes the total. CANTIDAD is pieces times content and TOTAL is
    ''' price times that quantity: Cant 3, Contenido 0.5 and Precio 40 give CANTIDAD 1.5 and TOTAL
    ''' 60. The first real item added to a grid that already has rows, such as a reloaded note, is
    ''' preceded by a "---" separator row.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, Observaciones As String,
                    ByVal Precio As Double, ByVal Contenido As Double)
        '26/oct/2016, si no hay movimiento, mete linea separadora.
        If HayMovimiento = False And grid.Rows.Count > 0 And Descripcion <> "---" Then
            HayMovimiento = True
            ' The nested call passes "---" as description and finds HayMovimiento already True, so
            ' it takes the Else branch and does not recurse again.
            Mete("---", "---", 1, "", 0, 0)
        Else
            HayMovimiento = True
        End If

        Beep()

        NoMeter = True
        grid.Rows.Add()
        grid("DESCRIPCION", Me.grid.Rows.Count - 1).Value = Descripcion
        grid("PIEZAS", Me.grid.Rows.Count - 1).Value = Cant
        ' A separator is added with Cant 1 and Contenido 0, so its CANTIDAD and TOTAL are both 0.
        grid("CANTIDAD", Me.grid.Rows.Count - 1).Value = (Cant * Contenido)
        grid("CODIGO", Me.grid.Rows.Count - 1).Value = Codigo
        grid("OBSERVACIONES", Me.grid.Rows.Count - 1).Value = Observaciones
        grid("PRECIO", Me.grid.Rows.Count - 1).Value = Precio
        grid("CONTENIDO", Me.grid.Rows.Count - 1).Value = Contenido
        grid("TOTAL", Me.grid.Rows.Count - 1).Value = Precio * Cant * Contenido
        Dim RenActiva As Integer = grid.Rows.Count - 1
        ' Selecting the new row and making its first cell current keeps the latest item in view.
        grid.Rows(RenActiva).Selected = True
        grid.CurrentCell = Me.grid.Rows(RenActiva).Cells(0)
        ' The count shown includes separator rows.
        lblCuantos.Text = grid.Rows.Count()
        Totales()
        NoMeter = False
    End Sub

    ''' <summary>
    ''' Rebuilds Total from scratch instead of adding to it, so edits and removals made elsewhere
    ''' are picked up. Val turns the empty TOTAL of separator rows loaded by CargaAnterior into 0.
    ''' </summary>
    Private Sub Totales()
        Dim A As Integer
        Total = 0

        For A = 0 To grid.Rows.Count - 1
            Total += Val(grid("TOTAL", A).Value)
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub

    ''' <summary>
    ''' Columns must exist before any row is added, because Mete and CargaAnterior address cells by
    ''' column name. The product buttons are built before the note is reloaded, because CargaVerdura
    ''' clears the grid.
    ''' </summary>
    Private Sub frmComanda_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns(0).Width = 180
            .Columns.Add("PIEZAS", "PIEZAS")
            .Columns(1).Width = 75
            .Columns.Add("CANTIDAD", "CANTIDAD")
            .Columns(2).Width = 75
            .Columns.Add("CODIGO", "CODIGO")
            ' Numeric indices follow the order of Columns.Add: 3 is CODIGO, 6 CONTENIDO, 7 TOTAL
            ' and 8 STATUS, all hidden.
            .Columns(3).Visible = False
            .Columns.Add("OBSERVACIONES", "OBSERVACIONES")
            .Columns.Add("PRECIO", "PRECIO")
            .Columns.Add("CONTENIDO", "CONTENIDO")
            .Columns(6).Visible = False
            .Columns.Add("TOTAL", "TOTAL")
            .Columns(7).Visible = False
            .Columns.Add("STATUS", "STATUS")
            .Columns(8).Visible = False
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
            .RowTemplate.Height = 44
        End With
        txtUsuario.Texto = GlobalUsuario
        Dim Linea As String
        Dim Row As DataRow
        Dim oData As New clsConexiones.clsConexiones
        Dim dtAux As New DataTable
        Dim Conn As New SqlConnection
        oData.Conexion(Conn)
        ' At least one line must exist, since row 0 is read right after to choose the line loaded
        ' first.
        dtAux = oData.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", Conn)
        Conn.Close()
        Dim CuantasLineas As Integer = dtAux.Rows.Count
        ReDim strCaption(CuantasLineas)
        ReDim strTag(CuantasLineas)
        ReDim oBoton(CuantasLineas)
        Dim Linea1 As String = dtAux(0)("LINEA")
        Dim Imagen As String = dtAux(0)("IMAGEN")
        Dim Indice As Integer = 0
        For Each Row In dtAux.Rows
            ReDim Preserve ImagenLinea(Indice)
            ImagenLinea(Indice) = Row("IMAGEN")
            strCaption(Indice) = Row("LINEA")
            strTag(Indice) = Row("LINEA")
            BotonDinamico(Indice)
            Indice += 1
        Next
        ' The first line in ORDEN is shown when the form opens, with its button in the colour
        ' image.
        CargaVerdura(Linea1, Imagen)

        ' A new note takes its folio from Folios.fol; an edited note is reloaded from IDNota and
        ' marked as loaded so that saving replaces it.
        If Editar = False Then
            Call DameFolio()
        Else
            AbiertaCargada = True
            Call CargaAnterior()
        End If

    End Sub

    ''' <summary>
    ''' Reloads the note IDNota into the grid. The items are joined to INVENTARIO, so an item whose
    ''' code is not in INVENTARIO is not shown. Each row is tagged STATUS "X", which btnDelPartida
    ''' uses to refuse deleting it.
    ''' </summary>
    Private Sub CargaAnterior()
        Dim oData As New clsConexiones.clsConexiones
        Dim dtAux As New DataTable
        Dim Conn As New SqlConnection
        oData.Conexion(Conn)
        Dim Row As DataRow
        Dim SQL As String

        ' The query must return a row; a missing ID stops the reload when row 0 is read.
        SQL = "SELECT FOLIO FROM CABEZAS WHERE ID=" & IDNota
        dtAux = oData.LeerSQL(SQL, Conn)
        txtFolio.Texto = dtAux(0).Item(0)

        ' Items come back in insertion order by PARTIDAS.ID, so separators reappear where they
        ' were saved.
        SQL = "SELECT        TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.OBSERVACIONES, dbo.INVENTARIO.DESCRIPCION, " &
            "dbo.PARTIDAS.PRECIO_LISTA AS PRECIO " &
            " FROM            dbo.CABEZAS INNER JOIN" &
                         " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " &
                         " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" &
                         " WHERE dbo.CABEZAS.ID = " & IDNota & " ORDER BY dbo.PARTIDAS.ID"

        dtAux = oData.LeerSQL(SQL, Conn)
        Conn.Close()
        Dim I As Integer = 0
        Total = 0
        For Each Row In dtAux.Rows
            grid.Rows.Add()
            grid("CODIGO", I).Value = Row("CODIGO")
            grid("PRECIO", I).Value = Row("PRECIO")
            ' Separator rows get empty CANTIDAD and TOTAL, which Val later reads as 0.
            If Row("CODIGO") <> "---" Then
                grid("CANTIDAD", I).Value = Row("CANTIDAD")
                grid("TOTAL", I).Value = grid("PRECIO", I).Value * Val(grid("CANTIDAD", I).Value)
            Else
                grid("CANTIDAD", I).Value = ""
                grid("TOTAL", I).Value = ""
            End If

            grid("DESCRIPCION", I).Value = Row("DESCRIPCION")
            grid("OBSERVACIONES", I).Value = Row("OBSERVACIONES")
            grid("STATUS", I).Value = "X"
            I += 1
            ' Summed from the database values rather than the grid; GrabarAbierta stores
            ' separators with CANTIDAD 0, so they add nothing.
            Total += (Row("CANTIDAD") * Row("PRECIO"))
        Next
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total
    End Sub

    ''' <summary>
    ''' Creates the button for line intIndice at the current intLeft and moves intLeft on. Each
    ''' button is 84 pixels wide and the next starts 82 pixels further right, so buttons 0, 1 and 2
    ''' sit at 0, 82 and 164.
    ''' </summary>
    Private Sub BotonDinamico(intIndice As Integer)

        '16/Dic/2016, habilitamos un pequeño bufer a botones, para que Brirerix siga vendiendo
        Dim Col As Color
        Dim BufButtons As Integer = 72
        Cont = intIndice
        intTop = 2
        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = BufButtons + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' The SALIR line gets its own image; other lines get the black-and-white "bn" variant only
        ' when that file exists.
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") = True Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        '****************************
        panelTop.Controls.Add(oBoton(intIndice))

        If oBoton(intIndice).Text = "SALIR" Then
            oBoton(intIndice).BackColor = Color.Coral
        End If

        ' Evento reads the line from the button's Text and Tag, both taken from LINEAS.LINEA.
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft = intLeft + (BufButtons + 10)
    End Sub
    ''' <summary>
    ''' Puts every line button back to its "bn" image. The old image is disposed first, because an
    ''' image loaded with Image.FromFile keeps its file locked until disposed.
    ''' </summary>
    Private Sub TodosBN()
        Dim A As Integer
        For A = 0 To UBound(ImagenLinea)
            If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(A) & "bn.png") = True Then
                If oBoton(A).Image IsNot Nothing Then oBoton(A).Image.Dispose()
                oBoton(A).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(A) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the products of one line into Catalogo and shows the first page. It also clears the
    ''' grid, so it is only called before a note is built or reloaded.
    ''' </summary>
    Private Sub CargaVerdura(Linea As String, Imagen As String)
        ' Fallback icon name that EventoInv uses when a product has no image file.
        IconoLinea = "1a"
        If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") = True Then
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If

        grid.Rows.Clear()
        ' Product layout starts at the margin; BotonDinamico has already moved intLeft past the
        ' line buttons.
        intLeft = Inc

        Dim Conex As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        Conex.Conexion(Conn)
        Dim dt As New DataTable
        Dim dtPres As New DataTable
        Dim Row
        ' The line name is embedded with single quotes doubled, so a name containing a quote still
        ' forms a valid literal.
        dt = Conex.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO, " &
                            " TXTLIBRE3, TXTLIBRE4, " &
                            " TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2" &
                            " FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", Conn)

        ' Sized so that indices 1 through the product count are valid.
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)
        Indice = 1
        PanelTodos.Controls.Clear()

        For Each Row In dt.Rows

            Catalogo(Indice).Codigo = Row("CODIGO")
            Catalogo(Indice).Precio = Row("PRECIO")
            Catalogo(Indice).Imagen = Row("TXTLIBRE1")
            Catalogo(Indice).Descripción = Row("DESCRIPCION")

            ' One query per product: a product counts as having presentations when at least one
            ' PRESENTACIONES row names it as CODIGO.
            dtPres = Conex.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, " &
                                   "dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 " &
                                    "FROM            dbo.INVENTARIO INNER JOIN " &
                                    " dbo.PRESENTACIONES ON " &
                                    "dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " &
                                    " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Row("CODIGO"), "'", "''") & "'", Conn)
            If dtPres.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If

            Indice += 1
        Next
        Conn.Close()

        Dim B As Integer = 1

        ' Shows at most 36 buttons: with 50 products Indice is 51, the loop stops at B = 37, and
        ' since 37 < 51 the Next button is enabled.
        Do While B <= 36 And B < Indice
            BotonProductos(B)
            B += 1
        Loop

        If B < Indice Then

            Pagina = 0

            UltIndice = B
            btnSig.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Switches to the line of the clicked button. The grid is not touched, so items already on the
    ''' note stay when the line changes.
    ''' </summary>
    Private Sub Evento(sender As Object, e As EventArgs)
        Dim Linea As String
        Linea = sender.text
        ' All line buttons go back to black and white; only the chosen one gets its colour image
        ' in the loop below.
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = Linea
        Me.Linea = sender.tag

        Dim A As Integer
        For A = 0 To UBound(ImagenLinea)
            If Me.Linea = strTag(A) Then
                Dim Imagen As String = ImagenLinea(A)
                If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") = True Then
                    oBoton(A).Image = Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For
            End If
        Next
        '*******************************************************************

        intLeft = Inc
        Dim Conex As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection

        Conex.Conexion(Conn)
        Dim dt As New DataTable
        Dim dtPres As New DataTable
        Dim Row
        ' Same catalogue load as CargaVerdura, using the button's Tag as the line name.
        dt = Conex.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1 AS PRECIO, " &
                            " TXTLIBRE3, TXTLIBRE4, " &
                            " TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2" &
                            " FROM INVENTARIO WHERE LINEA='" & Replace(Me.Linea, "'", "''") & "' ORDER BY NUMLIBRE1, DESCRIPCION", Conn)
        ReDim oBotonInv(dt.Rows.Count)
        ReDim lblPrecios(dt.Rows.Count)
        ReDim Catalogo(dt.Rows.Count)
        PanelTodos.Controls.Clear()
        ' Pagina is reset before the loop, so the page limit below is 36, as in CargaVerdura.
        Indice = 1
        Pagina = 0

        For Each Row In dt.Rows
            Catalogo(Indice).Codigo = Row("CODIGO")
            Catalogo(Indice).Precio = Row("PRECIO")
            Catalogo(Indice).Imagen = Row("TXTLIBRE1")
            Catalogo(Indice).Descripción = Row("DESCRIPCION")
            dtPres = Conex.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, " &
                                   "dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 " &
                                    "FROM            dbo.INVENTARIO INNER JOIN " &
                                    " dbo.PRESENTACIONES ON " &
                                    "dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP " &
                                    " WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(Row("CODIGO"), "'", "''") & "'", Conn)
            If dtPres.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Indice += 1
        Next
        Conn.Close()
        Dim B As Integer = 1
        Do While B <= 36 * Pagina + 36 And B < Indice
            BotonProductos(B)
            B += 1
        Loop

        If B < Indice Then


            Pagina = 0

            UltIndice = B
            btnSig.Enabled = True
        End If

        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Lays out the button for catalogue entry intIndice at the next grid position: six per row,
    ''' 124 pixels between rows. Slot 1 sets intTop but not intLeft, so the caller must reset
    ''' intLeft to Inc before the first button of a page.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Cont = intIndice

        ' Maps a catalogue index to its slot 1..36 on its page. For example, 40 becomes 4 and 145
        ' becomes 1.
        Cont = ((Cont - 1) Mod 36) + 1

        ' Slots 1 to 6 form the top row; slots 7, 13, 19, 25 and 31 start a new row, so slot 8
        ' lands in row 2, column 2.
        If Cont <= 6 Then
            intTop = 0 + Inc
        ElseIf Cont = 7 Or Cont = 13 Or Cont = 19 Or Cont = 25 Or Cont = 31 Or Cont = 37 Then
            intTop += 124
            intLeft = 0 + Inc
        End If
        Dim Col As Color

        Dim NoImagen As Boolean = False
        Dim Imagen As String
        ' The image is Imagen\<TXTLIBRE1>.png when that file exists (Dir returns an empty string
        ' when it does not); otherwise none.png is used and the colour rule below is skipped.
        If Catalogo(intIndice).Imagen <> "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"

            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\none.png"
                NoImagen = True
            End If
        Else
            Imagen = AppPath() & "\Imagen\none.png"
            NoImagen = True
        End If
        ' A new button is made on every layout; the caller clears PanelTodos first, so earlier
        ' pages' buttons do not stay in the panel.
        oBotonInv(intIndice) = New btnSelrolin.btnSelrolin
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 118
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = Imagen
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Precio = Catalogo(intIndice).Precio
        oBotonInv(intIndice).Visible = True

        'si hay imagen, pongo color segun tipo de venta
        If NoImagen Then

        Else
            ' Takes the last two characters of the description.
            Select Case Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2)
                ' Only products with an image get coloured: a description ending in KG gets a
                ' light orange background, one ending in CJ a light blue one, and any other ending
                ' keeps the default.
                Case "KG"
                    oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
                Case "CJ"
                    oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
            End Select
        End If

        PanelTodos.Controls.Add(oBotonInv(intIndice))

        PanelTodos.Controls.Add(lblPrecios(intIndice))
        '****************************

        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If

        ' EventoInv looks the product up in Catalogo by Val(sender.Tag).
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoInv

        ' Step to the next column: button width plus the margin, minus 4.
        intLeft = intLeft + (btnMuestra.Width + Inc - 4)
    End Sub

    ''' <summary>
    ''' Records in Conf.ini that the POS is no longer open.
    ''' </summary>
    Private Sub frmPOSSelrolin_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    ''' <summary>
    ''' Adds the clicked product to the note. With presentations, the chosen presentation supplies
    ''' price and content and the observations dialog supplies the piece count. Otherwise the dialog
    ''' supplies quantity and observations, and product ESP also asks for a price. Cancelling any
    ''' dialog adds nothing.
    ''' </summary>
    Private Sub EventoInv(sender As Object, e As EventArgs, ByVal Indice As Integer)
        Dim NoTraeCodigo As Boolean = False
        Dim Cantidad As Double = 0
        Dim Imagen As String

        ' The image passed to the observations dialog falls back to the line icon when the product
        ' image is missing.
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"

            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        If Catalogo(Val(sender.tag)).Presentaciones Then
            Dim FPres As New frmPresentacionesSelrolin
            FPres.CodigoPadre = Catalogo(Val(sender.tag)).Codigo
            FPres.ShowDialog()
            ' Choosing nothing in the presentations dialog ends the click with nothing added.
            If FPres.Ok Then
                Dim F As New frmObservacionesPlatillo
                F.Descripcion = FPres.Descripcion
                F.ShowDialog()
                If F.Ok = False Then
                    Exit Sub
                Else
                    ' The presentation description goes into OBSERVACIONES; 2 pieces of content 6
                    ' at price 10 give CANTIDAD 12 and TOTAL 120.
                    Mete(Catalogo(Val(sender.tag)).Codigo,
                    Catalogo(Val(sender.tag)).Descripción, F.Cantidad, FPres.Descripcion,
                    FPres.Precio, FPres.Contenido)
                End If
            End If
        Else
            Dim F As New frmObservacionesPlatillo
            F.Descripcion = Catalogo(Val(sender.tag)).Imagen
            F.Codigo = Catalogo(Val(sender.tag)).Codigo
            F.Descripcion = Catalogo(Val(sender.tag)).Descripción
            F.Imagen = Imagen
            F.ShowDialog()
            ' ESP takes its price from frmPreciosComanda; a cancelled dialog or a price of 0 adds
            ' nothing.
            If F.Ok = True And Catalogo(Val(sender.tag)).Codigo = "ESP" Then

                Dim dlgPrecioEsp As New frmPreciosComanda
                dlgPrecioEsp.Codigo = "ESP"
                dlgPrecioEsp.Descripcion = F.Observaciones
                dlgPrecioEsp.ShowDialog()
                If dlgPrecioEsp.Ok = False Or dlgPrecioEsp.Cantidad = 0 Then
                    Exit Sub
                Else
                    ' The typed price is stored in the catalogue entry, which Mete reads below;
                    ' the next ESP click asks again and overwrites it.
                    Catalogo(Val(sender.tag)).Precio = dlgPrecioEsp.Cantidad
                End If

            End If

            ' Non-presentation items always use content 1, so CANTIDAD equals the piece count.
            If F.Ok Then
                Mete(Catalogo(Val(sender.tag)).Codigo,
                Catalogo(Val(sender.tag)).Descripción, F.Cantidad, F.Observaciones,
                Catalogo(Val(sender.tag)).Precio, 1)
            End If
            txtCodigo.Enfoca()
            F = Nothing
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Saves the note as open and prints it. An empty grid does nothing, and a note with no added
    ''' items only closes the form.
    ''' </summary>
    Private Sub btnGrabar_Click(sender As Object, e As EventArgs) Handles btnGrabar.Click
        If grid.Rows.Count = 0 Then Exit Sub
        If HayMovimiento = False Then
            Me.Close()
            Exit Sub
        End If

        ' A cancelled comment keyboard leaves the note unsaved.
        Dim F As New frmTecladoComanda
        F.ShowDialog()
        If F.Ok = False Then Exit Sub
        Observaciones = F.Texto

        Dim ID As Integer
        ' GrabarAbierta also advances the folio and clears the grid when it succeeds, but IDNota
        ' still holds the saved ID for the print below.
        ID = GrabarAbierta()
        If ID > 0 Then
            Dim CT As New clsTermica80.clsTermica
            CT.PrintSelrolin(IDNota)
        End If
        Ok = True
    End Sub
    ''' <summary>
    ''' Empties the grid and resets the totals and the loaded flag, so the next save writes a new
    ''' note instead of replacing one.
    ''' </summary>
    Public Sub NuevaNota()
        Me.Cursor = Cursors.WaitCursor
        Me.lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ReDim Partidas(0)
        Me.txtTotal.Text = "0"
        Me.txtTotal.Tag = 0
        Total = 0
        AbiertaCargada = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Folio counter kept in Folios.fol, section DATOS, key FOLIO; it starts at 1 when the key is
    ''' absent.
    ''' </summary>
    Private Sub DameFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub
    ''' <summary>
    ''' Writes the shown folio plus one, so it must run before DameFolio rereads it: folio 57 stores
    ''' 58 and DameFolio then shows 58.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        EscribirDatosIni(Archivo, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub
    ''' <summary>
    ''' Prints the ticket of IDNota with the template that Ticket.ini assigns to NotaActual; a
    ''' missing entry or file, or any exception, is shown as a message and nothing is printed.
    ''' </summary>
    Private Sub Imprimir()

        Try


            Dim Ruta As String
            Ruta = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Ruta) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If

            If IO.File.Exists(Ruta) = False Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Ruta, "", True, False, True)
                Exit Sub
            End If

            Dim Impresora As New clsTicketPos
            Impresora.Reimpresion = False
            Impresora.IDVenta = IDNota
            Impresora.Pago = CDbl(Val(lblPago.Tag))
            Impresora.Cambio = Cambio
            Impresora.Ruta = Ruta
            Impresora.Imprime(TIPOCAJA)
            Impresora = Nothing

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
    ''' <summary>
    ''' Removes IEPS and then IVA from a gross price and returns the per-unit parts. Price 125.28
    ''' with IEPS 8 and IVA 16 gives base 100, IEPS 8 and IVA 17.28 (16% of 108). With IVA 0 the IVA
    ''' part stays at its default of 0.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        PrecioSINImp.Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        PrecioSINImp.IEPS = PrecioSINImp.Precio * (PORC_IEPS / 100)
        If PORC_IVA > 0 Then PrecioSINImp.IVA = (PrecioSINImp.Precio + PrecioSINImp.IEPS) * (PORC_IVA / 100)
    End Function

    ''' <summary>
    ''' Saves a paid sale in one transaction: optional inventory outflow, header, items, income rows
    ''' from dtFPago and any customer balance change; it returns the new note ID. Exit Function on a
    ''' failed connection returns 0, which callers treat as nothing saved.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, Optional TipoNota As String = "CONT") As Long
        Dim oData As clsConexiones.clsConexiones
        Dim oNota As clsNotas
        Dim Cantidad As Double
        Dim ocrear As clsCrearTablas.clsCrearTablas
        Dim Conn As SqlClient.SqlConnection
        Dim CadSQL As String
        Dim Grabado As Boolean
        Dim I As Integer
        Dim Costo As Double
        Dim Row As DataRow
        Dim RowP As DataRow
        Dim dt As DataTable
        Dim IDDOC As Long = 0
        Dim Partidas As DataTable
        Dim ERR As Boolean
        Dim Trans As SqlClient.SqlTransaction
        Dim Descripcion As String
        Dim TotalAntesDesc As Double = 0
        Dim CodP As String
        I = 0

        oData = New clsConexiones.clsConexiones
        Conn = New SqlClient.SqlConnection

        If oData.Conexion(Conn) = False Then
            Exit Function
        End If

        Trans = Conn.BeginTransaction("COMPRA")

        TotalAntesDesc = 0
        Dim CodProd As String = ""

        ' When GloCadaVenta is set, each non-separator row becomes an outgoing inventory movement
        ' applied inside the same transaction, so it commits or fails with the note.
        If GloCadaVenta Then
            Dim Inve As New clsMinv.clsMinv
            Inve.Inicializa(False, True)
            With Inve
                .CostoPromedio = False
                .UltimoCosto = False
                Dim Codigo As String
                Dim Precio As Double
                Dim Indice As Integer
                ' TotalAntesDesc is only accumulated in this branch; without GloCadaVenta it is
                ' written as 0.
                For Indice = 0 To grid.Rows.Count - 1
                    Codigo = grid("CODIGO", Indice).Value
                    CodP = Codigo
                    Precio = grid("PRECIO", Indice).Value
                    Cantidad = Val(grid("CANTIDAD", Indice).Value)
                    TotalAntesDesc += (grid("PRECIO", Indice).Value * Cantidad)
                    If Len(Codigo) > 0 And Codigo <> "---" Then .AddPartida("V", Codigo, Cantidad, 0, Precio, DameFechaPOS(), "MOSTR", "", txtUsuario.Texto, "",
                                     NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)

                Next
                .SalidaAtomica(DameFechaPOS(), txtFolio.Texto, Conn, Trans, False, False, True)
            End With
        End If

        ocrear = New clsCrearTablas.clsCrearTablas
        dt = ocrear.Cabeza()
        Dim dtRenglon As DataRow = dt.NewRow
        dtRenglon("TIPO") = NotaActual
        dtRenglon("FECHA") = txtFecha.Fecha
        dtRenglon("FOLIO") = txtFolio.Texto
        dtRenglon("HORA") = TimeOfDay
        dtRenglon("USUARIO") = txtUsuario.Texto
        dtRenglon("CLIENTE") = txtCliente.Texto
        dtRenglon("CAJA") = GlobalCaja
        dtRenglon("STATUS") = "A"
        dtRenglon("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        ' Header amounts come from Total, with no discount or tax split.
        dtRenglon("SUBTOTAL_ANTES_DESC") = Total
        dtRenglon("DESCUENTO_PORC") = 0
        dtRenglon("DESCUENTO_MONTO") = 0
        dtRenglon("SUBTOTAL_DESP_DESC") = Total
        dtRenglon("IVA") = 0
        dtRenglon("IEPS") = 0
        dtRenglon("TOTAL") = Total
        dtRenglon("TOTALANTESDESC") = TotalAntesDesc
        dtRenglon("TOTALPRECIO1") = Total
        dtRenglon("PAGO") = Total
        dtRenglon("CAMBIO") = 0
        ' Credit sales charge MontoCredito to the customer: with Total 500 and MontoCredito 200,
        ' PAGO is 300 and the customer's SALDO rises by 200 further down.
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            dtRenglon("CLIENTE") = ClienteCredito
            dtRenglon("PAGO") = Total - MontoCredito
            dtRenglon("CAMBIO") = 0
        ElseIf CreditoCxC Then
            Fpago = "CRED"
            dtRenglon("CLIENTE") = ClienteCredito
            dtRenglon("PAGO") = Total - MontoCredito
            dtRenglon("CAMBIO") = 0
        Else
            dtRenglon("CLIENTE") = txtCliente.Texto
            Fpago = "CONT"
        End If
        ' Whatever branch ran above, CLIENTE is written as MOSTR.
        dtRenglon("CLIENTE") = "MOSTR"
        dtRenglon("FORMA_PAGO") = Fpago
        dtRenglon("OBSERVACIONES") = Observaciones
        dtRenglon("VENDEDOR") = ""
        dt.Rows.Add(dtRenglon)

        Partidas = New DataTable
        Partidas = ocrear.Partidas(False, False)
        Dim PRECIO1 As Double = 0 'Sumatoria de precios de lista
        ' Every grid row becomes an item, separators included, numbered from 1 in grid order.
        For I = 0 To grid.Rows.Count - 1

            Cantidad = Val(grid("CANTIDAD", I).Value)
            Descripcion = grid("DESCRIPCION", I).Value
            CodProd = grid("CODIGO", I).Value
            CodP = CodProd
            RowP = Partidas.NewRow
            RowP("TIPO_PROCTO") = "I"
            RowP("NUM_PARTIDA") = I + 1
            RowP("CODIGO") = CodProd
            RowP("PRECIO_LISTA") = grid("PRECIO", I).Value
            RowP("PRECIO_SIVA") = grid("PRECIO", I).Value
            RowP("CANTIDAD") = Cantidad
            RowP("SUBTOTAL_ANTES_DESC") = (grid("PRECIO", I).Value * Cantidad)
            RowP("DESCUENTO_UNI") = 0
            RowP("IVA_PORC") = 0
            RowP("IEPS_PORC") = 0
            RowP("DESCUENTO_PORC") = 0
            RowP("UMEDIDA") = "KG"
            RowP("PRECIO_CON_DESC") = grid("PRECIO", I).Value
            RowP("DESCUENTO") = 0
            RowP("SUBTOTAL_DESP_DESC") = (grid("PRECIO", I).Value * Cantidad)
            RowP("IVA") = 0
            RowP("IEPS") = 0
            RowP("TOTAL") = (grid("PRECIO", I).Value * Cantidad)
            RowP("PRECIO1") = grid("PRECIO", I).Value
            ' The cost is read through the open transaction so it sees movements written earlier
            ' in it.
            Costo = oData.DameCosto(CodP, Conn, Trans, 0)
            RowP("COSTO") = Costo
            RowP("OBSERVACIONES") = grid("OBSERVACIONES", I).Value
            RowP("PRECIO_POLITICA") = grid("PRECIO", I).Value
            Partidas.Rows.Add(RowP)
        Next

        dt(0)("TOTALPRECIO1") = PRECIO1

        oNota = New clsNotas
        ' GrabaDoctoAtomico writes header and items and returns the new ID used by the updates
        ' below.
        IDNota = oNota.GrabaDoctoAtomico(dt, Partidas, Conn, Trans, False, False)

        If Len(Direccion) > 0 Then oData.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, Conn, Trans)
        If Len(Observaciones) > 0 Then oData.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & IDNota, Conn, Trans)


        ' Income rows from the payment table are tied to the new note inside the same transaction.
        oNota.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, Conn, Trans, IDNota, True)

        If (VentaCredito Or HayCredito Or CreditoCxC) Then
            ' MontoCredito is concatenated into the SQL as a number and the customer key with
            ' quotes doubled.
            oData.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & MontoCredito & " WHERE CLAVE='" & Replace(ClienteCredito, "'", "''") & "'", Conn, Trans)
        End If
        'Si es una comanda tiene que aparecer en ENVIOS
        If btnPedido.Visible = True And btnPedido.Text = "Pedidos" Then
            If Len(Direccion) = 0 Then Direccion = ""
            oData.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & IDNota, Conn, Trans)
        End If
        oNota = Nothing
        ' Nothing is stored until this commit; an exception before it leaves the transaction
        ' uncommitted.
        Trans.Commit()
        Conn.Close()
        Grabar = 1
        Direccion = ""
        Observaciones = ""

        IDP = 0
        ' The Grabar = 1 above is overwritten here, so callers receive the note ID.
        Grabar = IDNota


    End Function
    ''' <summary>
    ''' Saves the grid as an open note with STATUS "M" in one transaction and returns its ID, or 0
    ''' when no connection can be opened. The COBROS cash type writes to CABEZAS_PAGOS and
    ''' PARTIDAS_PAGOS and marks the note as paid. On success it advances the folio and clears the
    ''' screen.
    ''' </summary>
    Private Function GrabarAbierta() As Long
        Dim oData As clsConexiones.clsConexiones
        Dim oNota As clsNotas
        Dim Cantidad As Double
        Dim ocrear As clsCrearTablas.clsCrearTablas
        Dim Conn As SqlClient.SqlConnection
        Dim I As Integer
        Dim Row As DataRow
        Dim RowP As DataRow
        Dim dt As DataTable
        Dim ERR As Boolean
        Dim FechaMov As Date
        Dim IDDOC As Long = 0
        Dim Partidas As DataTable
        Dim Trans As SqlClient.SqlTransaction
        Dim oCol As DataColumn
        Dim CadSQL As String
        Dim Descripcion As String
        Dim TotalAntesDesc As Double = 0
        Dim Costo As Double

        Dim CABEZAS As String
        Dim TablaPartidas As String

        If TIPOCAJA = "COBROS" Then
            CABEZAS = "CABEZAS_PAGOS"
            TablaPartidas = "PARTIDAS_PAGOS"
        Else
            CABEZAS = "CABEZAS"
            TablaPartidas = "PARTIDAS"
        End If

        oData = New clsConexiones.clsConexiones
        Conn = New SqlClient.SqlConnection

        If oData.Conexion(Conn) = False Then
            Exit Function
        End If

        ' A reloaded note is deleted and written again inside the same transaction, so either both
        ' happen or neither does.
        Trans = Conn.BeginTransaction("ABIERTA")
        FechaMov = txtFecha.Fecha

        If AbiertaCargada Then
            oData.EjecutaSQLAtomico("DELETE FROM " & CABEZAS & " WHERE ID=" & IDNota, Conn, Trans)
            oData.EjecutaSQLAtomico("DELETE FROM " & TablaPartidas & " WHERE IDVENTA=" & IDNota, Conn, Trans)
        End If

        ocrear = New clsCrearTablas.clsCrearTablas
        dt = ocrear.Cabeza()
        Dim dtRenglon As DataRow = dt.NewRow

        dtRenglon("TIPO") = NotaActual
        dtRenglon("FECHA") = FechaMov
        dtRenglon("FOLIO") = txtFolio.Texto
        dtRenglon("HORA") = TimeOfDay
        dtRenglon("USUARIO") = txtUsuario.Texto
        dtRenglon("CLIENTE") = "MOSTR"
        dtRenglon("CAJA") = GlobalCaja
        ' Written with no payment data: PAGO, CAMBIO and TOTALPRECIO1 are 0 and FORMA_PAGO is
        ' empty.
        dtRenglon("STATUS") = "M"
        dtRenglon("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        dtRenglon("DOCTO_VENTA") = "Mesero"
        dtRenglon("OBSERVACIONES") = Observaciones
        dtRenglon("VENDEDOR") = ""
        dtRenglon("SUCURSAL") = ""
        dtRenglon("SUBTOTAL_ANTES_DESC") = Total
        dtRenglon("DESCUENTO_PORC") = 0
        dtRenglon("DESCUENTO_MONTO") = 0
        dtRenglon("SUBTOTAL_DESP_DESC") = Total
        dtRenglon("IVA") = 0
        dtRenglon("IEPS") = 0
        dtRenglon("TOTAL") = Total
        dtRenglon("TOTALANTESDESC") = TotalAntesDesc
        dtRenglon("TOTALPRECIO1") = 0
        dtRenglon("PAGO") = 0
        dtRenglon("CAMBIO") = 0
        dtRenglon("FORMA_PAGO") = ""
        dt.Rows.Add(dtRenglon)

        Partidas = New DataTable
        Partidas = ocrear.Partidas(False, False)

        ' Extra column that keeps the piece count, which the standard item table does not have.
        oCol = New DataColumn("PIEZAS")
        oCol.DataType = System.Type.GetType("System.Double")
        oCol.DefaultValue = 0
        Partidas.Columns.Add(oCol)
        Dim PrecioSIVA As DetalleImpuestos
        I = 0
        For I = 0 To grid.Rows.Count - 1

            ' Tax rates of 0 leave the price unchanged, so every amount below equals the list
            ' price times quantity: price 25 and CANTIDAD 3 give 75.
            PrecioSIVA = PrecioSINImp(grid(grid.Columns("PRECIO").Index, I).Value, 0, 0)

            Cantidad = Val(grid(grid.Columns("CANTIDAD").Index, I).Value)
            Descripcion = grid(grid.Columns("DESCRIPCION").Index, I).Value
            Dim RowPartida As DataRow = Partidas.NewRow
            RowPartida("TIPO_PROCTO") = "I"
            RowPartida("NUM_PARTIDA") = I + 1
            RowPartida("CODIGO") = grid(grid.Columns("CODIGO").Index, I).Value
            RowPartida("PRECIO_LISTA") = grid(grid.Columns("PRECIO").Index, I).Value
            RowPartida("PIEZAS") = Val(grid("PIEZAS", I).Value)
            RowPartida("PRECIO_SIVA") = PrecioSIVA.Precio
            ' Separator rows have an empty or zero CANTIDAD, and they, like any non-positive quantity, are
            ' stored as 0.
            If Val(grid("CANTIDAD", I).Value) > 0 Then
                RowPartida("CANTIDAD") = grid(grid.Columns("CANTIDAD").Index, I).Value
            Else
                RowPartida("CANTIDAD") = 0
            End If

            ' Cantidad comes from Val, so separator rows get 0 amounts.
            RowPartida("SUBTOTAL_ANTES_DESC") = (PrecioSIVA.Precio * Cantidad)
            RowPartida("DESCUENTO_UNI") = 0
            RowPartida("IVA_PORC") = 0
            RowPartida("IEPS_PORC") = 0
            RowPartida("DESCUENTO_PORC") = 0
            RowPartida("UMEDIDA") = "NA"
            RowPartida("PRECIO_CON_DESC") = PrecioSIVA.Precio
            RowPartida("DESCUENTO") = 0
            RowPartida("SUBTOTAL_DESP_DESC") = (PrecioSIVA.Precio * Cantidad)
            RowPartida("IVA") = PrecioSIVA.IVA * Cantidad
            RowPartida("IEPS") = PrecioSIVA.IEPS * Cantidad
            RowPartida("TOTAL") = (PrecioSIVA.Precio * Cantidad)
            RowPartida("PRECIO1") = grid(grid.Columns("PRECIO").Index, I).Value
            RowPartida("OBSERVACIONES") = grid("OBSERVACIONES", I).Value
            RowPartida("COSTO") = Costo
            Dim PrecioPolitica As Double = grid(grid.Columns("PRECIO").Index, I).Value
            RowPartida("PRECIO_POLITICA") = PrecioPolitica
            Partidas.Rows.Add(RowPartida)
        Next

        oNota = New clsNotas
        Dim Pagado As Boolean = False
        ' Only the COBROS cash type saves the open note as already paid.
        If TIPOCAJA = "COBROS" Then Pagado = True
        IDNota = oNota.GrabaDoctoAtomico(dt, Partidas, Conn, Trans, Pagado, False)

        oNota = Nothing
        Trans.Commit()
        Conn.Close()
        Me.Cursor = Cursors.Default
        ' The folio steps must run in this order: GrabaFolio reads the current folio before
        ' NuevaNota clears the screen and DameFolio shows the next one.
        If IDNota > 0 Then
            GrabaFolio()
            NuevaNota()
            DameFolio()
        End If
        GrabarAbierta = IDNota
    End Function

    ''' <summary>
    ''' Keeps keyboard focus on the code box after a resize.
    ''' </summary>
    Private Sub frmPOSTouch_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' One-shot: the timer switches itself off and only returns focus to the code box.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Opens the Y cut only when access is granted and the current note total is 0.
    ''' </summary>
    Private Sub btnCorte_Click(sender As Object, e As EventArgs)

        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub
        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim Y As New frmCorteY2020
        Y.ShowDialog()
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Swallows every key, so the total cannot be typed over.
    ''' </summary>
    Private Sub txtTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Closes without asking when nothing was added or the grid is empty; otherwise asks for
    ''' confirmation and refocuses the code box when refused.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If HayMovimiento = False Then
            Me.Close()
            Exit Sub
        End If
        Dim Columnas As Integer = grid.Rows.Count
        If Columnas = 0 Then
            Me.Close()
            Exit Sub
        End If
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) Then
            Me.Close()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub

    ''' <summary>
    ''' Works on the Partidas array, not the grid. After confirmation it subtracts the item's amount
    ''' from Total and moves every later entry down one place, overwriting entry I.
    ''' </summary>
    Private Sub lista_Click1(sender As Object, e As EventArgs)
        Dim I As Integer
        I = 0
        If I = -1 Then Exit Sub
        If I Mod 2 = 1 Then I -= 1

        Dim S As Integer = I
        I = I \ 2
        Dim F As New frmEditar
        F.Descripcion = Partidas(I).Descripcion
        F.Cantidad = Partidas(I).Cantidad
        F.ShowDialog()
        If F.Ok Then
            Total -= Partidas(I).Cantidad * Partidas(I).Precio
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart -= 1

            For A As Integer = I To ContPart - 1
                Partidas(A) = Partidas(A + 1)
            Next

        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Shows the previous page. No end check against Indice is needed here, because a page that has
    ''' a page after it is always full.
    ''' </summary>
    Private Sub btnAnt_Click(sender As Object, e As EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim A As Integer = 36 * Pagina + 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        ' Page 1 goes back to indices 37 through 72, page 0 to 1 through 36.
        Do While A <= 36 * Pagina + 36
            BotonProductos(A)
            A += 1
        Loop
        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If
        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the next page and enables Next only while products remain. With 80 products, Indice is
    ''' 81: page 1 shows 37-72 and keeps Next on, and page 2 shows 73-80 and stops at 81, which
    ''' turns Next off.
    ''' </summary>
    Private Sub btnSig_Click(sender As Object, e As EventArgs) Handles btnSig.Click

        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Dim A As Integer = 36 * Pagina + 1
        Do While A <= 36 * Pagina + 36 And A < Indice
            BotonProductos(A)
            A += 1
        Loop

        If A < Indice Then

            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If

        btnAnt.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws one line of text on a print page in Arial of the given size. Right alignment draws it
    ''' inside an 80-pixel-wide box starting at X, so the text ends at X + 80; any other alignment
    ''' draws it starting at X, Y.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As PrintPageEventArgs,
                             Optional ByVal Tamaño As Integer = 12)
        Dim Fuente As New Font("Arial", Tamaño)
        Dim Formato As New StringFormat
        If Alineación = sAlineacion.Derecha Then

            Formato.Alignment = StringAlignment.Far
            Formato.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, System.Drawing.Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), Formato)
        Else
            e.Graphics.DrawString(Texto, Fuente, System.Drawing.Brushes.Black, X, Y)
        End If
        ' Font and format are disposed after each call because they are created per call.
        Fuente.Dispose() : Formato.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the credits form without blocking this one.
    ''' </summary>
    Private Sub btnCredito_Click(sender As Object, e As EventArgs)

        Dim FC As New frmCreditos
        FC.Show()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Saves the note as a paid order through the order-data dialog and prints two copies. A total
    ''' of 0 is refused.
    ''' </summary>
    Private Sub btnPedido_Click(sender As Object, e As EventArgs)
        Dim VPC As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", False)

        If Total = 0 Then
            Mensaje.Mensaje("No puedes registrar un pedido en 0", "", True, False, True)
            Exit Sub
        End If

        FPP = New frmDatosPedido
        FPP.TotalaPagar = Total
        FPP.Referencia = NotaActual & "-" & txtFolio.Texto
        FPP.ShowDialog()
        If FPP.Ok = False Then Exit Sub
        Direccion = FPP.Direccion
        Observaciones = FPP.Observaciones


        ' A reloaded note is deleted on its own connection, outside the transaction that Grabar
        ' opens next.
        If AbiertaCargada Then
            Dim oData As New clsConexiones.clsConexiones

            Dim Conn As New SqlClient.SqlConnection

            oData.Conexion(Conn)

            If TIPOCAJA = "COBROS" Then
                oData.EjecutaSQL("DELETE FROM CABEZAS_PAGOS WHERE ID=" & IDNota, Conn)
                oData.EjecutaSQL("DELETE FROM PARTIDAS_PAGOS WHERE IDVENTA=" & IDNota, Conn)
            Else
                oData.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, Conn)
                oData.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, Conn)
            End If

            Conn.Close()
        End If

        Me.Cursor = Cursors.WaitCursor

        ' The payment table and note type chosen in the dialog decide the income rows and
        ' FORMA_PAGO.
        Dim IDPed As Long = Grabar(FPP.dtIng, FPP.TipoNota)


        If IDPed > 0 Then
            ' Two copies are printed, and the folio advances only when Grabar returned an ID.
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()
            GrabaFolio()
            NuevaNota()
            DameFolio()
            Me.Cursor = Cursors.Default
        End If

        Exit Sub
    End Sub
    ''' <summary>
    ''' Opens the order queries form without blocking this one.
    ''' </summary>
    Private Sub btnConsulta_Click(sender As Object, e As EventArgs)
        Dim F As New frmConsultasPedidos2
        F.Show()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Starts a new inventory code from the touch screen.
    ''' </summary>
    Private Sub btnAltaInventario_Click(sender As Object, e As EventArgs)
        Dim Inv As New clsInventario.clsInventario
        Inv.NuevoCodigoTouch(True)
    End Sub

    ''' <summary>
    ''' Starts a new customer.
    ''' </summary>
    Private Sub btnAltaCliente_Click(sender As Object, e As EventArgs)
        Dim Cli As New clsClientes.clsClientes
        Cli.NuevoCliente(False)
    End Sub

    ''' <summary>
    ''' Opens the order loading form as a dialog.
    ''' </summary>
    Private Sub btnPedidos_Click(sender As Object, e As EventArgs)
        Dim F As New frmCargarPedidos2
        F.ShowDialog()
    End Sub


    ''' <summary>
    ''' Opens the clicked item in frmPreciosComanda to remove it or change its quantity, then
    ''' recomputes the total. Unlike btnDelPartida, this path also removes reloaded and separator
    ''' rows.
    ''' </summary>
    Private Sub GridListado_CellContentClick(sender As Object, e As EventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Or grid.Rows.Count = 0 Then Exit Sub
        Dim RenAct As Integer = grid.CurrentRow.Index
        If RenAct = -1 Then Exit Sub

        Dim dlg As New frmPreciosComanda
        dlg.Descripcion = grid("DESCRIPCION", RenAct).Value
        dlg.Cantidad = grid("CANTIDAD", RenAct).Value
        dlg.Codigo = grid("CODIGO", RenAct).Value
        dlg.Ver = True
        dlg.ShowDialog()
        If dlg.Quitar Then
            NoMeter = True
            ' The count is set to one less before the row is removed.
            Me.lblCuantos.Text = grid.Rows.Count - 1
            grid.Rows.RemoveAt(RenAct)
            NoMeter = False
        Else
            ' A new quantity rewrites CANTIDAD and TOTAL; PIEZAS keeps its old value.
            If dlg.Ok Then
                grid("CANTIDAD", RenAct).Value = dlg.Cantidad
                grid("TOTAL", RenAct).Value = grid("CANTIDAD", RenAct).Value * grid("PRECIO", RenAct).Value
            End If
        End If
        Totales()
        Me.txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Takes payment for the note, saves it with Grabar, opens the cash drawer, optionally prints,
    ''' advances the folio and closes the form with Ok set.
    ''' </summary>
    Private Sub btnMovs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPagar.Click

        Dim F As New frmPagoSysalor
        ' The payment dialog receives the raw total kept in txtTotal.Tag.
        F.Total = Val(txtTotal.Tag)
        F.ShowDialog()
        If F.Ok = False Then
            Me.txtCodigo.Enfoca()
            Exit Sub
        End If
        Direccion = F.Direccion
        Dim Pago As Double
        ' The income row records the note total, not the amount handed over: a total of 250 paid
        ' with 300 gives an income of 250, and the change of 50 comes from the dialog.
        Pago = Val(txtTotal.Tag)
        Dim Imprimir As Boolean = F.Imprimir
        Me.Pago = F.Pago
        Me.Cambio = F.Cambio
        Me.lblCambio.Text = Format(Me.Cambio, "#,##.00")
        Me.lblPago.Text = Format(Me.Pago, "#,##0.00")

        Me.Cursor = Cursors.WaitCursor


        ' Income table passed to Grabar with one row for the whole note.
        Dim dt As New DataTable("INGRESOS")

        dt.Columns.Add("TIPO")
        dt.Columns.Add("CONCEPTO")
        dt.Columns.Add("REFERENCIA")
        Dim Columna As DataColumn
        Columna = New DataColumn("CANTIDAD")
        Columna.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(Columna)
        Columna = New DataColumn("IMPORTE")
        Columna.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(Columna)
        dt.Columns.Add("STATUS")

        Dim Row As DataRow

        Row = dt.NewRow
        Row("TIPO") = "I"
        Row("REFERENCIA") = txtFolio.Texto
        ' Grande records the income as CREDITO and also skips ticket printing further down;
        ' otherwise it is EFECT.
        If F.Grande Then
            Row("CONCEPTO") = "CREDITO"
        Else
            Row("CONCEPTO") = "EFECT"
        End If

        Row("CANTIDAD") = Pago
        Row("IMPORTE") = Pago
        Row("STATUS") = "A"
        dt.Rows.Add(Row)

        Dim oData As New clsConexiones.clsConexiones

        Dim Conn As New SqlClient.SqlConnection

        oData.Conexion(Conn)

        ' A reloaded note is deleted before Grabar writes the new one, outside Grabar's
        ' transaction.
        If AbiertaCargada Then
            oData.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & IDNota, Conn)
            oData.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & IDNota, Conn)
            Conn.Close()
        End If

        IDNota = Grabar(dt)
        ' A return of 0 means nothing was saved: the note and its folio stay.
        If IDNota = 0 Then Me.Cursor = Cursors.Default : Exit Sub

        ' The drawer is opened on the printer named by IMPRESORAPOS in Conf.ini.
        Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
        Dim TXTImpresora = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Ticket.impresora = TXTImpresora

        Ticket.AbreCajon()

        ' Ticket printing needs three things: Grande off, printing chosen in the dialog, and
        ' IMPRIME2020 enabled in Conf.ini.
        If F.Grande Then
        Else
            If Imprimir Then
                Dim Imp2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
                If Imp2020 Then
                    Dim Impresora2 As New clsTermica80.clsTermica
                    Impresora2.Imprime(IDNota, False, False)
                End If

            End If
        End If

        ' Same folio order as in GrabarAbierta: store the next folio, clear the note, then show
        ' the new folio.
        GrabaFolio()
        NuevaNota()
        DameFolio()

        Me.Cursor = Cursors.Default

        Ok = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds a separator row unless the grid is empty or the last row is already a separator, so two
    ''' separators never end up next to each other.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnAñadir.Click
        Dim Columnas As Integer = grid.Rows.Count
        If Columnas = 0 Then Exit Sub

        Columnas = grid.Rows.Count - 1
        If grid("CODIGO", Columnas).Value = "---" Then Exit Sub
        Mete("---", "---", 1, "", 0, 0)
    End Sub

    ''' <summary>
    ''' Deletes the selected item after confirmation, except reloaded rows (STATUS "X") and
    ''' separators.
    ''' </summary>
    Private Sub btnDelPartida_Click(sender As Object, e As EventArgs) Handles btnDelPartida.Click
        If grid.CurrentRow.Index < 0 Then Exit Sub
        Dim RenAct As Integer = grid.CurrentRow.Index
        If RenAct = -1 Then Exit Sub
        If grid("STATUS", RenAct).Value = "X" Then Exit Sub
        If grid("CODIGO", RenAct).Value = "---" Then Exit Sub

        If Mensaje.Mensaje("¿Eliminar la partida seleccionada?", "", True, True, True) = False Then Exit Sub
        grid.Rows.RemoveAt(RenAct)
        Dim A As Integer
        Dim Sum As Double = 0
        ' The total is rebuilt as price times quantity over all rows, with Val turning empty
        ' quantities into 0.
        For A = 0 To grid.Rows.Count - 1
            Sum += grid("PRECIO", A).Value * Val(grid("CANTIDAD", A).Value)
        Next
        Total = Sum
        txtTotal.Text = Format(Sum, "#,##0.00")
        txtTotal.Tag = Sum
    End Sub

    ''' <summary>
    ''' Opens the order queries form only when Acceso grants permission 655.
    ''' </summary>
    Private Sub btnConsulta_Click_1(sender As Object, e As EventArgs)
        If Acceso.Acceso(655, False, "") Then
            Dim F As New frmConsultasPedidos2
            F.Show()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
    End Sub

    Private Sub PanelTodos_Paint(sender As Object, e As PaintEventArgs) Handles PanelTodos.Paint

    End Sub

    Private Sub GridListado_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub panelTop_Paint(sender As Object, e As PaintEventArgs) Handles panelTop.Paint

    End Sub

    Private Sub btnMuestra_Click(sender As Object, e As EventArgs) Handles btnMuestra.Click

    End Sub


    ''' <summary>
    ''' Opens the order loading form as a dialog.
    ''' </summary>
    Private Sub btnCargar_Click(sender As Object, e As EventArgs) Handles btnCargar.Click
        Dim f As New frmCargarPedido
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the queries form only when Acceso grants permission 655.
    ''' </summary>
    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        If Acceso.Acceso(655, False, "") Then
            Dim F As New frmConsultas2
            F.Show()
        Else
            Exit Sub
        End If
    End Sub
End Class

' Runs a touch-screen point-of-sale window: line buttons across the top load that line's products
' from INVENTARIO as paged product buttons. Tapping a product, scanning a code, loading an app
' order or reopening a parked note all end in Mete, which adds or merges an item in Partidas and
' in the two-rows-per-item grid and keeps the running total. Charging goes through the payment
' dialog and Grabar, which writes header, lines, stock movements and payment in one SQL
' transaction, then prints or opens the drawer and advances the folio file. GrabarAbierta parks a
' note without payment; reloading it sets AbiertaCargada so the next save first deletes the
' earlier copy. Layout and behaviour flags are re-read from Conf.ini on each use.
Imports ClassLibrary1.UserControl1
Imports System.Drawing.Printing
Imports System.IO
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Drawing


Public Class frmPosTouch2

    ''' <summary>
    ''' Caption and tag for each line button, filled in parallel with oBoton and ImagenLinea by the
    ''' same index during load.
    ''' </summary>
    Private strCaption() As String
    Private strTag() As String
    ''' <summary>
    ''' Holds the index currently being laid out; BotonProductos reduces it to the product's
    ''' position within the page.
    ''' </summary>
    Dim Cont As Integer = 0
    ''' <summary>
    ''' intTop and intLeft are a layout cursor shared by BotonDinamico and BotonProductos; callers
    ''' reset intLeft to Inc before drawing a new page of products.
    ''' </summary>
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    ''' <summary>
    ''' One catalogue entry per product button. Catalogo is 1-based, so slot 0 stays empty and
    ''' Indice ends one past the last product.
    ''' </summary>
    Private Structure sCatalogo
        Public Codigo As String
        Public Descripción As String
        Public Precio1 As Double
        Public Precio2 As Double
        Public Precio3 As Double
        Public Precio4 As Double
        Public Precio5 As Double
        Public Imagen As String
        Public SePesa As Boolean
        Public Preguntar As Boolean
        Public Presentaciones As Boolean
    End Structure
    ''' <summary>
    ''' One sale item. Renglon is the grid index of the item's second (quantity) row; Piezas decides
    ''' the unit GrabarAbierta records.
    ''' </summary>
    Private Structure sPartidas
        Public Codigo As String
        Public Descripcion As String
        Public Precio As Double
        Public Cantidad As Double
        Public Renglon As Integer
        Public Piezas As Boolean

    End Structure
    Private txtLinea As String
    Private Linea As String
    Dim Marca As String
    ''' <summary>
    ''' Pago and Cambio come from the payment dialog and are written into the sale header by Grabar
    ''' and GrabarAbierta.
    ''' </summary>
    Public Pago As Double
    Public Cambio As Double
    ''' <summary>
    ''' Note type used as TIPO, as the REFERENCIA prefix and as the Ticket.ini key when printing.
    ''' </summary>
    Private NotaActual As String = "PUBLICO"
    Private FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based product page shown in PanelTodos; the paging buttons move it and Evento resets it
    ''' to 0.
    ''' </summary>
    Private Pagina As Integer = 0
    ''' <summary>
    ''' Highest PARTIDAS.ID already printed, so each printed page reads only the rows after it.
    ''' </summary>
    Private IDDetalle As Integer
    ''' <summary>
    ''' True after a parked note is reloaded; the next Grabar or GrabarAbierta deletes that note, by
    ''' ID, inside its transaction before writing again.
    ''' </summary>
    Dim AbiertaCargada As Boolean = False
    ''' <summary>
    ''' Partidas stays in the same order as the grid's row pairs; ContPart is the count of used
    ''' slots.
    ''' </summary>
    Dim Partidas() As sPartidas
    Dim Catalogo() As sCatalogo
    Dim oBoton() As System.Windows.Forms.Button
    Dim oBotonInv() As btnPedidos2.btnPedidos2
    Dim lblPrecios() As Label
    Dim ImagenLinea() As String
    Dim ContProv As Integer
    ''' <summary>
    ''' ID of the note last saved or loaded; printing, deletion of a reloaded note and the thermal
    ''' ticket all use it.
    ''' </summary>
    Dim ID As Long
    Dim IconoLinea As String
    ''' <summary>
    ''' Margin in pixels used as the starting left and top offset of the product grid.
    ''' </summary>
    Dim Inc As Integer = 6
    ''' <summary>
    ''' Unrounded running sum of the sale. The rounded figure the customer pays lives in
    ''' txtTotal.Tag, which charging and parking read.
    ''' </summary>
    Dim Total As Double
    Dim PP() As String
    Dim ContPart As Integer
    Dim UltIndice As Integer
    Dim Indice As Integer = 0
    Dim Referencia As String
    Dim TotalVenta As Double
    ''' <summary>
    ''' Order loaded through btnApp_Click; Grabar marks it with STATUS 'S' and clears it.
    ''' </summary>
    Dim IDCargado As Long
    Dim ReferenciaJP As String
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
    ''' <summary>
    ''' Adds Cant units at Precio to the sale, or merges them into an existing item with the same
    ''' code when grouping is on. Every way of adding goods (taps, scans, app orders, reloaded
    ''' notes) comes through here, so the total, the grid and Partidas stay in step. Only the
    ''' displayed total is rounded; Total keeps the exact sum.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double, Optional Piezas As Boolean = False)
        Beep()
        Total = Total + Cant * Precio
        Total = Math.Round(Total, 2)
        Dim A As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO50", CStr(False)))
        Dim B As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO100", CStr(False)))
        Dim Total2 As Double
        Total2 = Total
        ' REDONDEO50 is checked first, so when both flags are on only the half-unit rounding
        ' applies.
        If A Then
            Dim TotalRedondeado As Double
            Dim Residuo As Double
            TotalRedondeado = Math.Round(Total2, 1)
            Residuo = Math.Round(TotalRedondeado Mod 1, 1)
            ' Works on the first decimal after rounding to one place. Example: 12.14 gives 12.1,
            ' residue 0.1, so 12; 12.34 gives 0.3, so 12.5; 12.86 gives 0.9, so 13. Residues 0.0
            ' and 0.5 keep the one-decimal value, e.g. 12.96 becomes 13.0.
            If Residuo = 0.1 Or Residuo = 0.2 Then
                'Redondea  hacia abajo
                Total2 = Int(Total2)
            Else
                If Residuo = 0.3 Or Residuo = 0.4 Or Residuo = 0.6 Or Residuo = 0.7 Then
                    'Redondea a 5 centavos 
                    Total2 = Int(Total2) + 0.5
                Else
                    If Residuo = 0.8 Or Residuo = 0.9 Then
                        'Redondea  hacia al
                        Total2 = Int(Total2) + 1
                    Else
                        'Redondeo La cantidad
                        Total2 = TotalRedondeado
                    End If
                End If
            End If
        Else
            ' With only REDONDEO100 set, any residue 0.1 to 0.4 goes up to .5 and 0.6 to 0.9 goes
            ' up to the next unit. Example: 12.34 gives 12.5; 12.71 gives 13.
            If B Then
                Dim TotalRedondeado As Double
                Dim Residuo As Double
                TotalRedondeado = Math.Round(Total2, 1)
                Residuo = Math.Round(TotalRedondeado Mod 1, 1)
                If Residuo = 0.1 Or Residuo = 0.2 Or Residuo = 0.3 Or Residuo = 0.4 Then
                    'Redondea a 5 centavos 
                    Total2 = Int(Total2) + 0.5
                Else
                    If Residuo = 0.6 Or Residuo = 0.7 Or Residuo = 0.8 Or Residuo = 0.9 Then
                        'Redondea  hacia al
                        Total2 = Int(Total2) + 1
                    Else
                        'Redondeo La cantidad
                        Total2 = TotalRedondeado
                    End If
                End If
            End If
        End If
        ' The tag carries the rounded amount as a number so btnCobrar and GrabarAbierta charge
        ' exactly what is shown.
        txtTotal.Text = Format(Total2, "#,##0.00")
        txtTotal.Tag = Total2


        ' AGRUPAR defaults to True, so a repeated code increases the existing item's quantity
        ' instead of adding a new row pair.
        Dim AgregarOptimizado As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", CStr(True)))
        Dim Pzas As String = ""
        If Piezas Then Pzas = "[PZAS]"
        If AgregarOptimizado Then
            ' On a match only the quantity row is rewritten and the method returns before any rows
            ' are added, so the grid and Partidas keep one row pair per item. The [PZAS] mark
            ' comes from the current call, not from the stored item.
            For i As Integer = 0 To UBound(Partidas)
                If Partidas(i).Codigo = Codigo Then
                    Partidas(i).Cantidad = Partidas(i).Cantidad + Cant
                    grid.Item(0, Partidas(i).Renglon).Value = Partidas(i).Cantidad & Pzas & " x " & Format(Partidas(i).Precio, "#,##0.00") & " = " & Format(Partidas(i).Cantidad * Partidas(i).Precio, "#,##0.00")
                    Exit Sub
                End If
            Next
        End If
        ' Each item takes two grid rows: the description in black, then "quantity x price =
        ' amount" in red.
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion

        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & Pzas & " x " & Format(Precio, "#,##0.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red
        ' ContPart is both the next free slot and the count. After ReDim Partidas(0) the first
        ' item overwrites the empty slot 0 instead of growing the array.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        Partidas(ContPart).Piezas = Piezas
        ' Stores the quantity row's index so grouping and editing can rewrite that exact row.
        Partidas(ContPart).Renglon = grid.Rows.Count - 1
        ContPart = ContPart + 1
        Dim Actual As Integer
        Actual = grid.Rows.Count - 1
        grid.Rows(Actual).Selected = True
        grid.CurrentCell = grid.Rows(Actual).Cells(0)
        ' Two rows per item, so half the row count is the number of items.
        lblCuantos.Text = grid.Rows.Count / 2
    End Sub
    Private Sub frmPOSTouch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the POS ABIERTO flag in Conf.ini whenever the window closes.
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", CStr(False))
    End Sub
    ''' <summary>
    ''' Sets button permissions, configures the one-column grid, builds one top button per product
    ''' line and shows the first line's products. With no lines in LINEAS it disables code entry and
    ''' charging and stops, so no catalogue is loaded.
    ''' </summary>
    Private Sub frmTouch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnAltaInventario.Enabled = Acceso.Acceso(481, False, "")
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY, False, "")
        btnRecepcion.Enabled = Acceso.Acceso(951, False, "")
        lblFecha.Text = Format(DameFechaPOS(), "dd/MMM/yy")
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")
            .Columns(0).Width = 220
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
        txtUsuario.Texto = GlobalUsuario

        Dim ClsC As New clsConexiones.clsConexiones
        Dim dtLinea As New DataTable
        Dim cn1 As New SqlClient.SqlConnection
        ClsC.Conexion(cn1)
        dtLinea = ClsC.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cn1)
        cn1.Close()

        If dtLinea.Rows.Count = 0 Then
            txtCodigo.Enabled = False
            btnCobrar.Enabled = False
            Mensaje.Mensaje("No se han especificado líneas, primero debes configurar las lineas desde la sección Inventario -> Catálogo", "", True, False, True)
            Exit Sub
        End If
        Dim n As Integer = dtLinea.Rows.Count
        ' The arrays get n+1 slots for n lines; the last slot is never filled.
        ReDim strCaption(n)
        ReDim strTag(n)
        ReDim oBoton(n)
        Dim NombreLinea As String
        Dim ImagenLin As String
        Dim oRow As DataRow
        ' The first line, in ORDEN order, is the one shown at startup.
        NombreLinea = dtLinea(0).Item("LINEA")
        ImagenLin = dtLinea(0).Item("IMAGEN")
        Dim i As Integer = 0
        For Each oRow In dtLinea.Rows
            ReDim Preserve ImagenLinea(i)
            ImagenLinea(i) = oRow("IMAGEN")
            strCaption(i) = oRow("LINEA")
            strTag(i) = oRow("LINEA")
            BotonDinamico(i)
            i = i + 1
        Next
        ' Partidas must hold at least one slot before Mete runs, because Mete scans it with
        ' UBound.
        ReDim Partidas(0)
        CargaVerdura(NombreLinea, ImagenLin)
        ' Reads the next folio from Folios.fol into txtFolio.
        DameFolio()
    End Sub
    ''' <summary>
    ''' Creates one 82-pixel-wide line button in panelTop at the current intLeft and advances
    ''' intLeft, so buttons line up left to right in creation order. Clicks go to Evento.
    ''' </summary>
    Private Sub BotonDinamico(intIndice As Integer)
        Dim intWidth As Integer
        Cont = intIndice
        intWidth = 82

        intTop = 2
        oBoton(intIndice) = New Windows.Forms.Button
        oBoton(intIndice).Width = intWidth
        oBoton(intIndice).Height = btnMuestra.Height + 32
        oBoton(intIndice).Location = New Drawing.Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' A tag of SALIR gets the fixed salir.png image and a coral background; other lines get
        ' their "bn" image only when that file exists.
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Drawing.Image.FromFile((AppPath() & "\Imagen\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft = intLeft + intWidth

    End Sub
    ''' <summary>
    ''' Puts every line button back to its "bn" image, disposing the previous image first; Evento
    ''' then gives only the selected line its plain image.
    ''' </summary>
    Private Sub TodosBN()
        For i As Integer = 0 To UBound(ImagenLinea)
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png") Then
                If oBoton(i).Image IsNot Nothing Then oBoton(i).Image.Dispose()
                oBoton(i).Image = Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads the products of one line into Catalogo and draws the first page. Only INVENTARIO rows
    ''' with NUMLIBRE1 &gt; 0 appear, ordered by NUMLIBRE1. This path is used at startup, while
    ''' Evento repeats the same loading for clicks.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = Linea
        ' The first line button gets the plain (non-"bn") image so it shows as the selected line.
        If File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then oBoton(0).Image = Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        grid.Rows.Clear()
        ' Resets the layout cursor so the first product button starts at the left margin.
        intLeft = Inc
        Dim ClasC As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        ClasC.Conexion(cn1)
        Dim Dt, Dt2 As New DataTable
        ' Single quotes in the line name are doubled so the name can sit inside the SQL literal.
        Dt = ClasC.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", cn1)
        ' Sized to the row count, but filled from index 1, so slot 0 stays empty and the last row
        ' uses index Count.
        ReDim oBotonInv(Dt.Rows.Count)
        ReDim lblPrecios(Dt.Rows.Count)
        ReDim Catalogo(Dt.Rows.Count)
        Indice = 1
        PanelTodos.Controls.Clear()
        For Each R As Object In Dt.Rows
            Catalogo(Indice).Codigo = R("CODIGO")
            Catalogo(Indice).Precio1 = R("PRECIO1")
            Catalogo(Indice).Precio2 = R("PRECIO2")
            Catalogo(Indice).Precio3 = R("PRECIO3")
            Catalogo(Indice).Precio4 = R("PRECIO4")
            Catalogo(Indice).Precio5 = R("PRECIO5")
            Catalogo(Indice).Imagen = R("TXTLIBRE1")
            Catalogo(Indice).Descripción = R("DESCRIPCION")
            Catalogo(Indice).SePesa = R("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = R("BOOLLIBRE2")
            'Miramos si tiene presentaciones
            Dt2 = ClasC.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 FROM            dbo.INVENTARIO INNER JOIN  dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(R("CODIGO") & "", "'", "''") & "'", cn1)
            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Indice = Indice + 1
        Next
        cn1.Close()
        Dim Columnas As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        ' When RENGLONES is missing from Conf.ini, this uses 5 rows, the same as Evento and the
        ' paging buttons.
        Dim Renglones As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)
        ' Products per page. Example with defaults 8 and 5: 40 buttons, so items 1 to 40 are drawn
        ' here.
        Dim Total As Integer = Columnas * Renglones
        Dim i As Integer = 1
        Do While i <= Total And i < Indice
            BotonProductos((i))
            i = i + 1
        Loop
        ' Products left over enable the next-page button; Indice marks the end of the catalogue
        ' for paging.
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Click handler for line buttons. It marks the clicked line as selected, reloads Catalogo from
    ''' INVENTARIO for that line's tag and redraws page 0. The paging buttons are disabled first and
    ''' btnSig is enabled again only when more products remain than fit on one page.
    ''' </summary>
    Private Sub Evento(sender As Object, e As EventArgs)
        Dim sConta As String = CStr(sender.text)
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = sConta
        Linea = CStr(sender.tag)
        ' The GoTo leaves the search as soon as the matching tag is found; IconoLinea keeps that
        ' line's image name for EventoInv's fallback image.
        For j As Integer = 0 To UBound(ImagenLinea)
            If Linea = strTag(j) Then
                Dim Imagen As String = ImagenLinea(j)
                IconoLinea = Imagen
                If File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then oBoton(j).Image = Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                GoTo hayboton
            End If
        Next
hayboton:
        intLeft = Inc
        Dim ClasC As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        ClasC.Conexion(cn1)
        Dim Dt, Dt2 As New DataTable
        Dt = ClasC.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", cn1)
        cn1.Close()
        ReDim oBotonInv(Dt.Rows.Count)
        ReDim lblPrecios(Dt.Rows.Count)
        ReDim Catalogo(Dt.Rows.Count)
        ' Empties PanelTodos before the new buttons are added.
        LiberaPanel(PanelTodos)
        Indice = 1
        Pagina = 0
        For Each R As Object In Dt.Rows
            Catalogo(Indice).Codigo = R("CODIGO")
            Catalogo(Indice).Precio1 = R("PRECIO1")
            Catalogo(Indice).Precio2 = R("PRECIO2")
            Catalogo(Indice).Precio3 = R("PRECIO3")
            Catalogo(Indice).Precio4 = R("PRECIO4")
            Catalogo(Indice).Precio5 = R("PRECIO5")
            Catalogo(Indice).Imagen = R("TXTLIBRE1")
            Catalogo(Indice).Descripción = R("DESCRIPCION")
            Catalogo(Indice).SePesa = R("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = R("BOOLLIBRE2")
            'Miramos si tiene presentaciones
            Dt2 = ClasC.LeerSQL("SELECT  dbo.PRESENTACIONES.CODIGOCOMP, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.PRECIO1 FROM            dbo.INVENTARIO INNER JOIN  dbo.PRESENTACIONES ON dbo.INVENTARIO.CODIGO = dbo.PRESENTACIONES.CODIGOCOMP  WHERE dbo.PRESENTACIONES.CODIGO = '" & Replace(R("CODIGO") & "", "'", "''") & "'", cn1)
            If Dt2.Rows.Count > 0 Then
                Catalogo(Indice).Presentaciones = True
            Else
                Catalogo(Indice).Presentaciones = False
            End If
            Indice = Indice + 1
        Next
        Dim i As Integer = 1
        Dim Columnas As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Dim Renglones As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)
        Dim Total As Integer = Columnas * Renglones

        ' Pagina is 0 here, so the bound is one page's worth: items 1 to Columnas*Renglones, or
        ' fewer if the line has fewer products.
        Do While i <= (Total * Pagina) + Total And i < Indice
            BotonProductos((i))
            i = i + 1
        Loop
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
        ' Returns focus to the code box so a scanner can keep typing.
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Creates the product button for Catalogo(intIndice) at the current cursor and advances the
    ''' cursor. Calls must come in ascending index order within a page, because the row break is
    ''' taken only when the first button of a new row is drawn.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Dim Columnas As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Dim Renglones As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)

        Cont = intIndice
        ' Subtracting the whole pages before it maps a global index to its page position.
        ' Example with 8x5, which is 40 per page: index 45 is on page 1, so Cont = 45 - 40 = 5.
        Cont = ((Cont - 1) Mod (Columnas * Renglones)) + 1
        ' The first row sits at the top margin; each later row starts 120 pixels lower and back at
        ' the left margin.
        If Cont <= Columnas Then
            intTop = 0 + Inc
        Else
            ' The explicit list covers row starts up to Columnas*9+1, so at most ten rows begin a
            ' new line. Example with 8 columns: Cont 9 and 17 start rows two and three.
            If Cont = Columnas + 1 Or Cont = Columnas * 2 + 1 Or Cont = Columnas * 3 + 1 Or Cont = Columnas * 4 + 1 Or Cont = Columnas * 5 + 1 Or Cont = Columnas * 6 + 1 Or Cont = Columnas * 7 + 1 Or Cont = Columnas * 8 + 1 Or Cont = Columnas * 9 + 1 Then
                intTop = intTop + 120
                intLeft = 0 + Inc
            End If
        End If
        Dim SinImagen As Boolean = False
        Dim Pic As String
        ' A product with no image name, or whose PNG is not found, shows none.png and is left
        ' uncoloured.
        If Catalogo(intIndice).Imagen <> "" Then
            Pic = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Pic) = "" Then
                Pic = AppPath() & "\Imagen\none.png"
                SinImagen = True
            End If
        Else
            Pic = AppPath() & "\Imagen\none.png"
            SinImagen = True
        End If
        oBotonInv(intIndice) = New btnPedidos2.btnPedidos2
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 112
        oBotonInv(intIndice).Location = New Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = Pic
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Precio = Catalogo(intIndice).Precio1
        oBotonInv(intIndice).Visible = True

        If SinImagen Then
        Else
            ' For products with an image, the last two letters of the description set the colour:
            ' ending in KG gives a peach background, ending in CJ gives light blue. Example:
            ' "TOMATE KG" is peach.
            If Len(Catalogo(intIndice).Descripción) > 2 Then
                If Mid(Catalogo(intIndice).Descripción, Len(Catalogo(intIndice).Descripción) - 1) = "KG" Then
                    oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
                Else
                    If Mid(Catalogo(intIndice).Descripción, Len(Catalogo(intIndice).Descripción) - 1) = "CJ" Then
                        oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
                    End If
                End If
            End If

        End If


        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoInv
        ' Next column: one button width plus the margin, less 4 pixels of overlap.
        intLeft = intLeft + (btnMuestra.Width + Inc - 4)
    End Sub
    ''' <summary>
    ''' Handles a tap on a product button. The catalogue entry is picked by Val of the sender's Tag,
    ''' so that tag must carry the 1-based Catalogo index. With AUTOAÑADIR it adds one unit at
    ''' PRECIO1 straight away. Otherwise it may first ask for a presentation, then opens the price
    ''' and quantity dialog and adds what that dialog returns.
    ''' </summary>
    Private Sub EventoInv(sender As Object, e As EventArgs, Indice As Integer)
        Dim Pieza As Boolean = False
        Dim Cod As String = Catalogo(Val(sender.tag)).Codigo
        Dim Desc As String = Catalogo(Val(sender.tag)).Descripción
        Dim Precio, Precio2, Precio3, Precio4, Precio5 As Double

        Precio = Catalogo(Val(sender.tag)).Precio1
        Precio2 = Catalogo(Val(sender.tag)).Precio2
        Precio3 = Catalogo(Val(sender.tag)).Precio3
        Precio4 = Catalogo(Val(sender.tag)).Precio4
        Precio5 = Catalogo(Val(sender.tag)).Precio5
        Pieza = Catalogo(Val(sender.tag)).SePesa

        Dim AutoAñadir As Boolean
        AutoAñadir = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOAÑADIR", CStr(False)))
        If AutoAñadir Then
            Mete(Cod, Desc, 1, Precio)
        Else
            'Verificamos si tiene presentaciones
            If Catalogo(Val(sender.tag)).Presentaciones Then
                Dim f As New frmPresentacionesVerdura
                f.CodigoPadre = Cod
                f.ShowDialog()
                If f.Ok Then
                    Cod = f.CodigoHijo
                    Desc = f.Descripcion
                    Precio = f.Precio1
                    Precio2 = f.Precio2
                    Precio3 = f.Precio3
                    Precio4 = f.Precio4
                    Precio5 = f.Precio5
                    Pieza = f.SePesa
                Else
                    Exit Sub
                End If
            End If
            Dim Valor As Double = 0
            Dim PasaABascula As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", CStr(False)))

            Dim RutaImagen As String
            ' The dialog shows the product's own PNG when it exists, otherwise the current line's
            ' image.
            If Catalogo(Val(sender.tag)).Imagen <> "" Then
                RutaImagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
                If Dir(RutaImagen) = "" Then
                    RutaImagen = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
                End If
            Else
                RutaImagen = AppPath() & "\Imagen\Lineas\" & IconoLinea & ".png"
            End If

            Dim f2 As New frmPreciosUniversal
            f2.Precio1 = Precio
            f2.Precio2 = Precio2
            f2.Precio3 = Precio3
            f2.Precio4 = Precio4
            f2.Precio5 = Precio5
            f2.Codigo = Cod
            f2.Descripcion = Desc
            f2.SePesa = Pieza

            f2.Imagen = RutaImagen
            f2.ShowDialog()
            If f2.Ok Then
                ' Quantity, chosen price and the piece flag all come from the dialog, so weighed
                ' and counted sales take the same path into Mete.
                Mete(Cod, Desc, f2.ValorNuero, f2.Precio, f2.EsPieza)
            End If
            txtCodigo.Enfoca()
            f2 = Nothing
        End If
    End Sub
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) Then Me.Close()
    End Sub
    ''' <summary>
    ''' Charges the current sale. It does nothing when the tag total is zero or the payment dialog
    ''' is cancelled. After a successful Grabar it prints or opens the drawer, advances the folio
    ''' and clears the screen; if Grabar returns 0 the sale stays on screen untouched.
    ''' </summary>
    Private Sub btnCobrar_Click(sender As Object, e As EventArgs) Handles btnCobrar.Click
        If Val(txtTotal.Tag) = 0 Then Exit Sub
        Dim frm As New frmPagoTouch2
        frm.Total = Val(txtTotal.Tag)
        frm.ShowDialog()
        If Not frm.Ok Then
            txtCodigo.Enfoca()
            Exit Sub
        End If
        Dim tValor As Double = Val(txtTotal.Tag)
        Dim Imprimir As Boolean = frm.Imprimir


        TotalVenta = tValor
        Pago = frm.Pago
        Cambio = frm.Cambio
        Referencia = frm.Direccion
        ' The "#,##.00" pattern has no leading zero, so change under one unit shows as, e.g.,
        ' ".50".
        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Pago, "#,##0.00")
        Me.Cursor = Cursors.WaitCursor
        ' One-row payment table for Grabar. CONCEPTO is CREDITO when the dialog's Grande flag is
        ' set, otherwise EFECT, and both amounts equal the rounded total.
        Dim dt As New DataTable("INGRESOS")
        dt.Columns.Add("TIPO")
        dt.Columns.Add("CONCEPTO")
        dt.Columns.Add("REFERENCIA")
        Dim Col As New DataColumn("CANTIDAD")
        Col.DataType = Type.GetType("System.Double")
        dt.Columns.Add(Col)
        Dim Col2 As New DataColumn("IMPORTE")
        Col2.DataType = Type.GetType("System.Double")
        dt.Columns.Add(Col2)
        dt.Columns.Add("STATUS")
        Dim ren As DataRow = dt.NewRow
        ren!TIPO = "I"
        ren!REFERENCIA = txtFolio.Texto
        If frm.Grande Then
            ren!CONCEPTO = "CREDITO"
        Else
            ren!CONCEPTO = "EFECT"
        End If
        ren!CANTIDAD = tValor
        ren!IMPORTE = tValor
        ren!STATUS = "A"
        dt.Rows.Add(ren)
        ' Grabar receives frm.Direccion through Referencia; Referencia is replaced with
        ' frm.Referencia only afterwards, on the Grande path.
        If Grabar(dt, frm.Grande, Referencia) = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If frm.Grande Then
            Referencia = frm.Referencia
            ' The Grande path prints two copies through the PrintPage handler, which reads the
            ' saved note by ID.
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()
        Else
            ' With printing chosen, a thermal ticket is printed only when IMPRIME2020 is set.
            ' Without printing, the cash drawer is opened through the printer named in
            ' IMPRESORAPOS.
            If Imprimir Then
                Dim Imprime2020 As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", CStr(False)))

                If Imprime2020 Then
                    Dim cT As New clsTermica80.clsTermica
                    cT.Imprime(ID, False, False)
                End If
            Else
                Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
                Dim Ruta As String
                Ruta = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
                Ticket.impresora = Ruta
                Ticket.AbreCajon()
            End If

        End If
        ' GrabaFolio must run before DameFolio so the screen shows the incremented folio for the
        ' next sale.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        ReDim Partidas(0)
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
        ' NuevaNota does not touch Total or the tag, so they are cleared here.
        Total = 0
        txtTotal.Tag = 0
        txtTotal.Text = "0.00"
        Referencia = ""

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Clears the grid, the item list and the item counter for a new sale. Callers must reset Total
    ''' and txtTotal.Tag themselves.
    ''' </summary>
    Public Sub NuevaNota()
        Me.Cursor = Cursors.WaitCursor
        lblCuantos.Text = 0
        grid.Rows.Clear()
        ContPart = 0
        ReDim Partidas(0)
        txtTotal.Text = "0"
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' The current folio lives in Folios.fol, section DATOS key FOLIO, with 1 when the key is
    ''' missing.
    ''' </summary>
    Private Sub DameFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub
    ''' <summary>
    ''' Writes the displayed folio plus one, e.g. folio 57 stores 58; Val treats a non-numeric folio
    ''' as 0, which stores 1.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim Archivo As String
        Archivo = AppPath() & "\Folios.fol"
        EscribirDatosIni(Archivo, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub
    ''' <summary>
    ''' Prints a ticket for note ID using the layout file named in Ticket.ini under the current note
    ''' type. It stops with a message when no path is configured or the file is absent, and shows
    ''' any exception's message instead of raising it.
    ''' </summary>
    Private Sub Imprimir()
        Try
            Dim Ruta As String
            Ruta = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Ruta) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If
            If Not File.Exists(Ruta) Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Ruta, "", True, False, True)
                Exit Sub
            End If
            Dim Ticket As New clsTicketPos
            Ticket.Reimpresion = False
            Ticket.IDVenta = ID
            Ticket.Pago = Pago
            Ticket.Cambio = Cambio
            Ticket.Ruta = Ruta
            Ticket.Imprime(TIPOCAJA)
            Ticket = Nothing
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)

        End Try
    End Sub

    ''' <summary>
    ''' Saves the current sale in one SQL transaction and returns its new ID, or 0 when no
    ''' connection can be opened. Inside the transaction it removes a reloaded parked note, marks a
    ''' loaded app order as served, optionally posts stock exits, writes header and lines through
    ''' clsNotas and records the payment. Everything commits together at the end.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, ByVal EsCredito As Boolean, Direccion As String) As Long
        Dim Regresar As Long = 0
        Dim Devolver As Long
        Dim Ok As Boolean = True
        Dim Cand As Double
        Dim Tot As Double = 0
        Dim Identificador As Long
        Dim Cuantos As Integer = 0
        Dim Importe As Double
        Dim Cantidad As Double
        Dim Desc As String
        Dim Cod2 As String
        Dim Cod As String
        Dim Ren As DataRow
        Dim SQL As String
        Dim Indice As Integer
        Dim TransaccionSQL As SqlClient.SqlTransaction
        Dim ClsC As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        Dim Costo As Double
        Dim SubTotal As Double = 0

        If Not ClsC.Conexion(cn1) Then

            Exit Function
        End If
        TransaccionSQL = cn1.BeginTransaction("COMPRA")
        ' A reloaded parked note is deleted under its old ID so the finished sale replaces it
        ' instead of duplicating it; COBROS registers use the _PAGOS tables.
        If AbiertaCargada Then
            ClsC.EjecutaSQLAtomico("DELETE FROM " & If(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " WHERE ID=" & ID, cn1, TransaccionSQL)
            ClsC.EjecutaSQLAtomico("DELETE FROM " & If(TIPOCAJA = "COBROS", "PARTIDAS_PAGOS", "PARTIDAS") & " WHERE IDVENTA=" & ID, cn1, TransaccionSQL)
        End If
        AbiertaCargada = False
        If IDCargado > 0 Then
            ClsC.EjecutaSQLAtomico("UPDATE PEDIDOS SET STATUS='S' WHERE ID=" & IDCargado, cn1, TransaccionSQL)
            IDCargado = 0
        End If
        Dim Redondeo2 As Double
        Dim ActualizaPrecio2 As Double = 0
        Dim Mensaje As String = ""
        Dim ActualizaPrecio As Double = 0

        ' With GloCadaVenta each item with a code becomes a sale movement in clsMinv, and the
        ' exits are posted under the folio inside the same transaction. SubTotal is summed only in
        ' this branch, so without it TOTALANTESDESC is saved as 0.
        If GloCadaVenta Then
            Dim Min As New clsMinv.clsMinv
            Min.Inicializa(False, True)
            Min.CostoPromedio = False
            Min.UltimoCosto = False

            'Hacemos el merge de partidas
            For I As Integer = 0 To UBound(Partidas)
                Cantidad = Partidas(I).Cantidad
                Importe = 0
                Cod = Partidas(I).Codigo
                Cod2 = Cod
                Desc = Partidas(I).Descripcion
                ActualizaPrecio = Partidas(I).Precio
                ActualizaPrecio2 = Partidas(I).Precio
                SubTotal = SubTotal + (Partidas(I).Precio * Cantidad)
                If Len(Cod) > 0 Then
                    Min.AddPartida("V", Cod, Cantidad, 0, ActualizaPrecio, DameFechaPOS(), "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
                End If
            Next
            'Afectamos el inventario de manera atomica
            Min.SalidaAtomica(DameFechaPOS(), CLng(txtFolio.Texto), cn1, TransaccionSQL, False, False, True)
        End If
        'Primero el cabezon
        Dim C As New clsCrearTablas.clsCrearTablas
        Dim dtCabeza As DataTable
        dtCabeza = C.Cabeza()
        Ren = dtCabeza.NewRow
        Ren!TIPO = NotaActual
        Ren!FECHA = DameFechaPOS()
        Ren!FOLIO = txtFolio.Texto
        Ren!HORA = TimeOfDay
        Ren!USUARIO = txtUsuario.Texto
        Ren!CAJA = GlobalCaja
        ' Credit sales record ClienteCredito with zero payment and change; cash sales record MOSTR
        ' and the Pago and Cambio from the dialog.
        If EsCredito Then
            Ren!CLIENTE = ClienteCredito
            Ren!PAGO = 0
            Ren!CAMBIO = 0
            Ren!FORMA_PAGO = "CRED"
        Else
            Ren!CLIENTE = "MOSTR"
            Ren!PAGO = Pago
            Ren!CAMBIO = Cambio
            Ren!FORMA_PAGO = "CONT"
        End If
        Ren!STATUS = "A"
        Ren!REFERENCIA = NotaActual & "-" & txtFolio.Texto
        ' The header amounts use TotalVenta, the rounded tag value, not the sum of item amounts.
        Ren!SUBTOTAL_ANTES_DESC = TotalVenta
        Ren!DESCUENTO_PORC = 0
        Ren!DESCUENTO_MONTO = 0
        Ren!SUBTOTAL_DESP_DESC = TotalVenta
        Ren!IVA = 0
        Ren!IEPS = 0
        Ren!TOTAL = TotalVenta
        Ren!TOTALANTESDESC = SubTotal
        Ren!TOTALPRECIO1 = TotalVenta
        Ren!OBSERVACIONES = Referencia
        dtCabeza.Rows.Add(Ren)

        Dim DtP As New DataTable
        Dim Ren2 As DataRow
        DtP = C.Partidas(False, False)
        Dim SumaDevolver As Double = 0
        ' Writing stops at the first slot with zero quantity or empty description, which is how
        ' slots cleared by item removal are left out.
        For I As Integer = 0 To UBound(Partidas)
            Cantidad = Partidas(I).Cantidad
            Desc = Partidas(I).Descripcion
            Cod = Partidas(I).Codigo
            Cod2 = Cod
            If Cantidad = 0 Or Desc = "" Then Exit For
            Ren2 = DtP.NewRow
            Ren2!TIPO_PROCTO = "I" 'Tipo
            Ren2!NUM_PARTIDA = I + 1
            Ren2!CODIGO = Cod
            Ren2!PRECIO_LISTA = Partidas(I).Precio 'Precio
            Ren2!PRECIO_SIVA = Partidas(I).Precio 'Precio
            Ren2!CANTIDAD = Cantidad
            Ren2!SUBTOTAL_ANTES_DESC = Partidas(I).Precio * Cantidad ' Importe
            Ren2!DESCUENTO_UNI = 0 'descto (unitario)
            Ren2!IVA_PORC = 0 'iva %0
            Ren2!IEPS_PORC = 0
            Ren2!DESCUENTO_PORC = 0 'descto (%)
            ' Every line is saved with unit KG here, whatever its Piezas flag.
            Ren2!UMEDIDA = "KG" 'Um
            Ren2!PRECIO_CON_DESC = Partidas(I).Precio
            Ren2!DESCUENTO = 0 'Descuento
            Ren2!SUBTOTAL_DESP_DESC = Partidas(I).Precio * Cantidad
            Ren2!IVA = 0 'iva
            Ren2!IEPS = 0
            Ren2!TOTAL = Partidas(I).Precio * Cantidad
            Ren2!PRECIO1 = Partidas(I).Precio 'Precio
            ' Cost is read inside the transaction so it matches the stock state being written.
            Costo = ClsC.DameCosto(Cod, cn1, TransaccionSQL, 0)
            Ren2!COSTO = Costo
            Ren2!PRECIO_POLITICA = Partidas(I).Precio
            DtP.Rows.Add(Ren2)
        Next
        dtCabeza(0)!TOTALPRECIO1 = TotalVenta
        Dim Ding2 As New clsNotas
        Dim Antes As Long = ID
        ' GrabaDoctoAtomico returns the new note ID, which the address update, the payment record
        ' and later printing all use.
        ID = Ding2.GrabaDoctoAtomico(dtCabeza, DtP, cn1, TransaccionSQL, False, False)
        If Len(Direccion) > 0 Then
            ClsC.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, cn1, TransaccionSQL)

        End If
        Ding2.GrabaIngresoAtomico(dtFPago, DameFechaPOS(), cn1, TransaccionSQL, ID, False)
        Ding2 = Nothing
        TransaccionSQL.Commit()
        cn1.Close()

        Regresar = 1

        Regresar = ID
        Return Regresar
    End Function

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs when a code is entered. The code is looked up by CODIGO or CODIGO2; non-weighed items
    ''' are added at PRECIO1, weighed ones open the price dialog. An unknown code is retried as an
    ''' alternate code whose EQUIVALENCIA becomes the quantity.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        If txtCodigo.Texto = "" Then Exit Sub
        Dim NuevoCodigo As String = txtCodigo.Texto
        Dim PiezaCodigo As Double = 1
        Dim ClsC As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        ClsC.Conexion(cn1)
        Dim Dt As New DataTable
resolver:
        'Buscamos primero codigo principal
        Dt = ClsC.LeerSQL("SELECT DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, TXTLIBRE1, CODIGO  FROM INVENTARIO WHERE CODIGO='" & Replace(NuevoCodigo, "'", "''") & "' " &
                          "OR CODIGO2='" & Replace(NuevoCodigo, "'", "''") & "'", cn1)
        If Dt.Rows.Count > 0 Then
            ' The connection stays open across the GoTo retry and is closed only once the code is
            ' found or finally rejected.
            cn1.Close()
            NuevoCodigo = Dt(0).Item("CODIGO")
            ' For weighed items the dialog's quantity replaces PiezaCodigo, so an alternate's
            ' equivalence affects only non-weighed items.
            If Dt(0).Item("BOOLLIBRE1") = False Then
                Mete(NuevoCodigo, Dt(0).Item("DESCRIPCION"), PiezaCodigo, Dt(0).Item("PRECIO1"))


            Else
                Dim f As New frmPreciosUniversal
                f.Precio1 = Dt(0).Item("PRECIO1")
                f.Precio2 = Dt(0).Item("PRECIO2")
                f.Precio3 = Dt(0).Item("PRECIO3")
                f.Precio4 = Dt(0).Item("PRECIO4")
                f.Precio5 = Dt(0).Item("PRECIO5")
                f.Codigo = NuevoCodigo
                f.Descripcion = Dt(0).Item("DESCRIPCION")
                f.SePesa = True
                f.Imagen = Dt(0).Item("TXTLIBRE1")
                f.ShowDialog()
                If f.Ok Then
                    Mete(NuevoCodigo, Dt(0).Item("DESCRIPCION"), f.ValorNuero, f.Precio)
                End If
            End If
        Else
            'Buscamos codigo alterno
            Dt = ClsC.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(NuevoCodigo, "'", "''") & "'", cn1)
            ' Example: an alternate code with EQUIVALENCIA 12 resolves to its base CODIGO, and the
            ' retry adds 12 units at that item's PRECIO1.
            If Dt.Rows.Count > 0 Then
                NuevoCodigo = Dt(0)(0)
                PiezaCodigo = Dt(0)(1)
                GoTo resolver
            Else
                cn1.Close()
                ' The not-found message is shown non-modally, so scanning can continue.
                FMensajeRetiro = New frmMensaje
                FMensajeRetiro.Mensaje = "No se encontro el código"
                FMensajeRetiro.Show()
            End If
        End If
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Opens the inventory search for sales and, when a code is chosen, feeds it through the same
    ''' path as a typed code.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim f2 As New AyudaInventario.clsAyudaInventario
        f2.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Ventas
        txtCodigo.ActualizaDato()
        f2.Mostrar2018(txtCodigo.Texto, True)
        If f2.Ok Then
            txtCodigo.Texto = f2.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()
        End If
        f2 = Nothing

    End Sub

    ''' <summary>
    ''' Panel widths come from PANELBOTONES and PANELLATERAL, defaulting to 80 and 258 pixels, and
    ''' are reapplied on every resize.
    ''' </summary>
    Private Sub frmPOSTouch_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        txtCodigo.Enfoca()
        Dim Botones As Integer
        Dim Lateral As Integer
        Botones = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PANELBOTONES", CStr(80))
        Lateral = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PANELLATERAL", CStr(258))
        panelLateral.Width = Lateral
        panelBotons.Width = Botones
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself, then gives focus to the code box.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnCorte_Click(sender As Object, e As EventArgs)


        ' Needs the CorteY permission and refuses while the tag total is above zero. A completed
        ' cut asks for a user change.
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub
        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim f As New frmCorteY2020
        f.ShowDialog()
        If f.Ok Then
            CambioUsuario()
        End If
        txtCodigo.Enfoca()

    End Sub
    ''' <summary>
    ''' Shows the user-change dialog and returns its Ok; on success the displayed user is refreshed
    ''' from GlobalUsuario.
    ''' </summary>
    Private Function CambioUsuario() As Boolean
        Dim Fecha As Date
        Fecha = DameFechaPOS()
        Dim Ok As Boolean

        Dim f As New frmCambioUsuario
        f.ShowDialog()
        Ok = f.Ok
        If f.Ok Then
            txtUsuario.Texto = GlobalUsuario
        End If
        f = Nothing
        Return Ok
    End Function

    Private Sub txtTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Marks each key press handled so typed characters are discarded.
        e.Handled = True
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs)
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", False, True, True) Then
            Me.Close()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub

    Private Sub lista_Click1(sender As Object, e As EventArgs)
        Dim Actual As Integer = 0
        If Actual = -1 Then Exit Sub
        If Actual Mod 2 = 1 Then Actual = Actual - 1
        Dim Renglon As Integer
        Renglon = Actual
        Actual = Actual \ 2
        Dim f As New frmEditar
        f.Descripcion = Partidas(Actual).Descripcion
        f.Cantidad = Partidas(Actual).Cantidad
        f.ShowDialog()
        If f.Ok Then
            Total = Total - (Partidas(Actual).Cantidad * Partidas(Actual).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            ContPart = ContPart - 1
            For i As Integer = Actual To ContPart - 1
                Partidas(i) = Partidas(i + 1)
            Next

        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Goes back one page and redraws all of its slots. Example with 40 per page: going from page 2
    ''' to page 1 redraws items 41 to 80. Reaching page 0 disables btnAnt.
    ''' </summary>
    Private Sub btnAnt_Click(sender As Object, e As EventArgs) Handles btnAnt.Click
        Dim i As Integer
        Pagina = Pagina - 1
        Dim Columnas As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Dim Renglones As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)
        Dim Total As Integer = Columnas * Renglones
        i = (Total * Pagina) + 1
        intLeft = Inc
        LiberaPanel(PanelTodos)
        Do While i <= (Total * Pagina) + Total
            BotonProductos((i))
            i = i + 1
        Loop
        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Advances one page and draws from Total*Pagina+1 up to the page end or the catalogue end,
    ''' whichever comes first. Example: 95 products (Indice 96) at 40 per page: page 2 draws 81 to
    ''' 95, i reaches 96, so btnSig is disabled.
    ''' </summary>
    Private Sub btnSig_Click(sender As Object, e As EventArgs) Handles btnSig.Click
        Dim i As Integer
        Pagina = Pagina + 1
        intLeft = Inc
        LiberaPanel(PanelTodos)
        Dim Columnas As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COLUMNAS", 8)
        Dim Renglones As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONES", 5)
        Dim Total As Integer = Columnas * Renglones
        i = (Total * Pagina) + 1
        Do While i <= (Total * Pagina) + Total And i < Indice
            BotonProductos((i))
            i = i + 1
        Loop
        If i < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    ''' <summary>
    ''' Draws one text field on the printed page. Right alignment places the text inside an
    ''' 80-pixel-wide box starting at X, so numbers line up on its right edge at X+80; other
    ''' alignments draw from X, Y.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, e As PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim printFont As New System.Drawing.Font("Arial", Tamaño)
        Dim FormatoCadena As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            FormatoCadena.Alignment = StringAlignment.Far
            FormatoCadena.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, printFont, Brushes.Black, New Rectangle(X, Y, 80, printFont.Height), FormatoCadena)

        Else
            e.Graphics.DrawString(Texto, printFont, Brushes.Black, X, Y)
        End If
        printFont.Dispose() : FormatoCadena.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the note ID onto fixed page positions: date and observations at the top, then one
    ''' line per item from y=270 in 20-pixel steps. After 22 items it sets HasMorePages and returns;
    ''' IDDetalle remembers the last printed item, so the next page's query resumes after it. The
    ''' total is printed only on the page where the items run out.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage
        Dim printFont As New System.Drawing.Font("Arial", 12)

        Dim yPos As Double
        yPos = e.MarginBounds.Top
        Dim SubTotal As Double = 0
        Dim Renglon As Double = 12
        Dim AnchoCodBarra As Double = 50
        Dim AltoCodBarra As Double = 150
        Dim Dc As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        Dim DT As New DataTable
        Dc.Conexion(Cn)
        Dim Cabecero As String
        Cabecero = "SELECT  * FROM   CABEZAS WHERE ID=" & ID
        DT = Dc.LeerSQL(Cabecero, Cn)
        Dim TotalVenta As Double
        TotalVenta = DT(0)!TOTAL
        Dim DT2 As New DataTable
        Dim Detalle As String
        Detalle = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"
        DT2 = Dc.LeerSQL(Detalle, Cn)
        Cn.Close()
        Dim Altura = 25
        Dim bmp As Bitmap = clsCodigo.Codigo128(ID, False, Altura)
        ImprimeTexto(Format(DT(0)!FECHA, "dd/MMM/yy"), 400, 55, sAlineacion.Izquierda, e)
        ImprimeTexto(DT(0)!OBSERVACIONES, 250, 180, sAlineacion.Izquierda, e)
        Dim i As Integer = 0
        Renglon = 270
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim Total As Double
        For Each re As DataRow In DT2.Rows
            IDDetalle = re!ID
            Cantidad = re!CANTIDAD
            Codigo = Trim(re!DESCRIPCION)
            Precio = re!PRECIO_LISTA
            Total = re!TOTAL
            ImprimeTexto(Format(Cantidad, "#,##0.00"), 130, Renglon, sAlineacion.Derecha, e)
            ImprimeTexto(Codigo, 230, Renglon, sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, Renglon, sAlineacion.Derecha, e)
            ImprimeTexto(Format(Total, "#,##0.00"), 550, Renglon, sAlineacion.Derecha, e)
            Renglon = Renglon + 20
            i = i + 1
            If i = 22 Then
                i = 0
                e.HasMorePages = True
                Exit Sub
            End If
        Next
        ImprimeTexto(Format(TotalVenta, "#,##0.00"), 530, 750, sAlineacion.Derecha, e)

    End Sub

    Private Sub btnCredito_Click(sender As Object, e As EventArgs)
        ' A Conf.ini DATOS flag chooses which credit or order query window opens.
        Dim Sysalor As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FELIPEMAYOREO", CStr(False)))
        If Sysalor Then
            Dim f As New frmCreditos
            f.ShowDialog()
        Else
            Dim f As New frmConsultasPedidos2
            f.ShowDialog()

        End If
    End Sub

    Private Sub lblCuantos_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Loads an order chosen in frmListadoApp into the sale at its chosen price column, e.g. Precio
    ''' 3 reads PRECIO3. Each line goes through Mete, so grouping and rounding apply, and IDCargado
    ''' is kept so Grabar can mark the order as served.
    ''' </summary>
    Private Sub btnApp_Click(sender As Object, e As EventArgs)
        Dim f1 As New frmListadoApp
        f1.ShowDialog()
        If Not f1.Ok Then Exit Sub
        Dim Precio As String = "PRECIO" & f1.Precio
        Dim Sql As String

        Me.Cursor = Cursors.WaitCursor
        Sql = "SELECT    TOP (100) PERCENT dbo.DETALLE_PEDIDOS.CODIGO, dbo.DETALLE_PEDIDOS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO." & Precio & " AS PRECIO  " &
                    "FROM  dbo.DETALLE_PEDIDOS INNER JOIN  " & "dbo.INVENTARIO ON dbo.DETALLE_PEDIDOS.CODIGO = dbo.INVENTARIO.CODIGO  WHERE DETALLE_PEDIDOS.IDPEDIDO=" & f1.ID & " ORDER BY dbo.DETALLE_PEDIDOS.ID"

        Dim Dt As New DataTable
        Dim Clsc As New clsConexiones.clsConexiones

        Dim Cn1 As New SqlClient.SqlConnection
        Clsc.Conexion(Cn1)
        Dt = Clsc.LeerSQL(Sql, Cn1)


        Cn1.Close()

        For Each Re As DataRow In Dt.Rows
            Mete(Re!CODIGO, Re!DESCRIPCION, Re!CANTIDAD, Re!PRECIO, False)
        Next
        Me.Cursor = Cursors.Default
        IDCargado = f1.ID

    End Sub

    ''' <summary>
    ''' Opens the item editor for the tapped row. Rows come in pairs, so an odd row is first moved
    ''' to its pair's first row and halved to get the Partidas index. Example: row 5 gives row 4 and
    ''' item 2.
    ''' </summary>
    Private Sub grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Then

            Exit Sub
        End If

        Dim Actual As Integer = grid.CurrentRow.Index
        If Actual = -1 Then
            Exit Sub
        End If
        If Actual Mod 2 = 1 Then Actual = Actual - 1
        Dim Renglon As Integer
        Renglon = Actual
        Actual = Actual \ 2
        Dim f As New frmEditar
        f.Descripcion = Partidas(Actual).Descripcion
        f.Cantidad = Partidas(Actual).Cantidad
        f.Codigo = Partidas(Actual).Codigo
        f.Precio = Partidas(Actual).Precio
        f.ShowDialog()
        ' Removal shifts later items left and moves their stored rows up by two, clears the freed
        ' last slot and deletes both grid rows. The second RemoveAt at the same index removes the
        ' quantity row, which has moved up.
        If f.Quitar Then
            ContPart = ContPart - 1
            For i As Integer = Actual To ContPart - 1
                Partidas(i) = Partidas(i + 1)
                Partidas(i).Renglon = Partidas(i).Renglon - 2
            Next
            Partidas(ContPart).Cantidad = 0
            Partidas(ContPart).Precio = 0
            Partidas(ContPart).Codigo = ""
            grid.Rows.RemoveAt(Renglon)
            grid.Rows.RemoveAt(Renglon)
            ' The total is recomputed from Partidas without the REDONDEO rounding that Mete
            ' applies.
            Total = 0
            For i As Integer = 0 To ContPart
                Total = Total + (Partidas(i).Cantidad * Partidas(i).Precio)
            Next
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            lblCuantos.Text = grid.Rows.Count / 2
        Else
            ' An edit rewrites only the quantity row (Renglon+1) and recomputes the unrounded
            ' total over the used slots.
            If f.Ok Then

                Partidas(Actual).Cantidad = f.Cantidad
                Partidas(Actual).Precio = f.Precio
                grid.Item(0, Renglon + 1).Value = Partidas(Actual).Cantidad & " x " & Format(Partidas(Actual).Precio, "#,##.00") & " = " & Format(Partidas(Actual).Cantidad * Partidas(Actual).Precio, "#,##0.00")
                Total = 0
                For i As Integer = 0 To ContPart - 1
                    Total = Total + (Partidas(i).Cantidad * Partidas(i).Precio)
                Next
                txtTotal.Text = Format(Total, "#,##0.00")
                txtTotal.Tag = Total
            End If

        End If
        txtCodigo.Enfoca()


    End Sub

    Private Sub btnMovs_Click(sender As Object, e As EventArgs) Handles btnMovs.Click
        Dim Formm As New frmIngresosEgresos
        Formm.ShowDialog()
    End Sub
    Private Sub btnRecepcion_Click(sender As Object, e As EventArgs) Handles btnRecepcion.Click
        ' HASTAPRECIO above 1 opens frmRapida20, otherwise frmRapida; both open non-modally.
        Dim Hasta As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "HASTAPRECIO", CStr(1))
        If Hasta > 1 Then
            Dim f As New frmRapida20
            f.Show()

        Else
            Dim f As New frmRapida
            f.Show()
        End If
    End Sub


    ''' <summary>
    ''' Needs the CorteY permission and checks the unrounded running Total, not the tag, before
    ''' opening the cut window.
    ''' </summary>
    Private Sub btnCorteY_Click(sender As Object, e As EventArgs) Handles btnCorteY.Click
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub
        If Total > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If
        Dim f As New frmCorteY2020
        f.ShowDialog()
        txtCodigo.Enfoca()
    End Sub

    Private Sub btnConsulta_Click(sender As Object, e As EventArgs) Handles btnConsulta.Click
        ' Opens the query window non-modally only when permission 655 is granted.
        If Acceso.Acceso(655, False, "") Then
            Dim f As New frmConsultas2
            f.Show()

        Else
        End If
    End Sub


    Private Sub btnAltaInventario_Click(sender As Object, e As EventArgs) Handles btnAltaInventario.Click
        Dim inv As New clsInventario.clsInventario
        inv.NuevoCodigoTouch(True)
    End Sub

    Private Sub PanelTodos_Paint(sender As Object, e As PaintEventArgs) Handles PanelTodos.Paint

    End Sub

    Private Sub txtCodigo_Load(sender As Object, e As EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub btnPausa_Click(sender As Object, e As EventArgs) Handles btnPausa.Click
        ' Parks the current sale with status M.
        GrabarAbierta("M")
    End Sub
    ''' <summary>
    ''' Saves the sale as an open note with the given status, without payment, in one transaction.
    ''' It returns the new ID, or 0 when the total is zero, the reference keyboard is cancelled or
    ''' no connection opens. On success the folio advances and the screen is cleared.
    ''' </summary>
    Private Function GrabarAbierta(ByVal Status As String) As Long
        Dim Retornar As Long = 0

        If Val(txtTotal.Tag) = 0 Then Exit Function
        TotalVenta = Val(txtTotal.Tag)
        Dim FormTeclado As New frmTecladoComanda
        FormTeclado.ShowDialog()
        If Not FormTeclado.Ok Then Exit Function
        ReferenciaJP = FormTeclado.Texto
        Dim Devolver As Long = 0

        Dim Cand As Double
        Dim Tot As Double = 0
        Dim Identificador As Long
        Dim Cuantos As Integer = 0
        Dim Importe As Double
        Dim Cantidad As Double
        Dim Desc As String
        Dim Cod, Cod2 As String

        Dim SubTotal As Double = 0
        Dim Costo As Double
        Dim Redondeo2 As Double
        Dim ActualizaPrecio2 As Double = 0
        Dim Mensaje As String = ""
        Dim ActualizaPrecio As Double = 0

        ' A register of type COBROS also tells GrabaDoctoAtomico, via esCobro, which set of tables
        ' to write.
        Dim CabezasTABLA, PartidasTABLA As String
        ' A register of type COBROS keeps these notes in CABEZAS_PAGOS and PARTIDAS_PAGOS.
        If TIPOCAJA = "COBROS" Then
            CabezasTABLA = "CABEZAS_PAGOS"
            PartidasTABLA = "PARTIDAS_PAGOS"
        Else
            CabezasTABLA = "CABEZAS"
            PartidasTABLA = "PARTIDAS"
        End If

        Dim ClsC As New clsConexiones.clsConexiones
        Dim cn1 As New SqlClient.SqlConnection
        If Not ClsC.Conexion(cn1) Then
            Exit Function
        End If

        Dim TransaccionSQL As SqlClient.SqlTransaction = cn1.BeginTransaction("ABIERTA")
        ' As in Grabar, a reloaded note is deleted first so parking again does not leave two
        ' copies.
        If AbiertaCargada Then
            ClsC.EjecutaSQLAtomico("DELETE FROM " & CabezasTABLA & " WHERE ID=" & ID, cn1, TransaccionSQL)
            ClsC.EjecutaSQLAtomico("DELETE FROM " & PartidasTABLA & " WHERE IDVENTA=" & ID, cn1, TransaccionSQL)
        End If
        AbiertaCargada = False


        'Primero el cabezon
        Dim C As New clsCrearTablas.clsCrearTablas
        Dim dtCabeza As DataTable
        dtCabeza = C.Cabeza()
        Dim Ren As DataRow = dtCabeza.NewRow
        Ren!TIPO = NotaActual
        Ren!FECHA = DameFechaPOS()
        Ren!FOLIO = txtFolio.Texto
        Ren!HORA = TimeOfDay
        Ren!USUARIO = txtUsuario.Texto
        Ren!CAJA = GlobalCaja
        Ren!CLIENTE = "MOSTR"
        Ren!PAGO = Pago
        Ren!CAMBIO = Cambio
        Ren!FORMA_PAGO = "CONT"
        Ren!STATUS = Status
        Ren!REFERENCIA = NotaActual & "-" & txtFolio.Texto
        Ren!SUBTOTAL_ANTES_DESC = TotalVenta
        Ren!DESCUENTO_PORC = 0
        Ren!DESCUENTO_MONTO = 0
        Ren!SUBTOTAL_DESP_DESC = TotalVenta
        Ren!IVA = 0
        Ren!IEPS = 0
        Ren!TOTAL = TotalVenta
        Ren!TOTALANTESDESC = Tot
        Ren!TOTALPRECIO1 = TotalVenta
        ' The text typed on the reference keyboard is kept as the note's observations and shown
        ' again when the note is reloaded.
        Ren!OBSERVACIONES = ReferenciaJP
        dtCabeza.Rows.Add(Ren)

        Dim DtP As New DataTable
        Dim Ren2 As DataRow
        DtP = C.Partidas(False, False)
        Dim SumaDevolver As Double = 0
        For I As Integer = 0 To UBound(Partidas)
            Cantidad = Partidas(I).Cantidad
            Desc = Partidas(I).Descripcion
            Cod = Partidas(I).Codigo
            Cod2 = Cod
            If Cantidad = 0 Or Desc = "" Then Exit For
            Ren2 = DtP.NewRow
            Ren2!TIPO_PROCTO = "I" 'Tipo
            Ren2!NUM_PARTIDA = I + 1
            Ren2!CODIGO = Cod
            Ren2!PRECIO_LISTA = Partidas(I).Precio 'Precio
            Ren2!PRECIO_SIVA = Partidas(I).Precio 'Precio
            Ren2!CANTIDAD = Cantidad
            Ren2!SUBTOTAL_ANTES_DESC = Partidas(I).Precio * Cantidad ' Importe
            Ren2!DESCUENTO_UNI = 0 'descto (unitario)
            Ren2!IVA_PORC = 0 'iva %0
            Ren2!IEPS_PORC = 0
            Ren2!DESCUENTO_PORC = 0 'descto (%)
            ' Unlike Grabar, the unit follows the item's Piezas flag: PIEZA or KG.
            If Partidas(I).Piezas Then
                Ren2!UMEDIDA = "PIEZA"
            Else
                Ren2!UMEDIDA = "KG" 'Um
            End If
            Ren2!PRECIO_CON_DESC = Partidas(I).Precio
            Ren2!DESCUENTO = 0 'Descuento
            Ren2!SUBTOTAL_DESP_DESC = Partidas(I).Precio * Cantidad
            Ren2!IVA = 0 'iva
            Ren2!IEPS = 0
            Ren2!TOTAL = Partidas(I).Precio * Cantidad
            Ren2!PRECIO1 = Partidas(I).Precio 'Precio
            Ren2!COSTO = Costo
            Ren2!PRECIO_POLITICA = Partidas(I).Precio
            DtP.Rows.Add(Ren2)
        Next
        Dim Ding2 As New clsNotas
        Dim Antes As Long = ID
        Dim esCobro As Boolean = False
        If TIPOCAJA = "COBROS" Then esCobro = True
        ID = Ding2.GrabaDoctoAtomico(dtCabeza, DtP, cn1, TransaccionSQL, esCobro, False)
        Ding2 = Nothing
        TransaccionSQL.Commit()

        cn1.Close()
        Me.Cursor = Cursors.Default
        ' Only a positive ID advances the folio and clears the sale; Total and the tag are cleared
        ' here because NuevaNota does not.
        If ID > 0 Then
            GrabaFolio()
            NuevaNota()
            Total = 0
            txtTotal.Tag = 0
        End If
        Retornar = ID
        Return Retornar
    End Function
    ''' <summary>
    ''' Reloads a parked note, refused while Total is above zero. Setting AbiertaCargada and ID
    ''' before CargaVenta makes the next save delete that note first.
    ''' </summary>
    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        If Total > 0 Then
            Mensaje.Mensaje("No puedes cargar una nota pendiente mientras estes realizando una venta.", "", True, False, True)
        Else
            Dim f As New frmAbiertasTouch
            f.ShowDialog()
            If f.Ok Then
                AbiertaCargada = True
                ReferenciaJP = f.ReferenciaJP
                ID = f.ID
                CargaVenta()

            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the sale from the stored lines of note ID. Total is zeroed first so Mete sums from
    ''' scratch; quantities are rounded to two decimals and grouping merges repeated codes.
    ''' </summary>
    Private Sub CargaVenta()
        Total = 0
        Dim cls As New clsNotas
        Dim Dt7 As New DataTable
        Dt7 = cls.LeerSQL("SELECT PARTIDAS.NUM_PARTIDA AS RENGLON, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS.CANTIDAD, PARTIDAS.CODIGO, INVENTARIO.DESCRIPCION, " &
                                                " INVENTARIO.EXISTENCIA,  PARTIDAS.PRECIO_LISTA AS [PRECIO], PARTIDAS.DESCUENTO_PORC AS [%DESCTO], PARTIDAS.IVA_PORC AS [%IVA], PARTIDAS.IEPS_PORC AS [%IEPS],  " &
                                                " PARTIDAS.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS.DESCUENTO AS [DESCUENTO], PARTIDAS.SUBTOTAL_DESP_DESC AS [SUB_DESC], PARTIDAS.IVA, PARTIDAS.IEPS, " &
                                                " PARTIDAS.OBSERVACIONES,  PARTIDAS.TOTAL, PARTIDAS.TIPO_PROCTO AS [TIPO] FROM " & If(TIPOCAJA = "COBROS", "PARTIDAS_PAGOS", "PARTIDAS") & " AS PARTIDAS INNER JOIN  INVENTARIO ON PARTIDAS.CODIGO = INVENTARIO.CODIGO " &
                                                " WHERE PARTIDAS.IDVENTA = " & ID & " ORDER BY PARTIDAS.ID")
        For Each Re As DataRow In Dt7.Rows
            Mete(Re!CODIGO, Re!DESCRIPCION, CDbl(Math.Round(Re!CANTIDAD, 2)), Re!PRECIO)
        Next
    End Sub

    ''' <summary>
    ''' Parks the sale with status S and, when saving returned an ID, prints the order on the
    ''' thermal printer by that ID.
    ''' </summary>
    Private Sub btnSurtido_Click(sender As Object, e As EventArgs) Handles btnSurtido.Click
        If grid.Rows.Count = 0 Then Exit Sub
        Dim ret As Integer
        ret = GrabarAbierta("S")
        If ret > 0 Then
            Dim cT As New clsTermica80.clsTermica
            cT.PrintPedido(ID)

        End If
    End Sub

    Private Sub btnFinalizar_Click(sender As Object, e As EventArgs) Handles btnFinalizar.Click
        Dim f As New frmCargarPedido
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the cash drawer through the printer named in IMPRESORAPOS, with no sale involved.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
        Dim Ruta As String
        Ruta = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Ticket.impresora = Ruta
        Ticket.AbreCajon()

    End Sub

    ''' <summary>
    ''' Opens the credits window non-modally.
    ''' </summary>
    Private Sub btnCreditos_Click(sender As Object, e As EventArgs) Handles btnCreditos.Click
        Dim f As New frmCreditos
        f.Show()
    End Sub
End Class

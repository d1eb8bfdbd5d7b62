''' <summary>
''' Lets the user pick one product and a quantity, then closes with the choice in public fields. On
''' load it reads the LINEAS rows ordered by ORDEN and builds one line button in panelTop for each
''' row. It then lists the first line's inventory in PanelTodos in pages of up to 113 product
''' buttons, and a click on a line button reloads the list for that line. A click on a product opens
''' frmPreciosJalviro; if that dialog confirms, Mete stores code, description, quantity and unit,
''' sets OK and closes. The layout cursor intLeft/intTop, Catalogo, Indice and Pagina are shared:
''' callers reset intLeft to Inc before each page, and BotonProductos advances the cursor.
''' </summary>
Public Class frmAdd2
    ''' <summary>
    ''' One inventory row: U1 to U3 come from TXTLIBRE2 to TXTLIBRE4, Imagen from TXTLIBRE1, SePesa
    ''' from BOOLLIBRE1 and Preguntar from BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Public Codigo As String
        Public Descripción As String
        Public U1 As String
        Public U2 As String
        Public U3 As String
        Public Imagen As String
        Public SePesa As Boolean
        Public Preguntar As Boolean
    End Structure
    ''' <summary>
    ''' strCaption and strTag run parallel to oBoton and ImagenLinea, each indexed by the row's
    ''' position in the LINEAS query.
    ''' </summary>
    Private strCaption(), strTag() As String
    Dim Cont As Integer = 0
    Dim intTop As Integer = 0
    Dim intLeft As Integer = 0
    Dim Linea As String
    Dim Pagina As Integer = 0
    Dim Fpago As String
    ''' <summary>
    ''' These results are written only by Mete and are meant to be read by the caller once the form
    ''' has closed.
    ''' </summary>
    Public Codigo As String
    Public Descripcion As String
    Public UMedida As String
    Public Cantidad As Double
    Public OK As Boolean
    Private Structure sPartidas
        Public Codigo As String
        Public Descripcion As String
        Public Precio As Double
        Public Cantidad As Double
        Public Precio1 As Double
        Public Precio2 As Double
        Public Precio3 As Double
        Public Precio4 As Double
        Public Precio5 As Double
    End Structure
    Dim Partidas() As sPartidas
    ''' <summary>
    ''' Catalogo is 1-based and slot 0 stays empty; after a load, Indice holds the product count
    ''' plus one, so the paging loops test i &lt; Indice.
    ''' </summary>
    Dim Catalogo() As sCatalogo
    Dim oBoton() As System.Windows.Forms.Button
    Dim oBotonInv() As btnPedidos2.btnPedidos2
    Dim lblPrecios() As System.Windows.Forms.Label
    Dim ImagenLinea() As String
    Dim ContProv As Integer
    Dim ID As Long
    Dim IconoLinea As String
    ''' <summary>
    ''' Inc is the margin in pixels; it is the left start of every page and the top of its first
    ''' row.
    ''' </summary>
    Dim Inc As Integer = 6
    Dim Total As Double
    Dim PP() As String
    Dim ContPart As Integer
    Dim UltIndice As Integer
    Dim Indice As Integer = 0
    
    
    
    ''' <summary>
    ''' For each LINEAS row, the image name, caption and tag are stored and a line button is built.
    ''' Afterwards the first row's line is listed as the initial selection.
    ''' </summary>
    Private Sub frmAdd2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ClsConexiones As New clsConexiones.clsConexiones()
        Dim cnnConexionSQL As SqlClient.SqlConnection
        Dim tbl As New DataTable
        Dim r As DataRow
        cnnConexionSQL = New SqlClient.SqlConnection
        ClsConexiones.Conexion(cnnConexionSQL)
        ' Conexion prepares the connection and LeerSQL returns the rows as a DataTable, so the
        ' connection can be closed before any buttons are built.
        tbl = ClsConexiones.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cnnConexionSQL)
        cnnConexionSQL.Close()
        Dim Cantidad = tbl.Rows.Count()
        ' An upper bound of Cantidad gives Cantidad+1 slots; the loop fills only 0 to Cantidad-1.
        ReDim strCaption(Cantidad)
        ReDim strTag(Cantidad)
        ReDim oBoton(Cantidad)
        ' The first row by ORDEN is the line shown on open, so the query must return at least one
        ' row.
        Dim LineaVerdura As String = tbl(0)("LINEA")
        Dim ImagenVerdura As String = tbl(0)("IMAGENSTR")
        Dim ind = 0
        For Each r In tbl.Rows
            ReDim Preserve ImagenLinea(ind)
            ImagenLinea(ind) = r("IMAGENSTR")
            strCaption(ind) = r("DESCRIPCION")
            strTag(ind) = r("LINEA")
            BotonDinamico(ind)
            ind += 1
        Next
        CargaVerdura(LineaVerdura, ImagenVerdura)
    End Sub
    ''' <summary>
    ''' Places a line button at intLeft. The button is 84 px wide and the next one starts 82 px
    ''' further right, so buttons sit at x = 0, 82, 164 and so on.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim intAncho As Integer = 72
        intTop = 2
        oBoton(intIndice) = New System.Windows.Forms.Button
        oBoton(intIndice).Width = intAncho + 12
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' The SALIR tag gets salir.png; any other line gets its black-and-white image
        ' "<ImagenLinea>bn.png", but only if that file exists.
        If strTag(intIndice) = "SALIR" Then
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        ElseIf IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
            oBoton(intIndice).Image = Image.FromFile(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png")
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = Color.White
        panelTop.Controls.Add(oBoton(intIndice))
        If oBoton(intIndice).Text = "SALIR" Then oBoton(intIndice).BackColor = Color.Coral
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft += intAncho + 10
    End Sub
    ''' <summary>
    ''' Returns every line button to its black-and-white image, so the selected line can then be
    ''' marked with its colour image.
    ''' </summary>
    Private Sub TodosBN()
        Dim i As Integer = 0
        Dim Y As Integer = UBound(ImagenLinea, 1)
        For i = 0 To Y
            If IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png") Then
                ' The old image is disposed before replacing it, so the bitmap it holds is
                ' released and does not pile up with each click.
                If oBoton(i).Image IsNot Nothing Then oBoton(i).Image.Dispose()
                oBoton(i).Image = Image.FromFile(AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png")
            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks oBoton(0), the first line, with its colour image, then loads that line's products into
    ''' Catalogo and lays out the first page.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        ' IconoLinea is the fallback image name that EventoInv uses for products without their own
        ' picture.
        IconoLinea = "1a"
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then oBoton(0).Image = System.Drawing.Image.FromFile(AppPath() & "\Imagen\Lineas\" & Imagen & ".png")
        intLeft = Inc

        Dim ClsConexiones As New clsConexiones.clsConexiones()
        Dim cnnConexionSQL As SqlClient.SqlConnection
        cnnConexionSQL = New SqlClient.SqlConnection
        ClsConexiones.Conexion(cnnConexionSQL)
        Dim tbl As New DataTable
        ' Single quotes in the line code are doubled so the value stays inside the SQL string
        ' literal.
        tbl = ClsConexiones.LeerSQL("SELECT CODIGO, DESCRIPCION, TXTLIBRE2,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", cnnConexionSQL)
        cnnConexionSQL.Close()
        ' The arrays are sized Count+1 because products are stored from index 1.
        ReDim oBotonInv(tbl.Rows.Count())
        ReDim lblPrecios(tbl.Rows.Count())
        ReDim Catalogo(tbl.Rows.Count())
        Indice = 1
        PanelTodos.Controls.Clear()
        Dim rdr As Object
        For Each rdr In tbl.Rows
            Catalogo(Indice).Codigo = rdr("CODIGO")
            Catalogo(Indice).U1 = rdr("TXTLIBRE2")
            Catalogo(Indice).U2 = rdr("TXTLIBRE3")
            Catalogo(Indice).U3 = rdr("TXTLIBRE4")
            Catalogo(Indice).Imagen = rdr("TXTLIBRE1")
            Catalogo(Indice).Descripción = rdr("DESCRIPCION")
            Catalogo(Indice).SePesa = rdr("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = rdr("BOOLLIBRE2")
            Indice += 1
        Next
        Dim i As Integer = 1
        ' The first page shows at most products 1 to 113.
        Do While i <= 113 And i < Indice
            BotonProductos(i)
            i += 1
        Loop
        ' With 150 products, Indice ends at 151 and the loop stops at i = 114, so UltIndice = 114
        ' and btnSig is enabled for the second page.
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Handles a click on any line button. The sender's text and tag are read late-bound, and
    ''' paging buttons stay off until the new list shows whether a second page exists.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sTexto As String = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False
        strLinea.Text = sTexto

        Linea = sender.tag
        Dim Li As Integer
        For Li = 0 To UBound(ImagenLinea, 1)
            If Linea = strTag(Li) Then
                Dim Imagen As String = ImagenLinea(Li)
                If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then oBoton(Li).Image = System.Drawing.Image.FromFile(AppPath() & "\Imagen\Lineas\" & Imagen & ".png")
                Exit For
            End If
        Next
        intLeft = Inc

        'Carga Inventario
        Dim ClsConexiones As New clsConexiones.clsConexiones()
        Dim cnnConexionSQL As SqlClient.SqlConnection
        cnnConexionSQL = New SqlClient.SqlConnection
        ClsConexiones.Conexion(cnnConexionSQL)
        Dim tbl As New DataTable
        tbl = ClsConexiones.LeerSQL("SELECT CODIGO, DESCRIPCION, TXTLIBRE2,  TXTLIBRE3, TXTLIBRE4,  TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", cnnConexionSQL)
        cnnConexionSQL.Close()

        ReDim oBotonInv(tbl.Rows.Count())
        ReDim lblPrecios(tbl.Rows.Count())
        ReDim Catalogo(tbl.Rows.Count())
        PanelTodos.Controls.Clear()
        Indice = 1
        ' With Pagina at 0, the loop limit below works out to 113, which is the same first page as
        ' in CargaVerdura.
        Pagina = 0
        Dim rdr As Object
        For Each rdr In tbl.Rows
            Catalogo(Indice).Codigo = rdr("CODIGO")
            Catalogo(Indice).U1 = rdr("TXTLIBRE2")
            Catalogo(Indice).U2 = rdr("TXTLIBRE3")
            Catalogo(Indice).U3 = rdr("TXTLIBRE4")
            Catalogo(Indice).Imagen = rdr("TXTLIBRE1")
            Catalogo(Indice).Descripción = rdr("DESCRIPCION")
            Catalogo(Indice).SePesa = rdr("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = rdr("BOOLLIBRE2")
            Indice += 1
        Next
        Dim i As Integer = 1
        Do While i <= 113 * Pagina + 113 And i < Indice
            BotonProductos(i)
            i += 1
        Loop
        If i < Indice Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the product button for Catalogo(intIndice) at the current intLeft/intTop and moves
    ''' intLeft right by btnMuestra.Width+2. For positions 1 to 7 only the top is set, so callers
    ''' must reset intLeft to Inc first.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        'Despliega los productos de una Clasificación
        Cont = intIndice
        ' Turns the global product index into a position within its page. For example, 114 becomes
        ' 1 and 226 becomes 113.
        Cont = ((Cont - 1) Mod 113) + 1
        ' Seven buttons per row. Positions up to 7 sit in the top row at y = 6. Positions 8, 15,
        ' 22 and every seventh after start a row 102 px lower with intLeft back at 6.
        If Cont <= 7 Then
            intTop = 0 + Inc
        ElseIf (Cont - 1) Mod 7 = 0 Then
            intTop += 102
            intLeft = 0 + Inc
        End If
        Dim bSinImagen As Boolean = False
        Dim strPath As String
        If Catalogo(intIndice).Imagen <> "" Then
            strPath = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            ' Dir returns an empty string when the file is missing, so products whose picture is
            ' missing or blank fall back to none.png.
            If Dir(strPath) = "" Then
                strPath = AppPath() & "\Imagen\none.png"
                bSinImagen = True
            End If
        Else
            strPath = AppPath() & "\Imagen\none.png"
            bSinImagen = True
        End If

        oBotonInv(intIndice) = New btnPedidos2.btnPedidos2
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 92
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)
        oBotonInv(intIndice).Texto = Catalogo(intIndice).Descripción
        oBotonInv(intIndice).Imagen = strPath
        oBotonInv(intIndice).Indice = intIndice
        oBotonInv(intIndice).Visible = True
        ' Only products with their own image are tinted: descriptions ending in KG get a peach
        ' background and those ending in CJ a light blue one.
        If bSinImagen Then
        Else
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            ElseIf Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "CJ" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(230, 242, 255)
            End If
        End If

        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        ' btnClick carries a third index argument, which matches the signature of EventoInv.
        AddHandler oBotonInv(intIndice).btnClick, AddressOf EventoInv
        intLeft += btnMuestra.Width + Inc - 4
    End Sub
    ''' <summary>
    ''' Finds the product through Val of the sender's tag and opens the price and quantity dialog
    ''' modally, using the line icon when the product has no image file. A confirmed dialog calls
    ''' Mete, which closes this form, so only one product is returned per opening.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As System.EventArgs, ByVal Indice As Integer)
        'Boton Pedido
        Dim blPesa As Boolean = False
        If Catalogo(Val(sender.tag)).SePesa Then
            blPesa = True
        End If

        Dim Balanza = False
        Balanza = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)

        Dim ruta As String
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            ruta = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Microsoft.VisualBasic.Dir(ruta) = "" Then
                ruta = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            ruta = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        Dim inv As New frmPreciosJalviro
        inv.U1 = Catalogo(Val(sender.tag)).U1
        inv.U2 = Catalogo(Val(sender.tag)).U2
        inv.U3 = Catalogo(Val(sender.tag)).U3
        inv.Codigo = Catalogo(Val(sender.tag)).Codigo
        inv.Descripcion = Catalogo(Val(sender.tag)).Descripción
        inv.Imagen = ruta
        inv.ShowDialog()
        If inv.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, inv.Cantidad, inv.UMed, inv.U1, inv.U2, inv.U3)
        End If
        inv = Nothing
    End Sub
    ''' <summary>
    ''' Steps back one page, for example from Pagina 2 to 1, which redraws products 114 to 226. No
    ''' check against Indice is made because btnSig only advances after a full page of 113, so every
    ''' earlier page is complete.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim Inicio As Integer = 113 * Pagina + 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        For i = Inicio To 113 * Pagina + 113
            BotonProductos(i)
        Next
        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True
    End Sub
    ''' <summary>
    ''' Moves forward one page, for example Pagina 1 shows products 114 to 226, stopping early at
    ''' Indice. Next stays on only when products remain past this page.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Dim Inicio As Integer = 113 * Pagina + 1
        Dim i As Integer = Inicio
        Do While i <= 113 * Pagina + 113 And i < Indice
            BotonProductos(i)
            i += 1
        Loop
        If Not i >= Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub
    ''' <summary>
    ''' Stores the chosen product in the public fields, sets OK and closes the form, so the caller
    ''' can read the result.
    ''' </summary>
    Public Sub Mete(ByVal CodigoA As String, ByVal DescripcionA As String, ByVal CantA As Double, ByVal UMedA As String, ByVal U1 As String, ByVal U2 As String, ByVal U3 As String)
        Codigo = CodigoA
        Descripcion = DescripcionA
        Cantidad = CantA
        UMedida = UMedA
        OK = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes with OK = False, so the caller treats the public fields as holding no selection.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OK = False
        Me.Close()
    End Sub
End Class

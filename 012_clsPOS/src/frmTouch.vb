' Runs a touchscreen picking screen for a point of sale. Product-line buttons along the top come
' from the LINEAS table, and clicking one loads that line's INVENTARIO items into a paged 6-by-7
' grid of picture buttons, each with a price label. Picking an item opens frmTecladoNormal, and
' Mete appends the result both to the sale grid (two rows per item) and to the Partidas array,
' which must stay aligned because each grid row pair maps to one array index. The button builders
' share the layout cursor (intLeft, intTop, Cont), so every build resets intLeft first. btnCerrar
' hands the collected items to formPos2024.MeterVerdura before closing.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Drawing.FontStyle

Public Class frmTouch

  Private strCaption() As String
    Private strTag() As String

    ''' <summary>
    ''' Layout cursor shared by BotonDinamico and BotonProductos: Cont is the slot being placed, and
    ''' intTop/intLeft give its pixel position, carried from one call to the next.
    ''' </summary>
    Private Cont As Integer = 0
  Private intTop As Integer = 0
  Private intLeft As Integer = 0

  Private txtLinea As String

  Private Linea As String
  Private Marca As String
  Private Pagina As Integer = 0
  Public strPrecio As String

  Private Structure sPartidas
    Dim Codigo As String
    Dim Descripcion As String
    Dim Precio As Double
        Dim Cantidad As Double
    End Structure
    ''' <summary>
    ''' Items picked so far, in the same order as the grid's row pairs: item k owns grid rows 2k and
    ''' 2k+1. Only the first ContPart slots are live.
    ''' </summary>
    Private Partidas() As sPartidas
    Private ContPart As Integer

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
    ''' Products of the line on screen, indexed by their position in the query result. Button tags
    ''' hold these indexes. ReDim(count) leaves one extra empty slot at the end.
    ''' </summary>
    Private Catalogo() As sCatalogo

    Private oBoton() As Button
    Private oBotonInv() As Button '2020
    Private lblPrecios() As Label ' 2022
    Private ImagenLinea() As String
    Private ContProv As Integer
    Private ID As Long

    Private IconoLinea As String
    ''' <summary>
    ''' Pixel margin used both as the left start of each row and as the gap between product buttons.
    ''' </summary>
    Private Inc As Integer = 6

    ''' <summary>
    ''' Running sale total. Mete rounds it to one decimal after each addition.
    ''' </summary>
    Private Total As Double

    Private UltIndice As Integer
    ''' <summary>
    ''' Count of products loaded into Catalogo. The paging loops and btnSig stop at it.
    ''' </summary>
    Private Indice As Integer = 0

    ''' <summary>
    ''' Adds one picked item. Example: Cant 2 and Precio 12.5 add a black row with the description
    ''' and a red row "2 x 12.50 = 25.00", then store the item at Partidas(ContPart). The last row
    ''' is selected so the newest item stays in view.
    ''' </summary>
    Public Sub Mete(Codigo As String, Descripcion As String, Cant As Double, Precio As Double)
        Beep()
        Total = Total + Cant * Precio
        ' Rounds the accumulated total, not each line. For example, 18.495 becomes 18.5.
        Total = Math.Round(Total, 1)

        '----------
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Black

        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = CStr(Cant) & " x " & Strings.Format(Precio, "#,##0.00") & " = " & Strings.Format(Cant * Precio, "#,##0.00")
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Color.Red
        ' Grows the array to exactly ContPart+1 slots. After a deletion this also drops the stale
        ' tail slot.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio

        ContPart = ContPart + 1
        Dim i As Integer

        i = grid.Rows.Count - 1
        grid.Rows(i).Selected = True
        grid.CurrentCell = grid.Rows(i).Cells(0)
        Cuantos()
    End Sub

    ''' <summary>
    ''' Sets up the sale grid, builds one top button per row of LINEAS in ORDEN order, and then
    ''' shows the first line's products.
    ''' </summary>
    Private Sub frmTouch_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")

            .Columns(0).Width = 200

            .RowHeadersVisible = False

            .DefaultCellStyle.Font = New Font("Arial", 12)
        End With
        '--------------
        Dim oConn As New clsConexiones.clsConexiones
        Dim DT As New DataTable
        Dim CnTemp As New SqlClient.SqlConnection
        oConn.Conexion(CnTemp)
        DT = oConn.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", CnTemp)
        CnTemp.Close()

        Dim intIndice As Integer
        Dim i As Integer
        Dim strLin As String
        Dim strImagen As String

        intIndice = DT.Rows.Count
        ' Arrays are sized before the empty check, so with no lines they still exist with a single
        ' slot and no buttons are built.
        ReDim strCaption(intIndice)
        ReDim strTag(intIndice)
        ReDim oBoton(intIndice)

        If intIndice = 0 Then
            Exit Sub
        End If

        ' The first line in ORDEN is the one shown at start-up. Its image name goes to
        ' CargaVerdura so that its button can be highlighted.
        strLin = DT(0)("LINEA")
        strImagen = DT(0)("IMAGEN")

        i = 0
        For Each myRow As DataRow In DT.Rows
            ReDim Preserve ImagenLinea(i)
            ImagenLinea(i) = myRow("IMAGEN")
            strCaption(i) = myRow("LINEA")
            strTag(i) = myRow("LINEA")
            BotonDinamico(i)
            i = i + 1
        Next

        CargaVerdura(strLin, strImagen)


    End Sub
  ''' <summary>
  ''' Places line button intIndice to the right of the previous one: 82 px wide plus a 1 px gap,
  ''' starting from intLeft 0 on the first call. The tag holds the line name, which Evento reads
  ''' back.
  ''' </summary>
  Private Sub BotonDinamico(intIndice As Integer)

    Cont = intIndice

    Dim intAncho As Integer = 82

    intTop = 2

    oBoton(intIndice) = New Button

    oBoton(intIndice).Width = intAncho
    oBoton(intIndice).Height = btnMuestra.Height
    oBoton(intIndice).Location = New Point(intLeft, intTop)

        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)

        ' Unselected line buttons show the image file whose name ends in "bn". The selected one
        ' gets the plain-named file in CargaVerdura or Evento.
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
            oBoton(intIndice).Image = System.Drawing.Bitmap.FromFile(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png")
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter

    oBoton(intIndice).BackColor = White
    panelTop.Controls.Add(oBoton(intIndice))
    ' A line captioned SALIR is shown in coral. It still gets the same Click handler as the
    ' others.
    If oBoton(intIndice).Text = "SALIR" Then
      oBoton(intIndice).BackColor = Coral
    End If
    AddHandler oBoton(intIndice).Click, AddressOf Evento

    intLeft = intLeft + intAncho + 1
  End Sub
  '----------

    Private Sub TodosBN()
        For IND = 0 To UBound(ImagenLinea)
            If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(IND) & "bn.png") Then
                If oBoton(IND).Image IsNot Nothing Then oBoton(IND).Image.Dispose()
                oBoton(IND).Image = System.Drawing.Bitmap.FromFile(AppPath() & "\Imagen\Lineas\" & ImagenLinea(IND) & "bn.png")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the start-up line: it highlights button 0, clears the sale grid, and fills Catalogo
    ''' with that line's products whose NUMLIBRE1 is greater than 0, ordered by NUMLIBRE1. It then
    ''' builds the first page of at most 42 buttons.
    ''' </summary>
    Private Sub CargaVerdura(Linea As String, Imagen As String)
        ' Default icon name that EventoInv uses when a product has no usable image of its own.
        IconoLinea = "1a"
        If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            If oBoton(0).Image IsNot Nothing Then oBoton(0).Image.Dispose()
            oBoton(0).Image = System.Drawing.Bitmap.FromFile(AppPath() & "\Imagen\Lineas\" & Imagen & ".png")
        End If

        grid.Rows.Clear()

        intLeft = Inc

        Dim oConn As New clsConexiones.clsConexiones

        Dim CnTemp As New SqlClient.SqlConnection
        oConn.Conexion(CnTemp)

        Dim DT As New DataTable
        ' Single quotes in the line name are doubled so that it fits inside the SQL string
        ' literal.
        DT = oConn.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 " &
             " FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", CnTemp)
        CnTemp.Close()

        ReDim oBotonInv(DT.Rows.Count) '2020
        ReDim lblPrecios(DT.Rows.Count) '2022
        ReDim Catalogo(DT.Rows.Count)
        ' The panel goes to LiberaPanel and then has its controls removed before the new product
        ' buttons are added.
        LiberaPanel(PanelTodos)
        PanelTodos.Controls.Clear()

        Indice = 0

        For Each cat As Object In DT.Rows()
            With Catalogo(Indice)
                .Codigo = cat("CODIGO")
                .Precio1 = cat("PRECIO1")
                .Precio2 = cat("PRECIO2")
                .Precio3 = cat("PRECIO3")
                .Precio4 = cat("PRECIO4")
                .Precio5 = cat("PRECIO5")
                .Imagen = cat("TXTLIBRE1")
                .Descripción = cat("DESCRIPCION")
                .SePesa = cat("BOOLLIBRE1")
                .Preguntar = cat("BOOLLIBRE2")
            End With
            Indice = Indice + 1

        Next

        Dim i As Integer = 0
        ' Slots 0 to 41 form the first page. If products remain, btnSig is enabled to reach them.
        Do While i <= 41 And i < (Indice)
            BotonProductos(i)
            i = i + 1
        Loop

        If i < (Indice) Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Handles a click on a line button. It re-highlights the clicked line, reloads Catalogo for
    ''' that line from INVENTARIO, and rebuilds page 0 of the product buttons. Paging buttons are
    ''' disabled first and only btnSig is re-enabled when more than 42 products exist.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Late-bound reads of the sender's Text and Tag. The tag is the line name set in
        ' BotonDinamico.
        Dim strCaption As String = sender.text

        TodosBN()

        btnAnt.Enabled = False
        btnSig.Enabled = False

        strLinea.Text = strCaption
        Linea = sender.tag

        ' Finds the clicked line's index by comparing tags, so that only that button gets the
        ' plain-named image.
        For IND As Integer = 0 To UBound(ImagenLinea)
            If Linea = strTag(IND) Then
                Dim Imagen = ImagenLinea(IND)
                If System.IO.File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
                    If oBoton(IND).Image IsNot Nothing Then oBoton(IND).Image.Dispose()
                    oBoton(IND).Image = System.Drawing.Bitmap.FromFile(AppPath() & "\Imagen\Lineas\" & Imagen & ".png")
                End If
                Exit For
            End If
        Next

        intLeft = Inc

        '-------------
        Dim oConn As New clsConexiones.clsConexiones
        Dim CnTemp As New SqlClient.SqlConnection
        oConn.Conexion(CnTemp)
        Dim DT As New DataTable

        DT = oConn.LeerSQL("SELECT CODIGO, DESCRIPCION,PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 " &
             " FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' AND NUMLIBRE1>0 ORDER BY NUMLIBRE1", CnTemp)
        CnTemp.Close()

        ReDim oBotonInv(DT.Rows.Count) '2020
        ReDim lblPrecios(DT.Rows.Count) '2022
        ReDim Catalogo(DT.Rows.Count)
        LiberaPanel(PanelTodos)
        PanelTodos.Controls.Clear()

        Indice = 0
        Pagina = 0

        For Each cat As Object In DT.Rows()
            With Catalogo(Indice)
                .Codigo = cat("CODIGO")
                .Precio1 = cat("PRECIO1")
                .Precio2 = cat("PRECIO2")
                .Precio3 = cat("PRECIO3")
                .Precio4 = cat("PRECIO4")
                .Precio5 = cat("PRECIO5")
                .Imagen = cat("TXTLIBRE1")
                .Descripción = cat("DESCRIPCION")
                .SePesa = cat("BOOLLIBRE1")
                .Preguntar = cat("BOOLLIBRE2")
            End With
            Indice = Indice + 1

        Next

        Dim i As Integer = 0
        ' With Pagina reset to 0 just above, the bound is 41, the same first page as in
        ' CargaVerdura.
        Do While i <= (41 * Pagina) + 41 And i < (Indice)
            BotonProductos(i)
            i = i + 1
        Loop

        If i < (Indice) Then
            Pagina = 0
            UltIndice = i
            btnSig.Enabled = True
        End If


    End Sub
    ''' <summary>
    ''' Builds product button intIndice in a 6-column, 7-row page. Cont = intIndice Mod 42 gives the
    ''' slot. Slots 0–5 sit on the top row, and each multiple of 6 moves down 82 px and back to the
    ''' left margin. Example: index 45 is slot 3, the fourth button on the top row of page 1. A
    ''' price label is placed 60 px below each button's top.
    ''' </summary>
    Private Sub BotonProductos(intIndice As Integer)
        Cont = intIndice

        If Cont >= 42 Then
            Cont = Cont Mod 42
        End If

        If Cont <= 5 Then
            intTop = 0 + Inc
        Else
            If Cont = 6 Or Cont = 12 Or Cont = 18 Or Cont = 24 Or Cont = 30 Or Cont = 36 Then
                intTop = intTop + 82
                intLeft = 0 + Inc
            End If
        End If

        Dim NoImagen As Boolean = False

        Dim strImagen As String
        ' Falls back to none.png when the product names no image or its file is missing. The
        ' button is then greyed.
        If Catalogo(intIndice).Imagen <> "" Then
            strImagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(strImagen) = "" Then
                strImagen = AppPath() & "\Imagen\none.png"
                NoImagen = True
            End If
        Else
            strImagen = AppPath() & "\Imagen\none.png"
            NoImagen = True
        End If

        oBotonInv(intIndice) = New Button

        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New Point(intLeft, intTop)

        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' The tag stores the Catalogo index, which EventoInv uses to find the product.
        oBotonInv(intIndice).Tag = intIndice

        oBotonInv(intIndice).Image = System.Drawing.Bitmap.FromFile(strImagen)
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter

        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        If NoImagen Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        Else
            ' If a product has its own image and its description ends in "KG" (the last two
            ' characters taken with Mid), the button gets a peach background.
            If Len(Catalogo(intIndice).Descripción) >= 2 AndAlso Mid(Catalogo(intIndice).Descripción, Len(Catalogo(intIndice).Descripción) - 1) = "KG" Then
                oBotonInv(intIndice).BackColor = System.Drawing.Color.FromArgb(255, 209, 179) '2020
            End If
        End If
        '
        ' 2022
        '
        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        lblPrecios(intIndice).Location = New Point(intLeft, intTop + 90 - 30)
        lblPrecios(intIndice).Text = Strings.Format(Catalogo(intIndice).Precio1, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = lblPrecio.Font
        lblPrecios(intIndice).Visible = True

        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Coral
        End If
        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv

        ' Moves right by one button width plus the margin. Row breaks are handled at the top of
        ' the next call.
        intLeft = intLeft + btnMuestra.Width + Inc


    End Sub

    ''' <summary>
    ''' Lets the user pick a PNG and stores its file name, without the four characters of ".png", in
    ''' the product's TXTLIBRE1. Example: manzana.png is stored as manzana. BotonProductos later
    ''' resolves that name under AppPath\Imagen.
    ''' </summary>
    Private Sub BuscaInve(Codigo As String)
        Dim Inicial As String
        Dim Archivo As New OpenFileDialog
        Archivo.Filter = "Archivo de imágen (*.png)|*.png"
        Archivo.Multiselect = False
        Archivo.CheckFileExists = False
        Archivo.Title = "Selección del archivo"
        Inicial = AppPath() & "\Imagen"
        Archivo.InitialDirectory = Inicial

        Archivo.ShowDialog()
        If Archivo.FileName <> "" Then
            Dim Imagen As String = Archivo.FileName
            Imagen = System.IO.Path.GetFileName(Imagen)

            Imagen = Mid(Imagen, 1, Len(Imagen) - 4)

            Dim clsConexiones As New clsConexiones.clsConexiones
            Dim Cn As New SqlClient.SqlConnection

            clsConexiones.Conexion(Cn)
            clsConexiones.EjecutaSQL("UPDATE INVENTARIO SET TXTLIBRE1='" & Replace(Imagen, "'", "''") & "' WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", Cn)
            Cn.Close()
        End If

    End Sub


    ''' <summary>
    ''' When CONFTOUCH in Conf.ini is set, a product click assigns an image instead of selling.
    ''' Otherwise it opens frmTecladoNormal with the product's five prices and an image path, and it
    ''' calls Mete only if the dialog reports Ok.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim confTouch As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CONFTOUCH", False)

        If confTouch = True Then
            BuscaInve(Catalogo(Val(sender.tag)).Codigo)
            Exit Sub
        End If

        Dim PesarVerd As Boolean = False

        If Catalogo(Val(sender.tag)).SePesa = True Then
            PesarVerd = True
        End If
        Dim decPeso As Double = 0
        Dim BasculaIntegrada As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)

        Dim ImagenInv As String

        ' Falls back to the IconoLinea image when the product image is missing.
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            ImagenInv = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(ImagenInv) = "" Then
                ImagenInv = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            ImagenInv = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        Dim tecladonormal As New frmTecladoNormal

        tecladonormal.Precio1 = Catalogo(Val(sender.tag)).Precio1
        tecladonormal.Precio2 = Catalogo(Val(sender.tag)).Precio2
        tecladonormal.Precio3 = Catalogo(Val(sender.tag)).Precio3
        tecladonormal.Precio4 = Catalogo(Val(sender.tag)).Precio4
        tecladonormal.Precio5 = Catalogo(Val(sender.tag)).Precio5
        tecladonormal.Codigo = Catalogo(Val(sender.tag)).Codigo
        tecladonormal.Descripcion = Catalogo(Val(sender.tag)).Descripción
        tecladonormal.Imagen = ImagenInv

        tecladonormal.ShowDialog()

        If tecladonormal.Ok = True Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, tecladonormal.ValorNuero, tecladonormal.Precio)
        End If

        tecladonormal.Dispose()
        tecladonormal = Nothing

    End Sub

    ''' <summary>
    ''' Sends each live item to formPos2024.MeterVerdura in pick order, then closes. Button1 closes
    ''' without sending anything.
    ''' </summary>
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click

        For I As Integer = 0 To ContPart - 1
            formPos2024.MeterVerdura(Partidas(I).Codigo, Partidas(I).Descripcion, "", Partidas(I).Cantidad, Partidas(I).Precio, 0.0, 0.0, 0.0)
        Next
        Close()
    End Sub

    ''' <summary>
    ''' Shows the next page: slots 42·Pagina up to 42·Pagina+41, bounded by Indice. btnSig stays
    ''' enabled only while products remain after this page.
    ''' </summary>
    Private Sub btnSig_Click(sender As Object, e As EventArgs) Handles btnSig.Click
        Pagina = Pagina + 1
        intLeft = Inc

        LiberaPanel(PanelTodos)
        PanelTodos.Controls.Clear()

        Dim i As Integer = (42 * Pagina)
        Do While i <= (42 * Pagina) + 41 And i < (Indice)
            BotonProductos(i)
            i = i + 1
        Loop

        If i < (Indice) Then
          btnSig.Enabled = True
        Else
          btnSig.Enabled = False
        End If

        btnAnt.Enabled = True

    End Sub
    ''' <summary>
    ''' Rebuilds all 42 slots of the earlier page. A page before the current one was always full,
    ''' because btnSig only advanced past pages that had more products after them.
    ''' </summary>
    Private Sub btnAnt_Click(sender As Object, e As EventArgs) Handles btnAnt.Click
        Pagina = Pagina - 1

        Dim I As Integer = (42 * Pagina)
        intLeft = Inc

        LiberaPanel(PanelTodos)
        PanelTodos.Controls.Clear()

        Do While I <= (42 * Pagina) + 41
            BotonProductos(I)
            I = I + 1
        Loop

        If Pagina = 0 Then
            btnAnt.Enabled = False
        End If

        btnSig.Enabled = True

    End Sub

    ''' <summary>
    ''' Maps the clicked grid row to its item: an odd row moves back to the even description row,
    ''' and row/2 is the Partidas index. Example: row 5 becomes row 4, which is item 2. If frmEditar
    ''' returns Ok, the item is removed.
    ''' </summary>
    Private Sub grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Then
            Exit Sub
        End If
        Dim Indice As Integer = grid.CurrentRow.Index
        If Indice = -1 Then
            Exit Sub
        End If
        If (Indice Mod 2) = 1 Then
            Indice = Indice - 1
        End If

        Dim Indice2 As Integer = Indice
        Dim Indice3 As Integer = Indice \ 2
        Dim frmHijo As New frmEditar

        frmHijo.Descripcion = Partidas(Indice3).Descripcion
        frmHijo.Cantidad = Partidas(Indice3).Cantidad

        frmHijo.ShowDialog()

        If frmHijo.Ok = True Then
            ' Removes the item's amount from Total, shifts later items down one slot, and removes
            ' the same grid row twice. After the first removal, the red detail row moves up into
            ' that index.
            Total = Total - Partidas(Indice3).Cantidad * Partidas(Indice3).Precio

            ContPart = ContPart - 1
            For I As Integer = Indice3 To ContPart - 1
                Partidas(I) = Partidas(I + 1)
            Next
            grid.Rows.RemoveAt(Indice2)
            grid.Rows.RemoveAt(Indice2)
            Cuantos()
        End If
    End Sub

    ''' <summary>
    ''' Item count is half the grid rows, since every item adds exactly two rows. For example, 6
    ''' rows show 3.
    ''' </summary>
    Private Sub Cuantos()
        Dim Cant As Integer = grid.Rows.Count
        Cant /= 2
        lblItems.Text = Cant
    End Sub


    ''' <summary>
    ''' Records in Conf.ini, section POS, that the screen is no longer open.
    ''' </summary>
    Private Sub frmPOS2018_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    Private Sub PanelTodos_Paint(sender As Object, e As PaintEventArgs) Handles PanelTodos.Paint

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub
End Class

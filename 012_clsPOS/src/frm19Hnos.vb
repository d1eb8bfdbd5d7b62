' Runs a touch-screen sales counter: product lines from LINEAS become a row of buttons, and the
' chosen line's INVENTARIO products are laid out 42 per page as picture buttons. Items come in
' from a product button (price dialog) or from a typed or scanned code (quantity dialog). Both go
' through Mete, which keeps the Partidas array, the running Total and the two-rows-per-item grid
' in step. Charging collects payments, saves header, items, payments and stock moves in one
' transaction through Grabar, prints, advances the folio in Folios.fol and clears the note. The
' layout cursors intLeft/intTop, Catalogo, Indice and Pagina are shared by the loading and paging
' routines, so callers must reset them before laying out a page.
Imports System.IO
Public Class frm19Hnos

    ''' <summary>
    ''' strCaption and strTag run parallel to oBoton and ImagenLinea, all indexed by the LINEAS row
    ''' position. Cont holds the layout slot of the button being placed.
    ''' </summary>
    Dim strCaption() As String, strTag() As String, Cont As Integer = 0
    ''' <summary>
    ''' Position cursors shared by BotonDinamico and BotonProductos. Each call starts where the
    ''' previous one left off, so intLeft must be set to Inc before a product page is drawn.
    ''' </summary>
    Dim intTop As Integer = 0, intLeft As Integer = 0
    Dim txtLinea As String, Linea As String, Marca As String

    ''' <summary>
    ''' Change returned by the payment dialog; it is written into the sale header and as a negative
    ''' cash payment row.
    ''' </summary>
    Public Cambio As Double

    ''' <summary>
    ''' NotaActual is the document type: it goes into the header TIPO, the REFERENCIA prefix, the
    ''' stock moves and the Ticket.ini key.
    ''' </summary>
    Dim NotaActual As String = "PUBLICO", FMensajeRetiro As New frmMensaje

    ''' <summary>
    ''' IDDetalle holds the PARTIDAS ID of the last printed line, so each printed page resumes after
    ''' it.
    ''' </summary>
    Dim Pagina As Integer = 0, IDDetalle As Integer, Partidas() As sPartidas
    ''' <summary>
    ''' One sold item. The grid shows each item as two rows, so grid rows 2k and 2k+1 belong to
    ''' Partidas(k).
    ''' </summary>
    Private Structure sPartidas
        Dim Codigo As String
        Dim Descripcion As String
        Dim Precio As Double
        Dim Cantidad As Double
    End Structure

    ''' <summary>
    ''' Products of the line on screen. The index into this array is the Tag of the matching product
    ''' button.
    ''' </summary>
    Dim Catalogo() As sCatalogo
    ''' <summary>
    ''' Imagen is read from TXTLIBRE1, SePesa from BOOLLIBRE1 and Preguntar from BOOLLIBRE2.
    ''' </summary>
    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Precio1 As Double
        Dim Precio2 As Double
        Dim Precio3 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure

    ''' <summary>
    ''' oBoton holds the line buttons across the top panel. oBotonInv and lblPrecios hold the
    ''' product buttons and the price labels under them, indexed like Catalogo.
    ''' </summary>
    Dim oBoton() As Button
    Dim oBotonInv() As Button  'Crea una matriz de objetos dinámicos.
    Dim lblPrecios() As Label
    ''' <summary>
    ''' Base image names per line. The "bn.png" file is the unselected look and the plain ".png"
    ''' file marks the selected line.
    ''' </summary>
    Dim ImagenLinea() As String
    Dim ContProv As Integer

    ''' <summary>
    ''' Used by ImprimeTexto, where only Derecha changes how text is placed.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    ''' <summary>
    ''' CABEZAS ID of the last sale saved by Grabar; printing reads the sale back through it.
    ''' </summary>
    Dim ID As Long
    ''' <summary>
    ''' Fallback image name for the price dialog when a product has no image file.
    ''' </summary>
    Dim IconoLinea As String
    ''' <summary>
    ''' Margin and gap in pixels for the product button layout.
    ''' </summary>
    Dim Inc As Integer = 6

    ''' <summary>
    ''' Running sale total, rounded to one decimal after each added item.
    ''' </summary>
    Dim Total As Double

    Dim PP() As String
    Dim ContPart As Integer
    ''' <summary>
    ''' Indice is the number of Catalogo entries filled for the current line. Paging bounds itself
    ''' with it.
    ''' </summary>
    Dim UltIndice As Integer, Indice As Integer = 0

    ''' <summary>
    ''' Marks the point of sale as closed in Conf.ini (POS / ABIERTO).
    ''' </summary>
    Private Sub frmPOSTouch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", CStr(False))
    End Sub

    Private Sub frmPosTouch_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

    End Sub

    ''' <summary>
    ''' The grid is read-only to the user and shows one text column. Lines are then read in ORDEN
    ''' order, one button is built per line, and the first line's products and the current folio are
    ''' loaded.
    ''' </summary>
    Private Sub frmTouch_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically

            .Columns.Add("VENTA", "VENTA")

            .Columns(0).Width = 200

            .RowHeadersVisible = False
            .DefaultCellStyle.Font() = New System.Drawing.Font("Arial", 12)

        End With

        txtUsuario.Texto = GlobalUsuario

        Dim PrimerTag As String, PrimerImagen As String
        Dim Conx As New clsConexiones.clsConexiones, Items As Integer, I As Integer = 0

        Dim Dts As New DataTable, SQLConn As New SqlClient.SqlConnection
        Conx.Conexion(SQLConn)
        Dts = Conx.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", SQLConn)
        SQLConn.Close()

        Items = Dts.Rows.Count
        ' ReDim takes an upper bound, so these arrays get Items + 1 slots and the last one stays
        ' empty.
        ReDim strCaption(Items)
        ReDim strTag(Items)
        ReDim oBoton(Items)

        ' Row 0 is read before the loop, so LINEAS must have at least one row.
        PrimerTag = Dts(0)("LINEA")
        PrimerImagen = Dts(0)("IMAGEN")

        For Each dr As DataRow In Dts.Rows
            ReDim Preserve ImagenLinea(I)
            ImagenLinea(I) = dr("IMAGEN")

            strCaption(I) = dr("DESCRIPCION")
            strTag(I) = dr("LINEA")
            BotonDinamico(I)
            I = I + 1
        Next


        ' The first line is loaded as selected. CargaVerdura colours oBoton(0), which is that same
        ' first row.
        CargaVerdura(PrimerTag, PrimerImagen)
        DameFolio()

    End Sub

    ''' <summary>
    ''' Places line buttons side by side in panelTop, each 82 pixels wide, starting from intLeft,
    ''' which is 0 on the first load. For example, indexes 0, 1 and 2 land at x = 0, 82 and 164.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Dim intWidth As Integer
        Cont = intIndice
        intWidth = 82
        intTop = 2

        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = intWidth
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        ' The SALIR entry always gets salir.png. Every other line gets its "bn" image only when
        ' that file exists.
        If strTag(intIndice) = "SALIR" Then
            ' Backslashes are swapped for the platform's directory separator before loading.
            oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If System.IO.File.Exists(AppPath() & "\Imagen\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = Image.FromFile((AppPath() & "\Imagen\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        End If
        oBoton(intIndice).TextAlign = ContentAlignment.TopCenter
        oBoton(intIndice).BackColor = System.Drawing.Color.White

        panelTop.Controls.Add(oBoton(intIndice))
        ' This check uses the caption (DESCRIPCION), while the image check above uses the tag
        ' (LINEA).
        If oBoton(intIndice).Text = "SALIR" Then
            oBoton(intIndice).BackColor = Color.Coral
        End If

        ' All line buttons share Evento, which tells them apart by Tag.
        AddHandler oBoton(intIndice).Click, AddressOf Evento
        intLeft = intLeft + intWidth

    End Sub

    ''' <summary>
    ''' Puts every line button back to its unselected "bn" image. The old image is disposed so the
    ''' replaced bitmap and its file are released.
    ''' </summary>
    Private Sub TodosBN()
        Dim I As Integer
        For I = 0 To UBound(ImagenLinea)
            Dim Anterior As Image = oBoton(I).Image
            oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\" & ImagenLinea(I) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            If Anterior IsNot Nothing Then Anterior.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Loads the products of the given line into Catalogo and draws the first page. Indice is not
    ''' reset here, so filling starts at its current value, which is 0 at form load.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = "1a"

        If System.IO.File.Exists(AppPath() & "\Imagen\" & Imagen & ".png") Then
            oBoton(0).Image = Image.FromFile((AppPath() & "\Imagen\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If

        grid.Rows.Clear()

        ' BotonDinamico left intLeft after the last line button, so it is put back to the left
        ' margin.
        intLeft = Inc
        Dim Conx As New clsConexiones.clsConexiones
        Dim I As Integer
        Dim SQLConn As New SqlClient.SqlConnection
        Conx.Conexion(SQLConn)
        Dim Dts As New DataTable
        Dts = Conx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", SQLConn)

        ' Count is used as the upper bound, giving one spare slot per array.
        ReDim oBotonInv(Dts.Rows.Count)
        ReDim lblPrecios(Dts.Rows.Count)
        ReDim Catalogo(Dts.Rows.Count)

        PanelTodos.Controls.Clear()

        For Each Dr In Dts.Rows
            Catalogo(Indice).Codigo = Dr("CODIGO")
            Catalogo(Indice).Precio1 = Dr("PRECIO1")
            Catalogo(Indice).Precio2 = Dr("PRECIO2")
            Catalogo(Indice).Precio3 = Dr("PRECIO3")
            Catalogo(Indice).Imagen = Dr("TXTLIBRE1")
            Catalogo(Indice).Descripción = Dr("DESCRIPCION")
            Catalogo(Indice).SePesa = Dr("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Dr("BOOLLIBRE2")

            Indice += 1
        Next

        I = 0
        ' The first page shows up to 42 products (indexes 0 to 41).
        While I <= 41 And I < Indice
            BotonProductos(I)
            I += 1
        End While

        If I < Indice Then
            Pagina = 0
            UltIndice = I
            btnSig.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles a line button click. It marks the clicked line, reloads that line's products into
    ''' Catalogo with Indice and Pagina reset, and draws page 0. The sender is read late-bound for
    ''' its text and tag.
    ''' </summary>
    Private Sub Evento(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strBoton As String

        strBoton = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False

        strLinea.Text = strBoton

        Linea = sender.tag
        Dim I As Integer, Imagen As String
        ' Finds the clicked line by tag and loads its selected (".png") image.
        For I = 0 To UBound(ImagenLinea)
            If Linea = strTag(I) Then
                Imagen = ImagenLinea(I)
                oBoton(I).Image = Image.FromFile((AppPath() & "\Imagen\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                Exit For
            End If
        Next
        intLeft = Inc

        Dim Conx As New clsConexiones.clsConexiones
        Dim I1 As Integer
        Dim SQLConn As New SqlClient.SqlConnection
        Conx.Conexion(SQLConn)
        Dim Dts As New DataTable
        Dts = Conx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, PRECIO3, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", SQLConn)
        SQLConn.Close()

        ReDim oBotonInv(Dts.Rows.Count)
        ReDim lblPrecios(Dts.Rows.Count)
        ReDim Catalogo(Dts.Rows.Count)

        PanelTodos.Controls.Clear()
        Indice = 0
        Pagina = 0
        For Each Dr In Dts.Rows
            Catalogo(Indice).Codigo = Dr("CODIGO")
            Catalogo(Indice).Precio1 = Dr("PRECIO1")
            Catalogo(Indice).Precio2 = Dr("PRECIO2")
            Catalogo(Indice).Precio3 = Dr("PRECIO3")
            Catalogo(Indice).Imagen = Dr("TXTLIBRE1")
            Catalogo(Indice).Descripción = Dr("DESCRIPCION")
            Catalogo(Indice).SePesa = Dr("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = Dr("BOOLLIBRE2")

            Indice += 1
        Next

        I1 = 0
        ' Pagina is 0 at this point, so the bound is 41 and at most 42 buttons are drawn, the same
        ' as in CargaVerdura.
        While I1 <= 41 * Pagina + 41 And I1 < Indice
            BotonProductos(I1)
            I1 += 1
        End While

        If I1 < Indice Then
            Pagina = 0
            UltIndice = I1
            btnSig.Enabled = True
        End If

        ' Focus goes back to the code entry so scanning can continue.
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Places one product button and its price label on a 6-wide, 7-high page of 42 slots. Cont =
    ''' index Mod 42 gives the slot on the page. Slots 0 to 5 use the top row, and slots 6, 12, … 36
    ''' start a new row 82 pixels lower at the left margin. Other slots continue from the intLeft
    ''' left by the previous call. Callers must therefore reset intLeft and call in ascending order.
    ''' For example, index 50 gives slot 8: second row, third column.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)
        Dim intWidth As Integer
        Cont = intIndice
        If Cont >= 42 Then
            Cont = Cont Mod 42
        End If

        If Cont <= 5 Then
            intTop = 0 + Inc
        ElseIf Cont = 6 Or Cont = 12 Or Cont = 18 Or Cont = 24 Or Cont = 30 Or Cont = 36 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If

        Dim Imagen As String, Ver As Boolean = False
        ' Dir returns "" for a missing file. A product without an image name, or whose file is
        ' missing, gets none.png and a grey background.
        If Catalogo(intIndice).Imagen <> "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\none.png"
                Ver = True
            End If
        Else
            Imagen = AppPath() & "\Imagen\none.png"
            Ver = True
        End If


        oBotonInv(intIndice) = New Button
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New System.Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' The Catalogo index is kept in Tag and read back with Val in EventoInv.
        oBotonInv(intIndice).Tag = intIndice
        oBotonInv(intIndice).Image = Image.FromFile(Imagen.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font() = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        If Ver Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        Else
            ' When the product has its own image and its description ends in "KG", the button gets
            ' an orange tint.
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            End If

        End If

        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' The label top is 58 pixels below the button top, so it covers the lower edge of the
        ' 64-pixel button. It shows Precio1 only.
        lblPrecios(intIndice).Location = New System.Drawing.Point(intLeft, intTop + 88 - 30)
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio1, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font() = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        lblPrecios(intIndice).Visible = True

        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))
        If oBotonInv(intIndice).Text = "SALIR" Then
            oBotonInv(intIndice).BackColor = Color.Coral
        End If

        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv
        ' Moves right by one button width plus the gap, ready for the next slot.
        intLeft = intLeft + (btnMuestra.Width + Inc)

    End Sub

    Private Sub EventoInv(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim strBoton As String

        Dim Pregunto As Boolean = False
        If Catalogo(Val(sender.tag)).SePesa Then
            Pregunto = True
        End If

        Dim Peso As Double = 0

        Dim ValorBascula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)

        ' The image handed to the price dialog falls back to the line icon IconoLinea, not to
        ' none.png.
        If Catalogo(Val(sender.tag)).Imagen <> "" Then
            strBoton = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"

            If Dir(strBoton) = "" Then
                strBoton = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            strBoton = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        ' The dialog is modal and offers the product's three prices. On Ok, the chosen quantity
        ' and price are added through Mete.
        Dim FPU As New frmPreciosUniversal
        FPU.Precio1 = Catalogo(Val(sender.tag)).Precio1
        FPU.Precio2 = Catalogo(Val(sender.tag)).Precio2
        FPU.Precio3 = Catalogo(Val(sender.tag)).Precio3
        FPU.Codigo = Catalogo(Val(sender.tag)).Codigo
        FPU.Descripcion = Catalogo(Val(sender.tag)).Descripción
        FPU.Imagen = strBoton
        FPU.ShowDialog()

        If FPU.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, FPU.ValorNuero, FPU.Precio)
        End If

        FPU = Nothing
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one item. Total is rounded after each addition, so the running sum is re-rounded every
    ''' time. For example, 12.875 rounds to 12.9, and adding 3.33 then gives 16.23, which rounds to
    ''' 16.2. txtTotal.Tag keeps the number and Text keeps the formatted value.
    ''' </summary>
    Public Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double)
        Beep()
        Total += Cant * Precio
        Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total

        ' Each item takes two rows: the description in black, then a red "quantity x price =
        ' subtotal" line.
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Black

        grid.Rows.Add()
        ' The price uses "#,##.00", which prints no leading zero below 1 (0.5 shows as ".50").
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows.Item(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = System.Drawing.Color.Red


        ' The new item goes at ContPart. After NuevaNota leaves Partidas(0) empty with ContPart 0,
        ' the first item fills that slot.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        ContPart += 1

        ' Selecting the last row makes the grid scroll to the newest item.
        Dim U As Integer = grid.Rows.Count - 1
        grid.Rows(U).Selected = True
        grid.CurrentCell = grid.Rows(U).Cells(0)

        ' Two rows per item, so half the row count is the item count.
        lblCuantos.Text = grid.Rows.Count / 2


    End Sub

    Dim Referencia As String

    ''' <summary>
    ''' Opens the payment dialog with the numeric total and stops on cancel. It then builds the
    ''' INGRESOS payment rows, saves through Grabar, prints by sale ID, advances the folio and
    ''' clears the note.
    ''' </summary>
    Private Sub btnCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCobrar.Click
        Dim FPago As New frmPago19Hnos
        FPago.Total = Val(txtTotal.Tag)
        FPago.ShowDialog()
        If FPago.Ok = False Then Exit Sub

        Dim Pago As Double = Val(txtTotal.Text)
        Dim Imprimir As Boolean
        Dim Efectivo As Double, TC As Double, Vales As Double

        Imprimir = FPago.Imprimir
        Cambio = FPago.Cambio
        Referencia = FPago.Referencia
        Efectivo = FPago.Efectivo
        TC = FPago.TC
        Vales = FPago.Vales

        lblCambio.Text = Format(Cambio, "#,##.00")
        lblPago.Text = Format(Efectivo + TC + Vales, "#,##0.00")
        lblPago.Tag = Efectivo + TC + Vales
        Me.Cursor = Cursors.WaitCursor

        Dim dtFPago As New DataTable("INGRESOS")
        dtFPago.Columns.Add("TIPO")
        dtFPago.Columns.Add("CONCEPTO")
        dtFPago.Columns.Add("REFERENCIA")
        Dim dcCantidadP As New DataColumn("CANTIDAD")
        dcCantidadP.DataType = Type.GetType("System.Double")
        dtFPago.Columns.Add(dcCantidadP)

        Dim dcImporteP As New DataColumn("IMPORTE")
        dcImporteP.DataType = Type.GetType("System.Double")
        dtFPago.Columns.Add(dcImporteP)
        dtFPago.Columns.Add("STATUS")

        Dim Monto As Double = 0, Concepto As String

        ' Adds one "I" row per payment method with a nonzero amount, in the order cash, vouchers,
        ' card.
        For Renglon As Integer = 0 To 2
            If Renglon = 0 Then
                Monto = Efectivo
                Concepto = "EFECT"
            ElseIf Renglon = 1 Then
                Monto = Vales
                Concepto = "VALES"
            ElseIf Renglon = 2 Then
                Monto = TC
                Concepto = "TC"
            End If

            If Monto = 0 Then Continue For

            Dim dr As DataRow = dtFPago.NewRow()
            dr.Item("TIPO") = "I"
            dr.Item("REFERENCIA") = txtFolio.Texto
            dr.Item("CONCEPTO") = Concepto
            dr.Item("CANTIDAD") = Monto
            dr.Item("IMPORTE") = Monto
            dr.Item("STATUS") = "A"
            dtFPago.Rows.Add(dr)
        Next

        ' Change is written as a negative cash row. For example, on a total of 85 paid with 100
        ' cash, the rows are EFECT 100 and EFECT -15, which nets 85 in cash.
        If Cambio > 0 Then

            Dim dr As DataRow = dtFPago.NewRow()
            dr.Item("TIPO") = "I"
            dr.Item("REFERENCIA") = txtFolio.Texto
            dr.Item("CONCEPTO") = "EFECT"
            dr.Item("CANTIDAD") = -Cambio
            dr.Item("IMPORTE") = -Cambio
            dr.Item("STATUS") = "A"
            dtFPago.Rows.Add(dr)

        End If

        ' Grabar returns the new sale ID, or 0 when it stops early.
        If Grabar(dtFPago, FPago.Credito, FPago.Envio, FPago.Direccion) = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        With New clsTermica80.clsTermica
            .Imprime(ID, False, False)
        End With

        ' GrabaFolio reads the folio still on screen, so it must run before DameFolio loads the
        ' next one.
        GrabaFolio()
        NuevaNota()
        DameFolio()
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()


        ' NuevaNota leaves Total and txtTotal.Tag alone, so they are reset here.
        Total = 0
        txtTotal.Tag = 0
        txtTotal.Text = "0.00"

        Referencia = ""
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears the grid and the item list. ReDim Partidas(0) leaves one empty slot, which Grabar's
    ''' item loop skips because its quantity is zero.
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
    ''' The folio is kept in Folios.fol under DATOS / FOLIO and defaults to "1".
    ''' </summary>
    Private Sub DameFolio()
        Dim Archivo = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(Archivo, "DATOS", "FOLIO", "1")
    End Sub

    Private Sub GrabaFolio()
        Dim Archivo = AppPath() & "\Folios.fol"
        ' Stores the next folio. For example, "17" becomes "18".
        EscribirDatosIni(Archivo, "DATOS", "FOLIO", CStr(Val(txtFolio.Texto) + 1))
    End Sub

    Private Sub Imprimir()
        Dim Tic As clsTicketPos
        Dim Ruta As String
        Try
            Ruta = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Ruta) = 0 Then

                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If

            If Not System.IO.File.Exists(Ruta) Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Ruta, "", True, False, True)
                Exit Sub
            End If

            Tic = New clsTicketPos
            Tic.Reimpresion = False
            Tic.IDVenta = ID
            Tic.Pago = Val(lblPago.Tag)
            Tic.Cambio = Cambio
            Tic.Ruta = Ruta

            Tic.Imprime(TIPOCAJA)
            Tic = Nothing

        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the sale in one transaction. The steps are: optional stock outflow, header row
    ''' (CC.Cabeza layout), item rows (CC.Partidas layout), payment rows and delivery address. The
    ''' function returns the new CABEZAS ID.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, ByVal Credito As Boolean, ByVal Pedido As Boolean, ByVal Direccion As String) As Long
        Grabar = 0
        Dim Descontado As Double = 0
        Dim I As Integer = 0
        Dim Cantidad As Double, Observaciones As String, Codigo As String, CodigoAlterno As String

        Dim CLibreria As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection
        If CLibreria.Conexion(SQLConn) = False Then Exit Function

        Dim SQLTrans As SqlClient.SqlTransaction = SQLConn.BeginTransaction("COMPRA")

        Dim TotalAntes As Double = 0

        Dim Session As String = ""



        ' Stock moves are written only when GloCadaVenta is set. TotalAntes is summed only in this
        ' branch, so otherwise TOTALANTESDESC is stored as 0.
        If GloCadaVenta Then
            Dim M As New clsMinv.clsMinv
            M.Inicializa(False, True)
            M.CostoPromedio = False
            M.UltimoCosto = False

            Dim Cod As String, CodAlterno As String, Precio As Double, Prod As String

            For A As Integer = 0 To UBound(Partidas)

                Cod = Partidas(A).Codigo : CodAlterno = Cod : Precio = Partidas(A).Precio : Cantidad = Partidas(A).Cantidad
                TotalAntes += Partidas(A).Precio * Cantidad

                M.AddPartida("V", Cod, Cantidad, 0, Precio, DameFechaPOS, "MOSTR", "", txtUsuario.Texto, "", NotaActual, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "I", 0)
            Next

            M.SalidaAtomica(DameFechaPOS, CLng(txtFolio.Texto), SQLConn, SQLTrans, False, False, True)

        End If

        Dim CC As New clsCrearTablas.clsCrearTablas

        Dim dt As DataTable = CC.Cabeza()
        Dim Renglon As DataRow = dt.NewRow()
        Renglon("TIPO") = NotaActual
        Renglon("FECHA") = DameFechaPOS()
        Renglon("FOLIO") = txtFolio.Texto
        Renglon("HORA") = TimeOfDay
        Renglon("USUARIO") = txtUsuario.Texto
        Renglon("CAJA") = GlobalCaja

        ' Credit wins over an order when both are set. Credit and order sales store no payment or
        ' change. A counter sale stores the paid amount from lblPago.Tag and the change.
        If Credito Then
            Renglon("CLIENTE") = ClienteCredito
            Renglon("PAGO") = 0
            Renglon("CAMBIO") = 0
            Renglon("FORMA_PAGO") = "CRED"
        ElseIf Pedido Then
            Renglon("CLIENTE") = "PEDIDO"
            Renglon("PAGO") = 0
            Renglon("CAMBIO") = 0
            Renglon("FORMA_PAGO") = "PED"

        Else
            Renglon("CLIENTE") = "MOSTR"
            Renglon("PAGO") = Val(lblPago.Tag)
            Renglon("CAMBIO") = Cambio
            Renglon("FORMA_PAGO") = "CONT"
        End If

        Renglon("STATUS") = "A"

        Renglon("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        ' The subtotal and total fields take txtTotal.Text as displayed on screen.
        Renglon("SUBTOTAL_ANTES_DESC") = txtTotal.Text
        Renglon("DESCUENTO_PORC") = 0
        Renglon("DESCUENTO_MONTO") = 0
        Renglon("SUBTOTAL_DESP_DESC") = txtTotal.Text
        Renglon("IVA") = 0
        Renglon("IEPS") = 0
        Renglon("TOTAL") = txtTotal.Text
        Renglon("TOTALANTESDESC") = TotalAntes
        Renglon("TOTALPRECIO1") = txtTotal.Text
        Renglon("OBSERVACIONES") = ""

        dt.Rows.Add(Renglon)
        Dim dtPartidas As DataTable = New DataTable()
        dtPartidas = CC.Partidas(False, False)

        Dim Total As Double = 0


        For I = 0 To UBound(Partidas)

            Cantidad = Partidas(I).Cantidad
            Observaciones = Partidas(I).Descripcion
            Codigo = Partidas(I).Codigo
            CodigoAlterno = Codigo
            ' An item with zero quantity or an empty description is skipped, so the blank slot left
            ' by NuevaNota is never written.
            If Cantidad = 0 Or Observaciones = "" Then Continue For
            Dim dr As DataRow = dtPartidas.NewRow()
            dr.Item("TIPO_PROCTO") = "I"
            ' NUM_PARTIDA is the 1-based position in Partidas, so numbers keep their gaps when
            ' slots are skipped.
            dr.Item("NUM_PARTIDA") = I + 1
            dr.Item("CODIGO") = CodigoAlterno
            dr.Item("PRECIO_LISTA") = Partidas(I).Precio
            dr.Item("PRECIO_SIVA") = Partidas(I).Precio
            dr.Item("CANTIDAD") = Cantidad
            dr.Item("SUBTOTAL_ANTES_DESC") = Partidas(I).Precio * Cantidad

            dr.Item("DESCUENTO_UNI") = 0
            dr.Item("IVA_PORC") = 0
            dr.Item("IEPS_PORC") = 0
            dr.Item("DESCUENTO_PORC") = 0
            ' Every item is stored with unit KG.
            dr.Item("UMEDIDA") = "KG"
            dr.Item("PRECIO_CON_DESC") = Partidas(I).Precio
            dr.Item("DESCUENTO") = 0
            dr.Item("SUBTOTAL_DESP_DESC") = Partidas(I).Precio * Cantidad
            dr.Item("IVA") = 0
            dr.Item("IEPS") = 0
            dr.Item("TOTAL") = Partidas(I).Precio * Cantidad
            dr.Item("PRECIO1") = Partidas(I).Precio

            ' The cost is read on the same connection and transaction as the writes.
            Dim Costo As Double = CLibreria.DameCosto(Codigo, SQLConn, SQLTrans, 0)
            dr.Item("COSTO") = Costo
            dr.Item("PRECIO_POLITICA") = Partidas(I).Precio

            dtPartidas.Rows.Add(dr)
            Total += Partidas(I).Precio * Cantidad

        Next

        ' TOTALPRECIO1 is first filled from txtTotal.Text above. This overwrites it with the local
        ' Total of the saved items at their price, not the form-level running total.
        dt(0).Item("TOTALPRECIO1") = Total

        Dim Nota As New clsNotas
        Dim ID1 As Long = ID

        ' The new header ID replaces ID, which printing then uses.
        ID = Nota.GrabaDoctoAtomico(dt, dtPartidas, SQLConn, SQLTrans, False, False)

        ' Payment rows are not written for orders.
        If Pedido = False Then Nota.GrabaIngresoAtomico(dtFPago, DameFechaPOS, SQLConn, SQLTrans, ID, False)

        If Direccion <> "" Then
            ' Single quotes in the address are doubled before it goes into the SQL text.
            CLibreria.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, SQLConn, SQLTrans)
        End If

        Nota = Nothing

        ' The stock moves, header, items, payments and address all become permanent together here.
        SQLTrans.Commit()

        SQLConn.Close()
        Grabar = 1

        ' The earlier value of 1 is replaced by the ID. btnCobrar treats 0 as a stop, which the
        ' early exit on a failed connection returns.
        Grabar = ID

    End Function

    Private Sub txtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs when the code entry fires Avanza. The code is matched first against CODIGO or CODIGO2,
    ''' then against ALTERNOS.CODALTERNO. A hit opens the quantity dialog with two prices, and on Ok
    ''' the item is added.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        Dim Conx As New clsConexiones.clsConexiones, DR As DataRow, Encontro As Boolean = False
        If txtCodigo.Texto = "" Then Exit Sub
        Dim SQLConn As New SqlClient.SqlConnection, DTS As New DataTable
        Conx.Conexion(SQLConn)

        Dim CodigoSQL As String = Replace(txtCodigo.Texto, "'", "''")
        DTS = Conx.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2 FROM INVENTARIO WHERE CODIGO='" & CodigoSQL & "' OR CODIGO2='" & CodigoSQL & "'", SQLConn)
        SQLConn.Close()
        If DTS.Rows.Count > 0 Then
            Dim F As New frmCantTouch
            F.Descripcion = DTS(0)("DESCRIPCION")
            F.P1 = DTS(0)("PRECIO1")
            F.P2 = DTS(0)("PRECIO2")

            F.ShowDialog()
            If F.Ok Then
                ' Stores the matched CODIGO, also when the code typed or scanned was its CODIGO2.
                Mete(DTS(0)("CODIGO"), DTS(0)("DESCRIPCION"), F.Cantidad, F.Precio)
            End If

        Else

            DTS = Conx.LeerSQL("SELECT INVENTARIO.CODIGO, INVENTARIO.DESCRIPCION, INVENTARIO.PRECIO1, INVENTARIO.PRECIO2 FROM ALTERNOS INNER JOIN INVENTARIO ON INVENTARIO.CODIGO=ALTERNOS.CODIGO WHERE ALTERNOS.CODALTERNO='" & CodigoSQL & "'", SQLConn)
            If DTS.Rows.Count > 0 Then
                Dim F As New frmCantTouch
                F.Descripcion = DTS(0)("DESCRIPCION")
                F.P1 = DTS(0)("PRECIO1")
                F.P2 = DTS(0)("PRECIO2")

                F.ShowDialog()
                If F.Ok Then
                    Mete(DTS(0)("CODIGO"), DTS(0)("DESCRIPCION"), F.Cantidad, F.Precio)
                End If
            Else
                ' Each miss opens a new non-modal message form.
                FMensajeRetiro = New frmMensaje
                FMensajeRetiro.Mensaje = "No se encontro el código"
                FMensajeRetiro.Show()
            End If

        End If

        ' The entry is cleared and focused again for the next scan.
        txtCodigo.Texto = ""

        txtCodigo.Enfoca()

    End Sub

    Private Sub txtCodigo_Load(sender As Object, e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub frmPOSTouch_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        txtCodigo.Enfoca()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' The timer fires once: it switches itself off and returns focus to the code entry.
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub


    ''' <summary>
    ''' Opens the Y cut only with CorteY access and no sale in progress. A nonzero txtTotal.Tag
    ''' counts as a sale in progress.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorte.Click

        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub

        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If


        Dim f1 = New frmCorteY2020
        f1.ShowDialog()
        txtCodigo.Enfoca()

    End Sub

    Private Sub txtTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Asks before closing. Closing runs FormClosing, which marks the POS closed.
        If MsgBox("¿Deseas cerrar el punto de venta?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Me.Close()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub




    Private Sub lista_Click1(sender As Object, e As System.EventArgs)
        Dim N As Integer = 0

        If N = -1 Then Exit Sub

        If N Mod 2 = 1 Then N = N - 1
        Dim O As Integer = N
        N = N \ 2

        Dim F As New frmEditar
        F.Descripcion = Partidas(N).Descripcion
        F.Cantidad = Partidas(N).Cantidad

        F.ShowDialog()

        If F.Ok = True Then

            Total -= Partidas(N).Cantidad * Partidas(N).Precio

            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total

            ContPart -= 1

            For I = N To ContPart - 1
                Partidas(I) = Partidas(I + 1)
            Next

        End If


        txtCodigo.Enfoca()

    End Sub

    Private Sub lista_SelectedIndexChanged_1(sender As Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Maps the clicked row to its item: row 5 becomes O = 4 (the item's first row) and item 4 \ 2
    ''' = 2. If frmEditar returns Ok, that item is removed: its amount is taken from Total, later
    ''' items shift down, the array shrinks, and both grid rows are dropped.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick


        If grid.CurrentRow.Index < 0 Then Exit Sub

        Dim N As Integer = grid.CurrentRow.Index

        If N = -1 Then Exit Sub
        If N Mod 2 = 1 Then N = N - 1
        Dim O As Integer = N
        N = N \ 2

        Dim F As New frmEditar
        F.Descripcion = Partidas(N).Descripcion
        F.Cantidad = Partidas(N).Cantidad

        F.ShowDialog()

        If F.Ok = True Then

            ' The subtracted amount is not re-rounded the way Mete rounds.
            Total -= Partidas(N).Cantidad * Partidas(N).Precio

            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total

            ContPart -= 1

            For I = N To ContPart - 1
                Partidas(I) = Partidas(I + 1)
            Next
            ' Removing the last item leaves the same single empty slot that NuevaNota leaves.
            If ContPart > 0 Then
                ReDim Preserve Partidas(ContPart - 1)
            Else
                ReDim Partidas(0)
            End If
            ' After the first RemoveAt, the item's second row moves up into index O, so the same
            ' index is removed twice.
            grid.Rows.RemoveAt(O)
            grid.Rows.RemoveAt(O)
            lblCuantos.Text = grid.Rows.Count / 2
        End If


        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Draws the previous page's 42 slots with no Indice bound. Earlier pages are always full,
    ''' because a later page existed.
    ''' </summary>
    Private Sub btnAnt_Click(sender As System.Object, e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1
        Dim I As Integer = 42 * Pagina

        intLeft = Inc
        PanelTodos.Controls.Clear()
        While I <= 42 * Pagina + 41
            BotonProductos(I)
            I += 1
        End While

        If Pagina = 0 Then btnAnt.Enabled = False
        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws the next page up to 42 products or the end of Catalogo, and enables Next only if
    ''' products remain. For example, 100 products on page 2 draws 84 to 99 and disables Next.
    ''' </summary>
    Private Sub btnSig_Click(sender As System.Object, e As System.EventArgs) Handles btnSig.Click
        Pagina += 1
        intLeft = Inc
        PanelTodos.Controls.Clear()
        Dim I As Integer = 42 * Pagina
        While I <= 42 * Pagina + 41 And I < Indice
            BotonProductos(I)
            I += 1
        End While

        If I < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If
        btnAnt.Enabled = True
    End Sub

    ''' <summary>
    ''' Right-aligned text is drawn into an 80-pixel-wide box starting at X, so it ends at X + 80.
    ''' For example, X = 450 puts the right edge at 530. Any other alignment draws from the point X,
    ''' Y.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer,
                             ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional Tamaño As Integer = 12)

        Dim Fuente As Font = New System.Drawing.Font("Arial", Tamaño)

        Dim formato As StringFormat = New StringFormat(StringFormatFlags.NoClip)


        If Alineación = sAlineacion.Derecha Then
            formato.Alignment = StringAlignment.Far
            formato.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, Fuente.Height), formato)
        Else
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If


        Fuente.Dispose() : formato.Dispose()
    End Sub

    ''' <summary>
    ''' Prints the sale held in ID. Each page re-reads the items with PARTIDAS ID above IDDetalle
    ''' and prints up to 22 lines, 20 pixels apart from y = 270. IDDetalle must be below the sale's
    ''' first item ID when a print job starts.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage

        Dim Fuente As Font = New System.Drawing.Font("Arial", 12)
        Dim bottom As Double = e.MarginBounds.Top
        Dim Total As Double = 0
        Dim topValue As Double = 12
        Dim Tamaño As Integer = 50
        topValue = 150
        Dim Fecha As Date

        Dim Conx As New clsConexiones.clsConexiones, DTS As New DataTable
        Dim SQLConn As New SqlClient.SqlConnection
        Conx.Conexion(SQLConn)

        Dim Cadena As String = "SELECT  * FROM   CABEZAS WHERE ID=" & ID

        Dim V As String

        DTS = Conx.LeerSQL(Cadena, SQLConn)

        Total = DTS(0)("TOTAL")

        Dim DTS1 As New DataTable

        Cadena = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"

        DTS1 = Conx.LeerSQL(Cadena, SQLConn)

        SQLConn.Close()

        Dim AnchoCod As Integer = 25



        Dim barcode As Bitmap = clsCodigo.Codigo128(ID, False, AnchoCod)

        ImprimeTexto(Format(DTS(0)("FECHA"), "dd/MMM/yy"), 400, 55, sAlineacion.Izquierda, e)
        ImprimeTexto(DTS(0)("OBSERVACIONES"), 250, 180, sAlineacion.Izquierda, e)

        Dim Valor As Double, Precio As Double, Subtotal As Double, Descripcion As String
        Dim Cont As Integer = 0
        topValue = 270
        For Each dr As DataRow In DTS1.Rows
            ' IDDetalle advances with each printed line, so the next page's query starts after it.
            IDDetalle = CInt(dr("ID"))
            Valor = dr("CANTIDAD")
            Descripcion = Trim(dr("DESCRIPCION"))
            Precio = dr("PRECIO_LISTA")
            Subtotal = dr("TOTAL")

            ImprimeTexto(Format(Valor, "#,##0.00"), 130, CInt(topValue), sAlineacion.Derecha, e)
            ImprimeTexto(Descripcion, 230, CInt(topValue), sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, CInt(topValue), sAlineacion.Derecha, e)
            ImprimeTexto(Format(Subtotal, "#,##0.00"), 550, CInt(topValue), sAlineacion.Derecha, e)

            topValue = topValue + 20
            Cont = Cont + 1
            ' After 22 lines the page ends and printing continues on a new page. With 30 items,
            ' page 1 prints 22 and page 2 prints 8 plus the total.
            If Cont = 22 Then
                Cont = 0
                e.HasMorePages = True
                Return
            End If
        Next

        ' The total is printed only on the last page, because earlier pages return before this
        ' line.
        ImprimeTexto(Format(Total, "#,##0.00"), 530, 750, sAlineacion.Derecha, e)


    End Sub

    Private Sub btnCredito_Click(sender As System.Object, e As System.EventArgs) Handles btnCredito.Click
        Dim fcreditos As New frmCreditos
        fcreditos.Show()

    End Sub

    Private Sub btnPedidos_Click(sender As System.Object, e As System.EventArgs) Handles btnPedidos.Click
        f19.Show()
        f19.Llenado()
        f19.BringToFront()

    End Sub

    Private Sub btnConsulta_Click(sender As System.Object, e As System.EventArgs) Handles btnConsulta.Click
        ' The order query form opens only when access check 655 passes.
        If Acceso.Acceso(655, False, "") Then
            Dim fpedidos As New frmConsultasPedidos2
            fpedidos.Show()
        End If
    End Sub


    Private Sub btnRecepcion_Click(sender As System.Object, e As System.EventArgs) Handles btnRecepcion.Click
        Dim f1 As New frmRapida
        f1.Show()
    End Sub


    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Dim fpedidos As New frmIngresosEgresos
        fpedidos.ShowDialog()

    End Sub
End Class

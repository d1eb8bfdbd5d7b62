' Runs a touch-screen sales counter. Line buttons across the top filter the INVENTARIO products,
' which appear as pages of 42 buttons; each picked or scanned product becomes one entry in
' Partidas plus two rows in the grid, while Total accumulates. Charging or registering an order
' hands a one-row payments table to Grabar, which writes stock movements, header, items, payment
' and credit balance in one transaction and returns the new ID. Printing must follow Grabar,
' because PrintPage reads the sale back from the database by that ID; afterwards the folio file is
' advanced and NuevaNota empties the ticket. Form fields such as Partidas, ContPart, Total, ID,
' Pagina and Indice are shared state that each step reads and rewrites.
Imports clsTermica80.clsTermica
Imports System.Drawing.Printing
Imports System.IO

Public Class frmSysalor2
    ''' <summary>
    ''' Captions and tags of the line buttons, filled in Load from LINEAS with the same index as
    ''' oBoton and ImagenLinea; a tag holds the LINEA key that Evento queries.
    ''' </summary>
    Private strCaption() As String
    Private strTag() As String
    ''' <summary>
    ''' Scratch slot number: BotonDinamico sets it to the line index, and BotonProductos sets it to
    ''' the 1..42 position on the page.
    ''' </summary>
    Private Cont As Integer = 0
    ''' <summary>
    ''' Running position of the next dynamically placed control. BotonDinamico and BotonProductos
    ''' both advance intLeft, and CargaVerdura, Evento and the paging buttons reset it to Inc before
    ''' drawing a page.
    ''' </summary>
    Private intTop As Integer = 0
    Private intLeft As Integer = 0
    Private txtLinea As String
    Private Linea, Marca As String
    ''' <summary>
    ''' Tendered amount and change from the payment dialog; Imprimir also passes Cambio to the
    ''' ticket.
    ''' </summary>
    Public Pago, Cambio As Double
    ''' <summary>
    ''' Document type of the sale: it goes into CABEZAS.TIPO, prefixes the "type-folio" REFERENCIA,
    ''' and is the key looked up under TICKET in Ticket.ini.
    ''' </summary>
    Private NotaActual As String = "PUBLICO"
    Private FMensajeRetiro As New frmMensaje
    ''' <summary>
    ''' Zero-based page of the current line's products; page p shows catalog indexes 42p+1 through
    ''' 42p+42.
    ''' </summary>
    Private Pagina As Integer = 0
    ''' <summary>
    ''' PrintPage prints only PARTIDAS rows whose ID is greater than this value.
    ''' </summary>
    Private IDDetalle As Integer
    ''' <summary>
    ''' When APP is set and IDPedidoAPP is positive, a successful order in btnPedido marks that
    ''' PEDIDOS row with STATUS 'P'.
    ''' </summary>
    Private APP As Boolean
    Private IDPedidoAPP As Long
    ''' <summary>
    ''' When True, the sale being saved replaces an existing one: Grabar first deletes the CABEZAS
    ''' and PARTIDAS rows of the current ID.
    ''' </summary>
    Private AbiertaCargada As Boolean = False
    ''' <summary>
    ''' Alignment for ImprimeTexto. Only Derecha changes how text is drawn; Izquierda and Centro
    ''' both draw from the given point.
    ''' </summary>
    Private Enum sAlineacion As Integer
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum
    ''' <summary>
    ''' Order notes and address captured by btnPedido. Grabar writes each to the header when it is
    ''' non-empty and clears both after committing.
    ''' </summary>
    Public Observaciones As String = ""
    Public Direccion As String = ""
    ''' <summary>
    ''' Together with HayCredito and CreditoCxC, selects the credit branch in Grabar that bills
    ''' ClienteCredito and raises that customer's SALDO by MontoCredito.
    ''' </summary>
    Private VentaCredito As Boolean = False
    Private IDP As Long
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
    Private CreditoCxC As Boolean = False
    ''' <summary>
    ''' Payment form written to FORMA_PAGO; Grabar sets it on each save to TipoNota, "CRED" or
    ''' "CONT".
    ''' </summary>
    Private Fpago As String
    ''' <summary>
    ''' Items of the open ticket. Slot k matches grid rows 2k (description) and 2k+1 (amount), and
    ''' ContPart counts the slots in use.
    ''' </summary>
    Private Partidas() As sPartidas
    ''' <summary>
    ''' Mete fills only Codigo, Descripcion, Precio and Cantidad, and those four are what Grabar and
    ''' the grid editor read.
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
    ''' Products of the selected line, indexed from 1. Slot 0 stays empty, so the array has one more
    ''' slot than rows read, and Indice ends one past the last product.
    ''' </summary>
    Private Catalogo() As sCatalogo
    ''' <summary>
    ''' oBoton holds the line buttons in panelTop. oBotonInv holds the product buttons, indexed like
    ''' Catalogo so that a button's Tag finds its product.
    ''' </summary>
    Private oBoton() As Button, oBotonInv() As Button
    Private lblPrecios() As Label
    ''' <summary>
    ''' Image base name of each line: base &amp; "bn.png" is the idle picture and base &amp; ".png"
    ''' the picture for the selected line.
    ''' </summary>
    Private ImagenLinea() As String
    Private ContProv As Integer
    Private ID As Long
    ''' <summary>
    ''' Fallback image base name for the price dialog when a product has no picture of its own;
    ''' CargaVerdura sets it.
    ''' </summary>
    Private IconoLinea As String
    ''' <summary>
    ''' Pixel margin and gap used to lay out the product grid.
    ''' </summary>
    Private Inc As Integer = 6
    ''' <summary>
    ''' Running ticket total; Mete rounds it to one decimal after each addition.
    ''' </summary>
    Private Total As Double
    Private PP() As String
    Private ContPart As Integer
    Private UltIndice As Integer
    ''' <summary>
    ''' One past the last filled Catalogo slot, so the line has Indice - 1 products; paging stops
    ''' before it.
    ''' </summary>
    Private Indice As Integer = 0
    ''' <summary>
    ''' Item rows already printed on earlier pages of the current PrintSysalor job. PrintPage skips
    ''' them and resets this to 0 after the last page.
    ''' </summary>
    Private RenglonesImpresos As Integer = 0

    ''' <summary>
    ''' Adds one item to the ticket. It updates the running total, appends a black description row
    ''' and a red "qty x price = amount" row to the grid, stores the item in the next Partidas slot
    ''' and selects the new last row. Rounding is applied to the sum after each addition: adding 2 x
    ''' 3.27 to an empty ticket gives 6.54, which is shown and kept as 6.50.
    ''' </summary>
    Sub Mete(ByVal Codigo As String, ByVal Descripcion As String, ByVal Cant As Double, ByVal Precio As Double)
        Beep()
        Total += Cant * Precio : Total = Math.Round(Total, 1)
        txtTotal.Text = Format(Total, "#,##0.00")
        txtTotal.Tag = Total


        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Descripcion
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Drawing.Color.Black
        grid.Rows.Add()
        grid.Item(0, grid.Rows.Count - 1).Value = Cant & " x " & Format(Precio, "#,##.00") & " = " & Format(Cant * Precio, "#,##0.00")
        grid.Rows(grid.Rows.Count - 1).DefaultCellStyle.ForeColor = Drawing.Color.Red

        ' Grows the array so that ContPart is a valid slot; it also drops any blanked slot left
        ' behind by a removal in the grid editor.
        ReDim Preserve Partidas(ContPart)
        Partidas(ContPart).Codigo = Codigo
        Partidas(ContPart).Descripcion = Descripcion
        Partidas(ContPart).Cantidad = Cant
        Partidas(ContPart).Precio = Precio
        ContPart += 1
        Dim intRow As Integer = grid.Rows.Count - 1
        grid.Rows(intRow).Selected = True
        grid.CurrentCell = grid.Rows(intRow).Cells(0)

        ' Each item takes two grid rows, so half the row count is the number of items.
        lblCuantos.Text = grid.Rows.Count / 2

    End Sub

    ''' <summary>
    ''' Records in Conf.ini that the POS is no longer open.
    ''' </summary>
    Private Sub frmPOSTouch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
    End Sub

    ''' <summary>
    ''' Applies permissions to buttons, sets up the single-column grid, builds one top button per
    ''' LINEAS row in ORDEN order, then shows the first line's products and the current folio. At
    ''' least one line must exist, because the first row supplies the line loaded on opening.
    ''' </summary>
    Private Sub frmTouch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnAltaInventario.Enabled = Acceso.Acceso(481, False, "")
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY, False, "")
        btnRecepcion.Enabled = Acceso.Acceso(668, False, "")
        ' Grabar writes this date to the header FECHA.
        txtFecha.Fecha = DameFechaPOS()
        ' The counter customer, as the stock movement of the sale names it; the order sheet prints its name.
        txtCliente.Texto = "MOSTR"
        ' Rows are selected whole and edited only from code; items change through the editor
        ' dialog opened on a click.
        With grid
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .Columns.Add("VENTA", "VENTA")
            .Columns(0).Width = 200
            .RowHeadersVisible = False
            .DefaultCellStyle.Font = New Font("Arial", 12)
        End With

        txtUsuario.Texto = GlobalUsuario
        Dim oTabla As New DataTable
        Dim obj As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        obj.Conexion(cn)
        oTabla = obj.LeerSQL("SELECT * FROM LINEAS ORDER BY ORDEN", cn)
        cn.Close()

        Dim Linea As String
        Dim I As Integer = oTabla.Rows.Count
        ' Sized two above the row count, but only indexes 0 to count-1 get filled.
        ReDim strCaption(I + 1)
        ReDim strTag(I + 1)

        ReDim oBoton(I + 1)

        Dim Imagen As String
        Linea = oTabla(0).Item("LINEA")
        Imagen = oTabla(0).Item("IMAGEN")
        Dim d As Integer = 0
        For Each oRow As DataRow In oTabla.Rows
            ReDim Preserve ImagenLinea(d)
            ImagenLinea(d) = oRow("IMAGEN")
            strCaption(d) = oRow("DESCRIPCION")
            strTag(d) = oRow("LINEA")
            BotonDinamico(d)
            d += 1
        Next

        CargaVerdura(Linea, Imagen)
        DameFolio()
    End Sub

    ''' <summary>
    ''' Creates line button intIndice, 82 pixels wide, at intLeft and moves intLeft right by 82, so
    ''' buttons created in sequence from intLeft 0 sit at 0, 82, 164 and so on. The tag "SALIR" gets
    ''' the exit picture; other lines get their idle "bn" picture when the file exists. A click on
    ''' any of them goes to Evento.
    ''' </summary>
    Private Sub BotonDinamico(ByVal intIndice As Integer)
        Cont = intIndice
        Dim intWidth As Integer = 82
        intTop = 2
        oBoton(intIndice) = New Button
        oBoton(intIndice).Width = intWidth
        oBoton(intIndice).Height = btnMuestra.Height - 2
        oBoton(intIndice).Location = New System.Drawing.Point(intLeft, intTop)
        oBoton(intIndice).Tag = strTag(intIndice)
        oBoton(intIndice).Text = strCaption(intIndice)
        If strTag(intIndice) = "SALIR" Then
            ' Paths are built with backslashes and converted to the platform's separator before
            ' loading.
            oBoton(intIndice).Image = Drawing.Image.FromFile((AppPath() & "\salir.png").Replace("\", IO.Path.DirectorySeparatorChar))
        Else
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png") Then
                oBoton(intIndice).Image = System.Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(intIndice) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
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
    ''' Restores the idle "bn" picture on every line button whose file exists, disposing the old
    ''' image first so that replaced pictures are released.
    ''' </summary>
    Private Sub TodosBN()
        For i As Integer = 0 To UBound(ImagenLinea)
            If File.Exists(AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png") Then
                If oBoton(i).Image IsNot Nothing Then oBoton(i).Image.Dispose()
                oBoton(i).Image = System.Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & ImagenLinea(i) & "bn.png").Replace("\", IO.Path.DirectorySeparatorChar))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the first line on opening. It gives button 0 its selected picture, empties the grid,
    ''' reads that line's products into Catalogo starting at slot 1 and draws the first page of up
    ''' to 42 buttons.
    ''' </summary>
    Private Sub CargaVerdura(ByVal Linea As String, ByVal Imagen As String)
        IconoLinea = "1a"

        If File.Exists(AppPath() & "\Imagen\Lineas\" & Imagen & ".png") Then
            oBoton(0).Image = System.Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & Imagen & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
        End If
        grid.Rows.Clear()
        intLeft = Inc

        Dim oTabla As New DataTable
        Dim obj As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        obj.Conexion(cn)
        oTabla = New DataTable
        ' Single quotes in the line key are doubled so the value stays inside the SQL literal.
        oTabla = obj.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", cn)
        cn.Close()

        ReDim oBotonInv(oTabla.Rows.Count)
        ReDim lblPrecios(oTabla.Rows.Count)
        ReDim Catalogo(oTabla.Rows.Count)

        Indice = 1
        ' This method clears the panel with Controls.Clear, while Evento and the paging buttons
        ' use LiberaPanel.
        PanelTodos.Controls.Clear()
        For Each oRow As Object In oTabla.Rows
            Catalogo(Indice).Codigo = oRow("CODIGO")
            Catalogo(Indice).Precio1 = oRow("PRECIO1")
            Catalogo(Indice).Precio2 = oRow("PRECIO2")
            Catalogo(Indice).Precio3 = oRow("PRECIO3")
            Catalogo(Indice).Precio4 = oRow("PRECIO4")
            Catalogo(Indice).Precio5 = oRow("PRECIO5")
            Catalogo(Indice).Imagen = oRow("TXTLIBRE1")
            Catalogo(Indice).Descripción = oRow("DESCRIPCION")
            Catalogo(Indice).SePesa = oRow("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = oRow("BOOLLIBRE2")
            Indice += 1
        Next

        Dim k As Integer
        ' After this loop k is 43, so the test below holds only when the line has 43 or more
        ' products. With 50 products Indice is 51, btnSig is enabled and UltIndice becomes 43.
        For k = 1 To 42

            If k < Indice Then BotonProductos(k)

        Next

        If k < Indice Then
            Pagina = 0
            UltIndice = k
            btnSig.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Handles a click on a line button. It resets all line pictures, marks the clicked line with
    ''' its selected picture, disables the paging buttons, reloads Catalogo for that line and draws
    ''' page 0. The line key comes from the button's Tag and the caption shown in strLinea from its
    ''' Text.
    ''' </summary>
    Private Sub Evento(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Opcion As String
        Opcion = sender.text
        TodosBN()
        btnAnt.Enabled = False
        btnSig.Enabled = False

        strLinea.Text = Opcion
        Linea = sender.tag
        Dim Icono As String
        For i As Integer = 0 To UBound(ImagenLinea)

            ' Only the first line whose tag matches gets the selected picture; the loop stops
            ' there.
            If Linea = strTag(i) Then
                Icono = ImagenLinea(i)
                If File.Exists(AppPath() & "\Imagen\Lineas\" & Icono & ".png") Then
                    oBoton(i).Image = System.Drawing.Image.FromFile((AppPath() & "\Imagen\Lineas\" & Icono & ".png").Replace("\", IO.Path.DirectorySeparatorChar))
                End If
                Exit For
            End If
        Next

        intLeft = Inc

        Dim oTabla As New DataTable
        Dim obj As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        obj.Conexion(cn)
        oTabla = New DataTable
        oTabla = obj.LeerSQL("SELECT CODIGO, DESCRIPCION, PRECIO1,  PRECIO2, PRECIO3, PRECIO4, PRECIO5, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE LINEA='" & Replace(Linea, "'", "''") & "' ORDER BY DESCRIPCION", cn)
        cn.Close()
        ReDim oBotonInv(oTabla.Rows.Count)
        ReDim lblPrecios(oTabla.Rows.Count)
        ReDim Catalogo(oTabla.Rows.Count)
        LiberaPanel(PanelTodos)

        Indice = 1
        Pagina = 0
        For Each oRow As Object In oTabla.Rows

            Catalogo(Indice).Codigo = oRow("CODIGO")
            Catalogo(Indice).Precio1 = oRow("PRECIO1")
            Catalogo(Indice).Precio2 = oRow("PRECIO2")
            Catalogo(Indice).Precio3 = oRow("PRECIO3")
            Catalogo(Indice).Precio4 = oRow("PRECIO4")
            Catalogo(Indice).Precio5 = oRow("PRECIO5")
            Catalogo(Indice).Imagen = oRow("TXTLIBRE1")
            Catalogo(Indice).Descripción = oRow("DESCRIPCION")
            Catalogo(Indice).SePesa = oRow("BOOLLIBRE1")
            Catalogo(Indice).Preguntar = oRow("BOOLLIBRE2")
            Indice += 1

        Next


        Dim k As Integer
        ' Pagina was just set to 0, so this covers indexes 1 to 42, and k ends at 43 exactly as in
        ' CargaVerdura.
        For k = 1 To 42 * Pagina + 42
            If k < Indice Then BotonProductos(k)
        Next

        If k < Indice Then
            Pagina = 0
            UltIndice = k
            btnSig.Enabled = True
        End If

        ' Returns keyboard focus to the code box so a scanner can keep reading.
        txtCodigo.Enfoca()


    End Sub

    ''' <summary>
    ''' Draws product button intIndice and its price label at the next free spot of a page of 6
    ''' columns by 7 rows, then moves intLeft right by the button width plus Inc. Callers reset
    ''' intLeft to Inc before slot 1 of a page.
    ''' </summary>
    Private Sub BotonProductos(ByVal intIndice As Integer)


        ' Maps the global index to its slot 1..42 on the current page.
        ' Example: index 50 becomes slot 8, which is the second row, second column.
        Cont = ((intIndice - 1) Mod 42) + 1

        ' Slots 1 to 6 form the top row at y = Inc. Each of slots 7, 13, 19, 25, 31 and 37 starts
        ' a new row 82 pixels lower at x = Inc, and the slots between them only advance intLeft.
        If Cont <= 6 Then
            intTop = 0 + Inc
        ElseIf Cont = 7 Or Cont = 13 Or Cont = 19 Or Cont = 25 Or Cont = 31 Or Cont = 37 Then
            intTop = intTop + 82
            intLeft = 0 + Inc
        End If

        Dim bEstaButton As Boolean = False

        Dim Imagen As String

        ' A product with no image name, or whose file Dir cannot find, uses none.png and gets a
        ' grey background; otherwise a description ending in "KG" gets a peach background.
        If Not Catalogo(intIndice).Imagen = "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(intIndice).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\none.png"
                bEstaButton = True
            End If
        Else
            Imagen = AppPath() & "\Imagen\none.png"
            bEstaButton = True
        End If

        oBotonInv(intIndice) = New Button
        oBotonInv(intIndice).Width = btnMuestra.Width
        oBotonInv(intIndice).Height = 64
        oBotonInv(intIndice).Location = New System.Drawing.Point(intLeft, intTop)
        oBotonInv(intIndice).Text = Catalogo(intIndice).Descripción
        ' The tag carries the Catalogo index that EventoInv reads back.
        oBotonInv(intIndice).Tag = intIndice
        oBotonInv(intIndice).Image = Image.FromFile(Imagen.Replace("\", IO.Path.DirectorySeparatorChar))
        oBotonInv(intIndice).ImageAlign = ContentAlignment.TopCenter
        oBotonInv(intIndice).TextAlign = ContentAlignment.BottomCenter
        oBotonInv(intIndice).Visible = True
        oBotonInv(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        If bEstaButton Then
            oBotonInv(intIndice).BackColor = Color.FromArgb(216, 214, 217)
        Else
            If Microsoft.VisualBasic.Right(Catalogo(intIndice).Descripción, 2) = "KG" Then
                oBotonInv(intIndice).BackColor = Color.FromArgb(255, 209, 179)
            End If
        End If


        lblPrecios(intIndice) = New Label
        lblPrecios(intIndice).Width = btnMuestra.Width
        ' The price label sits 58 pixels below the button top, just under the 64-pixel-high
        ' button, and shows Precio1.
        lblPrecios(intIndice).Location = New System.Drawing.Point(intLeft, intTop + 88 - 30)
        lblPrecios(intIndice).Text = Format(Catalogo(intIndice).Precio1, "#,##0.00")
        lblPrecios(intIndice).TextAlign = ContentAlignment.MiddleCenter
        lblPrecios(intIndice).Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        lblPrecios(intIndice).Visible = True

        PanelTodos.Controls.Add(oBotonInv(intIndice))
        PanelTodos.Controls.Add(lblPrecios(intIndice))

        If oBotonInv(intIndice).Text = "SALIR" Then oBotonInv(intIndice).BackColor = Color.Coral
        AddHandler oBotonInv(intIndice).Click, AddressOf EventoInv
        intLeft = intLeft + btnMuestra.Width + Inc

    End Sub

    ''' <summary>
    ''' Handles a click on a product button. It finds the product by the Catalogo index in the tag
    ''' and opens the price dialog with its five prices, weighed flag and picture. When the dialog
    ''' ends with Ok, Mete adds the entered quantity at the chosen price.
    ''' </summary>
    Private Sub EventoInv(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Espeso As Boolean = False
        If Catalogo(Val(sender.tag)).SePesa Then Espeso = True

        Dim PrecioKiloBala As Double = 0

        Dim Bascula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)

        Dim Imagen As String
        ' Falls back to the line icon when the product has no picture name or its file is missing.
        If Not Catalogo(Val(sender.tag)).Imagen = "" Then
            Imagen = AppPath() & "\Imagen\" & Catalogo(Val(sender.tag)).Imagen & ".png"
            If Dir(Imagen) = "" Then
                Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
            End If
        Else
            Imagen = AppPath() & "\Imagen\" & IconoLinea & ".png"
        End If

        Dim o As New frmPreciosUniversal

        o.Precio1 = Catalogo(Val(sender.tag)).Precio1
        o.Precio2 = Catalogo(Val(sender.tag)).Precio2
        o.Precio3 = Catalogo(Val(sender.tag)).Precio3
        o.Precio4 = Catalogo(Val(sender.tag)).Precio4
        o.Precio5 = Catalogo(Val(sender.tag)).Precio5
        o.Codigo = Catalogo(Val(sender.tag)).Codigo
        o.Descripcion = Catalogo(Val(sender.tag)).Descripción
        o.SePesa = Catalogo(Val(sender.tag)).SePesa
        o.Imagen = Imagen

        o.ShowDialog()

        If o.Ok Then
            Mete(Catalogo(Val(sender.tag)).Codigo, Catalogo(Val(sender.tag)).Descripción, o.ValorNuero, o.Precio)
        End If
        txtCodigo.Enfoca()

        o = Nothing

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Charges the current ticket. The payment dialog receives the total kept in txtTotal.Tag, and
    ''' on cancel only focus returns. On Ok the method builds a one-row INGRESOS table for the whole
    ''' amount, saves the sale with Grabar, prints, advances the folio and empties the ticket.
    ''' </summary>
    Private Sub btnCobrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCobrar.Click

        Dim o As New frmPagoSysalor
        ' Val of the Tag gives the plain numeric total, while Text holds the "#,##0.00" form with
        ' separators.
        o.Total = Val(txtTotal.Tag)

        o.ShowDialog()

        If o.Ok = False Then

            txtCodigo.Enfoca()

        Else

            Dim TotalVenta As Double = Val(txtTotal.Tag)
            Dim Imprimir As Boolean = o.Imprimir

            Pago = o.Pago : Cambio = o.Cambio : Referencia = o.Direccion

            lblCambio.Text = Format(Cambio, "#,##.00")
            lblPago.Text = Format(Pago, "#,##0.00")

            Cursor = Cursors.WaitCursor

            Dim dtFPago As New DataTable("INGRESOS")
            dtFPago.Columns.Add("TIPO")
            dtFPago.Columns.Add("CONCEPTO")
            dtFPago.Columns.Add("REFERENCIA")
            Dim dcCANTIDAD As New DataColumn("CANTIDAD")
            dcCANTIDAD.DataType = Type.GetType("System.Double")
            dtFPago.Columns.Add(dcCANTIDAD)

            Dim dcIMPORTE As New DataColumn("IMPORTE")
            dcIMPORTE.DataType = Type.GetType("System.Double")
            dtFPago.Columns.Add(dcIMPORTE)
            dtFPago.Columns.Add("STATUS")
            Dim rwFPago As DataRow
            rwFPago = dtFPago.NewRow
            rwFPago.Item("TIPO") = "I"
            rwFPago.Item("REFERENCIA") = txtFolio.Texto
            ' The dialog's Grande flag selects both the concept (CREDITO instead of EFECT) and,
            ' further down, the two-copy page print instead of the thermal ticket.
            If Not o.Grande Then
                rwFPago.Item("CONCEPTO") = "EFECT"
            Else
                rwFPago.Item("CONCEPTO") = "CREDITO"
            End If

            rwFPago.Item("CANTIDAD") = TotalVenta
            rwFPago.Item("IMPORTE") = TotalVenta
            rwFPago.Item("STATUS") = "A"
            dtFPago.Rows.Add(rwFPago)

            ' Grabar must run before printing, because PrintPage reads CABEZAS and PARTIDAS by the
            ' ID it returns. A return of 0 means nothing was saved: the ticket and its folio stay.
            Me.ID = Grabar(dtFPago, "CONT")
            If Me.ID = 0 Then Cursor = Cursors.Default : Exit Sub

            If o.Grande Then
                Referencia = o.Referencia
                PrintSysalor.PrinterSettings.Copies = 2
                PrintSysalor.Print()
            Else
                If Imprimir Then
                    ' The thermal ticket prints only when the dialog asked for printing and
                    ' IMPRIME2020 is enabled in Conf.ini.
                    Dim bImprime2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
                    If bImprime2020 Then
                        Dim oTK As New clsTermica80.clsTermica
                        oTK.Imprime(ID, False, False)
                    End If
                End If

            End If

            ' Must follow Grabar: the folio file moves on only once the sale is saved, and
            ' DameFolio then shows the next number.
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
        End If


    End Sub
    ''' <summary>
    ''' Empties the ticket: clears the grid and item count, leaves Partidas with one empty slot and
    ''' sets every copy of the total to zero. The empty slot does no harm because Grabar skips slots
    ''' with zero quantity or an empty description.
    ''' </summary>
    Sub NuevaNota()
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
    ''' Reads the next folio from the FOLIO key of Folios.fol, defaulting to "1" when the key is
    ''' absent.
    ''' </summary>
    Private Sub DameFolio()
        Dim ArchivoFol As String = AppPath() & "\Folios.fol"
        txtFolio.Texto = ObtenerDatosIni(ArchivoFol, "DATOS", "FOLIO", "1")
    End Sub

    ''' <summary>
    ''' Stores the shown folio plus one, so folio 125 becomes 126 for the next sale.
    ''' </summary>
    Private Sub GrabaFolio()
        Dim ArchivoFol As String = AppPath() & "\Folios.fol"
        EscribirDatosIni(ArchivoFol, "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub

    ''' <summary>
    ''' Prints a ticket with clsTicketPos, using a layout file whose path is read from Ticket.ini
    ''' under the current NotaActual. An empty path or a missing file shows a message and prints
    ''' nothing, and any exception is reported through Mensaje instead of propagating.
    ''' </summary>
    Private Sub Imprimir()
        Try

            Dim Ruta As String
            Ruta = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
            If Len(Ruta) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            Else
                If Not File.Exists(Ruta) Then
                    Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Ruta, "", True, False, True)
                    Exit Sub
                End If
            End If

            Dim oTicket As New clsTicketPos


            oTicket.Reimpresion = False
            oTicket.IDVenta = ID
            oTicket.Pago = Val(lblPago.Tag)
            oTicket.Cambio = Cambio
            oTicket.Ruta = Ruta
            oTicket.Imprime(TIPOCAJA)

            oTicket = Nothing


        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Net price and the two taxes that PrecioSINImp extracts from a tax-inclusive price.
    ''' </summary>
    Private Structure DetalleImpuestos
        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double
    End Structure

    ''' <summary>
    ''' Removes IEPS and then IVA from a price that includes both, with percentages given as whole
    ''' numbers. Example: 125.28 with 8 and 16 gives a base of 125.28 / 1.08 / 1.16 = 100, IEPS 8
    ''' and IVA (100 + 8) x 0.16 = 17.28, which add back to 125.28. IVA stays 0 when its percentage
    ''' is not positive.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos

        PrecioSINImp.Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        PrecioSINImp.IEPS = PrecioSINImp.Precio * (PORC_IEPS / 100)
        If PORC_IVA > 0 Then
            PrecioSINImp.IVA = (PrecioSINImp.Precio + PrecioSINImp.IEPS) * (PORC_IVA / 100)
        End If

    End Function
    Private Referencia As String

    ''' <summary>
    ''' Saves the open ticket in one transaction and returns the new CABEZAS ID, or 0 when no
    ''' connection could be opened. The steps run in order: delete the previous copy when
    ''' AbiertaCargada, record the stock exit when GloCadaVenta, build the header and item rows,
    ''' write them with GrabaDoctoAtomico (which supplies the ID), set address and notes, record the
    ''' payments table against that ID, apply credit to the customer balance, then commit.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable, Optional ByVal TipoNota As String = "CONT") As Long

        Dim obj As New clsConexiones.clsConexiones


        Dim cnn As New SqlClient.SqlConnection


        Grabar = 0


        Dim FechaSys As Date
        Dim Folio As Long
        Dim SubTotal, IVA As Double, IEPS As Double

        Dim Descripcion As String
        Dim Codigo, XCodigo As String
        Dim Precio, Cantidad As Double

        Dim PrecioSinIVA As Double


        Dim INSERTO As Boolean
        Dim I As Integer = 0

        Dim rwAlmacen As DataRow
        Dim dtPartAlmacen As DataTable

        Dim DetImpuestos As DetalleImpuestos

        If Not obj.Conexion(cnn) Then Exit Function

        Dim Transaction As SqlClient.SqlTransaction


        Transaction = cnn.BeginTransaction("COMPRA")

        If AbiertaCargada Then

            obj.EjecutaSQLAtomico("DELETE FROM CABEZAS WHERE ID=" & ID, cnn, Transaction)
            obj.EjecutaSQLAtomico("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, cnn, Transaction)

        End If


        Dim CostoTotal As Double = 0
        Dim Salida As String = ""
        If GloCadaVenta Then
            Dim objMinv As New clsMinv.clsMinv
            objMinv.Inicializa(False, True)
            objMinv.CostoPromedio = False
            objMinv.UltimoCosto = False
            ' Each slot with a non-empty code becomes a "V" movement from MATRIZ at its sale
            ' price, and SalidaAtomica applies the whole batch inside the same transaction.
            For k = 0 To UBound(Partidas)
                Codigo = Partidas(k).Codigo : XCodigo = Codigo : Precio = Partidas(k).Precio : Cantidad = Partidas(k).Cantidad
                ' Sums sale price times quantity over every slot; the header stores the result as
                ' TOTALANTESDESC.
                CostoTotal += Partidas(k).Precio * Cantidad

                If Len(Codigo) > 0 Then objMinv.AddPartida("V", Codigo, Cantidad, 0, Precio, DameFechaPOS(), "MOSTR", "", txtUsuario.Texto, "", NotaActual, txtFolio.Texto, False, True, "MATRIZ", "", False, "I", 0)
            Next
            objMinv.SalidaAtomica(DameFechaPOS, txtFolio.Texto, cnn, Transaction, False, False, True)


        End If

        Dim crea As New clsCrearTablas.clsCrearTablas

        Dim dtCabeza As DataTable
        dtCabeza = crea.Cabeza

        Dim rwCabeza As DataRow
        rwCabeza = dtCabeza.NewRow


        rwCabeza.Item("TIPO") = NotaActual
        rwCabeza.Item("FECHA") = txtFecha.Fecha
        rwCabeza.Item("FOLIO") = txtFolio.Texto
        rwCabeza.Item("HORA") = TimeOfDay
        rwCabeza.Item("USUARIO") = txtUsuario.Texto
        rwCabeza.Item("CLIENTE") = txtCliente.Texto
        rwCabeza.Item("CAJA") = GlobalCaja
        rwCabeza.Item("STATUS") = "A"
        rwCabeza.Item("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        ' Taxes are recorded as zero, and the total fields take the rounded ticket total.
        rwCabeza.Item("SUBTOTAL_ANTES_DESC") = Total
        rwCabeza.Item("DESCUENTO_PORC") = 0
        rwCabeza.Item("DESCUENTO_MONTO") = 0
        rwCabeza.Item("SUBTOTAL_DESP_DESC") = Total
        rwCabeza.Item("IVA") = 0
        rwCabeza.Item("IEPS") = 0
        rwCabeza.Item("TOTAL") = Total
        rwCabeza.Item("TOTALANTESDESC") = CostoTotal
        rwCabeza.Item("TOTALPRECIO1") = Total
        rwCabeza.Item("PAGO") = Total
        rwCabeza.Item("CAMBIO") = 0

        ' The credit branches bill ClienteCredito and record as paid only the part not on credit:
        ' with Total 500 and MontoCredito 200, PAGO is 300. VentaCredito or HayCredito uses the
        ' caller's TipoNota as payment form, CreditoCxC uses "CRED", and a plain sale keeps the
        ' counter customer with "CONT".
        If VentaCredito Or HayCredito Then
            Fpago = TipoNota
            rwCabeza.Item("CLIENTE") = ClienteCredito
            rwCabeza.Item("PAGO") = Total - MontoCredito
            rwCabeza.Item("CAMBIO") = 0
        Else
            If CreditoCxC Then
                Fpago = "CRED"
                rwCabeza.Item("CLIENTE") = ClienteCredito
                rwCabeza.Item("PAGO") = Total - MontoCredito
                rwCabeza.Item("CAMBIO") = 0
            Else
                rwCabeza.Item("CLIENTE") = txtCliente.Texto
                Fpago = "CONT"
            End If
        End If
        ' Whenever ClienteCredito is non-empty it becomes the customer, whichever branch ran
        ' above.
        If Len(ClienteCredito) > 0 Then rwCabeza.Item("CLIENTE") = ClienteCredito



        rwCabeza.Item("FORMA_PAGO") = Fpago
        rwCabeza.Item("OBSERVACIONES") = Observaciones
        rwCabeza.Item("VENDEDOR") = ""

        dtCabeza.Rows.Add(rwCabeza)

        Dim dtPartidas As New DataTable
        Dim Ajuste As Boolean = False
        dtPartidas = crea.Partidas(False, Ajuste)

        Dim rwPartida As DataRow

        Dim PrecioArecalc As Double = 0

        For k = 0 To UBound(Partidas)
            Cantidad = Partidas(k).Cantidad
            Descripcion = Partidas(k).Descripcion
            Codigo = Partidas(k).Codigo : XCodigo = Codigo
            Precio = Partidas(k).Precio
            ' A slot with zero quantity or an empty description is skipped; the slots after it are
            ' still saved.
            If Cantidad = 0 Or Descripcion = "" Then Continue For

            rwPartida = dtPartidas.NewRow
            rwPartida.Item("TIPO_PROCTO") = "I"
            ' NUM_PARTIDA is the slot number plus one, so skipped slots leave gaps in the
            ' numbering.
            rwPartida.Item("NUM_PARTIDA") = k + 1
            rwPartida.Item("CODIGO") = Codigo
            rwPartida.Item("PRECIO_LISTA") = Partidas(k).Precio
            rwPartida.Item("PRECIO_SIVA") = Partidas(k).Precio
            rwPartida.Item("CANTIDAD") = Cantidad
            rwPartida.Item("SUBTOTAL_ANTES_DESC") = Partidas(k).Precio * Cantidad
            rwPartida.Item("DESCUENTO_UNI") = 0
            rwPartida.Item("IVA_PORC") = 0
            rwPartida.Item("IEPS_PORC") = 0
            rwPartida.Item("DESCUENTO_PORC") = 0
            rwPartida.Item("UMEDIDA") = "KG"
            rwPartida.Item("PRECIO_CON_DESC") = Partidas(k).Precio
            rwPartida.Item("DESCUENTO") = 0
            rwPartida.Item("SUBTOTAL_DESP_DESC") = Partidas(k).Precio * Cantidad
            rwPartida.Item("IVA") = 0
            rwPartida.Item("IEPS") = 0
            rwPartida.Item("TOTAL") = Partidas(k).Precio * Cantidad
            rwPartida.Item("PRECIO1") = Partidas(k).Precio
            ' Cost is looked up per item on the transaction's connection.
            Dim Costo As Double = obj.DameCosto(Codigo, cnn, Transaction, 0)
            rwPartida.Item("COSTO") = Costo
            rwPartida.Item("PRECIO_POLITICA") = Partidas(k).Precio
            dtPartidas.Rows.Add(rwPartida)
            PrecioArecalc += Partidas(k).Precio * Cantidad
        Next

        ' TOTALPRECIO1 is replaced by the unrounded sum of the saved items, so it can differ from
        ' TOTAL: a single 2 x 3.27 item gives 6.54 here against 6.50.
        dtCabeza(0).Item("TOTALPRECIO1") = PrecioArecalc


        Dim ObjN As New clsNotas
        Dim IDDetalle As Long = ID
        ' The local keeps the ID in effect before the save; the field then takes the ID of the new
        ' document, which is what the method returns.
        ID = ObjN.GrabaDoctoAtomico(dtCabeza, dtPartidas, cnn, Transaction, False, False)


        If Len(Direccion) > 0 Then obj.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, cnn, Transaction)
        If Len(Observaciones) > 0 Then obj.EjecutaSQLAtomico("UPDATE CABEZAS SET OBSERVACIONES='" & Replace(Observaciones, "'", "''") & "' WHERE ID=" & ID, cnn, Transaction)

        ObjN.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, cnn, Transaction, ID, True)


        ' Credit sales add MontoCredito to the customer's SALDO in the same transaction.
        If VentaCredito Or HayCredito Or CreditoCxC Then
            obj.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO + " & modPOS.MontoCredito & " WHERE CLAVE='" & Replace(modPOS.ClienteCredito, "'", "''") & "'", cnn, Transaction)
        End If
        ' In order mode the address is written even when it is empty.
        If btnPedido.Visible And btnPedido.Text = "Pedidos" Then


            If Len(Direccion) = 0 Then Direccion = ""
            obj.EjecutaSQLAtomico("UPDATE CABEZAS SET DIRECCION='" & Replace(Direccion, "'", "''") & "' WHERE ID=" & ID, cnn, Transaction)


        End If

        ObjN = Nothing


        Transaction.Commit()
        cnn.Close()
        Grabar = 1


        ' Cleared only after the commit, so the next ticket starts without the previous order's
        ' address, notes or IDP.
        Direccion = ""
        Observaciones = ""
        IDP = 0

        Return ID


    End Function


    ''' <summary>
    ''' Adds the product typed or scanned in txtCodigo. A match on CODIGO or CODIGO2 is added
    ''' directly at PRECIO1 unless BOOLLIBRE1 marks it as weighed, in which case the price dialog
    ''' supplies quantity and price. With no match, ALTERNOS maps the code to a real code and a
    ''' quantity and the lookup repeats. If neither table knows the code a message appears; the box
    ''' is emptied and refocused in every case.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        If txtCodigo.Texto = "" Then Exit Sub
        Dim Codigo As String = txtCodigo.Texto


        Dim Cantidad As Double = 1
        Dim Partes() As String

        Dim Compuesto As Boolean = False

        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        obj.Conexion(cnn)
        Dim oTabla As DataTable
        Do
            oTabla = New DataTable
            oTabla = obj.LeerSQL("SELECT DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, TXTLIBRE1  FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' OR CODIGO2='" & Replace(Codigo, "'", "''") & "'", cnn)
            If oTabla.Rows.Count > 0 Then
                cnn.Close()

                If oTabla(0).Item("BOOLLIBRE1") = False Then
                    Mete(Codigo, oTabla(0).Item("DESCRIPCION"), Cantidad, oTabla(0).Item("PRECIO1"))
                Else
                    Dim o As New frmPreciosUniversal

                    o.Precio1 = oTabla(0).Item("PRECIO1")
                    o.Precio2 = oTabla(0).Item("PRECIO2")
                    o.Precio3 = oTabla(0).Item("PRECIO3")
                    o.Precio4 = oTabla(0).Item("PRECIO4")
                    o.Precio5 = oTabla(0).Item("PRECIO5")
                    o.Codigo = Codigo
                    o.Descripcion = oTabla(0).Item("DESCRIPCION")
                    o.SePesa = True
                    o.Imagen = oTabla(0).Item("TXTLIBRE1")

                    o.ShowDialog()

                    If o.Ok Then
                        Mete(Codigo, oTabla(0).Item("DESCRIPCION"), o.ValorNuero, o.Precio)
                    End If


                End If


                Exit Do
            Else
                ' An alternate code sets the code for the next lookup and the quantity: an
                ' EQUIVALENCIA of 12 adds 12 units at PRECIO1 on the next pass. For weighed
                ' products the dialog's quantity replaces it.
                oTabla = obj.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", cnn)
                If oTabla.Rows.Count Then
                    Codigo = oTabla(0).Item(0)
                    Cantidad = oTabla(0).Item(1)
                Else
                    cnn.Close()


                    ' The message form is shown non-modally, so scanning can continue while it is
                    ' open.
                    FMensajeRetiro = New frmMensaje
                    FMensajeRetiro.Mensaje = "No se encontro el código"
                    FMensajeRetiro.Show()


                    Exit Do
                End If
            End If
        Loop


        txtCodigo.Texto = ""
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Opens the inventory search for sales documents, seeded with the current text. On a choice it
    ''' feeds the code through txtCodigo_Avanza exactly as if it had been typed.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim AyudaInv As New AyudaInventario.clsAyudaInventario
        AyudaInv.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Ventas
        txtCodigo.ActualizaDato()
        AyudaInv.Mostrar2018(txtCodigo.Texto, True)
        If AyudaInv.Ok Then
            txtCodigo.Texto = AyudaInv.Codigo
            txtCodigo.Enfoca()
            txtCodigo_Avanza()
        End If
        AyudaInv = Nothing
    End Sub
    Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load


    End Sub

    Private Sub frmPOSTouch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtCodigo.Enfoca()
    End Sub


    ''' <summary>
    ''' Works once per start: the timer disables itself and moves focus to the code box.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>
    ''' Cut Y is refused while a sale is open, judged here by the total in txtTotal.Tag. The access
    ''' check passes True, unlike the checks in Load.
    ''' </summary>
    Private Sub btnCorte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub

        If Val(txtTotal.Tag) > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If


        Dim ofCorteY As New frmCorteY2020
        ofCorteY.ShowDialog()
        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Marking every key as handled keeps typed characters out of the total box.
    ''' </summary>
    Private Sub txtTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Asks for confirmation. Closing triggers FormClosing, which records the POS as closed.
        If Mensaje.Mensaje("¿Deseas cerrar el punto de venta?", "", True, True, True) Then
            Me.Close()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub
    Private Sub lista_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Indice As Integer = 0

        If Indice = -1 Then Exit Sub


        If Indice Mod 2 = 1 Then Indice = Indice - 1

        Dim PartGrid As Integer = Indice

        Indice = 0.5 * Indice


        Dim o As New frmEditar
        o.Descripcion = Partidas(Indice).Descripcion
        o.Cantidad = Partidas(Indice).Cantidad
        o.ShowDialog()
        If o.Ok Then

            Total = Total - (Partidas(Indice).Cantidad * Partidas(Indice).Precio)
            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total

            ContPart -= 1

            For k = Indice To ContPart - 1
                Partidas(k) = Partidas(k + 1)
            Next
        End If


        txtCodigo.Enfoca()

    End Sub

    ''' <summary>
    ''' Steps back one page and redraws all 42 slots of it. A page before the current one is always
    ''' full, because btnSig only moves past a page when more products remain. Example: going from
    ''' Pagina 2 to 1 redraws indexes 43 to 84.
    ''' </summary>
    Private Sub btnAnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnt.Click
        Pagina -= 1

        Dim i As Integer

        i = 1 + 42 * Pagina
        intLeft = Inc


        LiberaPanel(PanelTodos)
        Do While i <= 42 * Pagina + 42
            BotonProductos(i)
            i += 1
        Loop

        If Pagina = 0 Then btnAnt.Enabled = False

        btnSig.Enabled = True
    End Sub

    ''' <summary>
    ''' Advances one page and draws indexes 42p+1 up to 42p+42, stopping before Indice. With 100
    ''' products Indice is 101: page 1 draws 43 to 84 and i ends at 85, so btnSig stays on; page 2
    ''' draws 85 to 100, i ends at 101 and btnSig turns off.
    ''' </summary>
    Private Sub btnSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSig.Click
        Pagina += 1

        Dim i As Integer

        ' Paged views start at Inc, like a freshly loaded line.
        intLeft = Inc


        i = 42 * Pagina + 1

        LiberaPanel(PanelTodos)
        Do While i <= 42 * Pagina + 42 And i < Indice
            BotonProductos(i)
            i += 1
        Loop

        If i < Indice Then
            btnSig.Enabled = True
        Else
            btnSig.Enabled = False
        End If

        btnAnt.Enabled = True


    End Sub

    ''' <summary>
    ''' Draws one string on the print page in Arial of the given size. Right alignment draws inside
    ''' an 80-wide box starting at X, so the text ends at X + 80; any other alignment draws from (X,
    ''' Y). The font and format are disposed after each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)


        Dim fuente As New Font("Arial", Tamaño)

        Dim formato As StringFormat = New StringFormat(StringFormatFlags.NoClip)

        If Alineación = sAlineacion.Derecha Then


            formato.Alignment = StringAlignment.Far
            formato.LineAlignment = StringAlignment.Far

            e.Graphics.DrawString(Texto, fuente, Brushes.Black, New Rectangle(X, Y, 80, fuente.Height), formato)

        Else


            e.Graphics.DrawString(Texto, fuente, Brushes.Black, X, Y)

        End If

        fuente.Dispose() : formato.Dispose()
    End Sub


    ''' <summary>
    ''' Prints the saved sale at fixed positions on the page: date, customer name, address, notes,
    ''' item rows and total. Header and items are read again from CABEZAS, CLIENTES, PARTIDAS and
    ''' INVENTARIO by ID, so Grabar must have run first. Because of the inner join, the header needs
    ''' a CLIENTES row for the sale's customer. Date, name, address and notes repeat on every page,
    ''' and the total appears only on the last.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage

        Dim LaFuente1 As New Font("Arial", 12)

        Dim yPos As Double = e.MarginBounds.Top
        Dim saldo As Double = 0
        Dim xpos As Double = 12


        Dim PAGSIGUIENTE As Boolean
        '---------------------------------------------------------------------------
        'Cabezera

        xpos = 50

        '--------------------------------------------------------------------------

        Dim Bien As Boolean
        xpos = 150
        Dim objEncabezado As New clsConexiones.clsConexiones
        Dim cnEncabezado As New SqlClient.SqlConnection
        Dim cadenaOBS As String
        Dim oTablaEncabezado As New DataTable
        Bien = objEncabezado.Conexion(cnEncabezado)

        Dim SQL As String
        SQL = "SELECT        dbo.CABEZAS.FECHA, dbo.CABEZAS.OBSERVACIONES, dbo.CABEZAS.DIRECCION, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL " & _
                " FROM dbo.CABEZAS INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
                " WHERE dbo.CABEZAS.ID = " & ID





        oTablaEncabezado = objEncabezado.LeerSQL(SQL, cnEncabezado)
        Dim TOT As Double = oTablaEncabezado(0).Item("TOTAL")
        Dim oTabla As New DataTable
        SQL = "SELECT   PARTIDAS.CANTIDAD, PARTIDAS.PRECIO_LISTA, PARTIDAS.TOTAL, INVENTARIO.DESCRIPCION" & _
            " FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" & _
            " WHERE dbo.PARTIDAS.IDVENTA = " & ID & " AND ID>" & IDDetalle & _
            " ORDER BY PARTIDAS.ID"
        oTabla = objEncabezado.LeerSQL(SQL, cnEncabezado)

        cnEncabezado.Close()
        Dim Tamaño As Integer = 25
        Dim code As Bitmap = clsCodigo.Codigo128(ID, False, Tamaño)

        ImprimeTexto(Format(oTablaEncabezado(0).Item("FECHA"), "dd/MMM/yy"), 400, 40, sAlineacion.Izquierda, e)
        ImprimeTexto(oTablaEncabezado(0).Item("NOMBRE"), 250, 180, sAlineacion.Izquierda, e)
        ' Address and notes are skipped when the column holds DBNull.
        If Not oTablaEncabezado(0).Item("DIRECCION") Is DBNull.Value Then ImprimeTexto(oTablaEncabezado(0).Item("DIRECCION"), 250, 200, sAlineacion.Izquierda, e)

        If Not oTablaEncabezado(0).Item("OBSERVACIONES") Is DBNull.Value Then ImprimeTexto(oTablaEncabezado(0).Item("OBSERVACIONES"), 130, 730, sAlineacion.Izquierda, e)


        Dim Precio As Double
        Dim Descripcion As String
        Dim Importe As Double, Cantidad As Double, Codigo As String, SubTotal As Double

        ' Here xpos is the vertical position: item rows start 270 down and move 20 per row.
        xpos = 270

        Dim i As Integer = 0
        Dim Renglon As Integer = 0


        Dim TotalHojas As Double

        For Each orow As DataRow In oTabla.Rows
            Renglon += 1
            ' Each page re-reads all rows and skips those counted in RenglonesImpresos, resuming
            ' where the previous page stopped.
            If Renglon <= RenglonesImpresos Then Continue For

            Cantidad = orow("CANTIDAD")
            Descripcion = Trim(orow("DESCRIPCION"))

            Precio = orow("PRECIO_LISTA")
            SubTotal = orow("TOTAL")

            ImprimeTexto(Format(Cantidad, "#,##0.00"), 130, xpos, sAlineacion.Derecha, e)
            ImprimeTexto(Descripcion, 230, xpos, sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, xpos, sAlineacion.Derecha, e)
            ImprimeTexto(Format(SubTotal, "#,##0.00"), 550, xpos, sAlineacion.Derecha, e)

            xpos += 20

            i += 1

            ' At most 22 rows fit on a page. With 30 items the first page prints rows 1 to 22 and
            ' asks for another page, and the second prints 23 to 30 and the total. With exactly 22
            ' items the test fails on the last row, so one page suffices.
            If i = 22 And Renglon < oTabla.Rows.Count Then
                i = 0
                RenglonesImpresos = Renglon
                e.HasMorePages = True
                Exit Sub

            End If

        Next

        ' Reset so the next copy or job starts from the first row.
        RenglonesImpresos = 0

        ImprimeTexto(Format(TOT, "#,##0.00"), 530, 730, sAlineacion.Derecha, e)



    End Sub


    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim o As New frmCreditos
        o.Show()
    End Sub


    ''' <summary>
    ''' Registers the ticket as an order, refusing a zero total. The order-data dialog collects
    ''' address, notes, a payments table and a document type; the ticket is then saved with Grabar,
    ''' two copies are printed and the folio is advanced. An APP order is then marked 'P' and the
    ''' ticket is emptied.
    ''' </summary>
    Private Sub btnPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPedido.Click

        Dim bVender_C_Precio_0 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDERCONPRECIO0", False)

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

            ' These deletes run on their own connection and take effect before Grabar opens its
            ' transaction; TIPOCAJA decides which table pair they touch.
            If AbiertaCargada Then
                Dim obj As New clsConexiones.clsConexiones
                Dim cnn As New SqlClient.SqlConnection
                obj.Conexion(cnn)

                If TIPOCAJA = "COBROS" Then
                    obj.EjecutaSQL("DELETE FROM CABEZAS_PAGOS WHERE ID=" & ID, cnn)
                    obj.EjecutaSQL("DELETE FROM PARTIDAS_PAGOS WHERE IDVENTA=" & ID, cnn)
                Else
                    obj.EjecutaSQL("DELETE FROM CABEZAS WHERE ID=" & ID, cnn)
                    obj.EjecutaSQL("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, cnn)
                End If

                cnn.Close()
            End If

            Cursor = Cursors.WaitCursor

            Dim lngIDPed As Long
            lngIDPed = Grabar(FPP.dtIng, FPP.TipoNota)

            ' On a return of 0 nothing is printed and the ticket and folio stay as they were.
            If lngIDPed > 0 Then

                ' Two copies, as in the Grande path of btnCobrar, since both share this
                ' PrintDocument.
                PrintSysalor.PrinterSettings.Copies = 2
                PrintSysalor.Print()
                GrabaFolio()

                If APP Then
                    If IDPedidoAPP > 0 Then
                        Dim obj As New clsConexiones.clsConexiones
                        Dim cnn As New SqlClient.SqlConnection
                        obj.Conexion(cnn)
                        obj.EjecutaSQL("UPDATE PEDIDOS SET STATUS='P' WHERE ID=" & IDPedidoAPP, cnn)
                        cnn.Close()
                    End If
                End If

                NuevaNota()
                DameFolio()
                Cursor = Cursors.Default

            End If
        End If


    End Sub

    ''' <summary>
    ''' Opens the order consultation only when access 655 is granted, without prompting.
    ''' </summary>
    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        If Acceso.Acceso(655, False, "") Then
            Dim o As New frmConsultasPedidos2
            o.Show()
        Else

        End If

    End Sub

    Private Sub btnRecepcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecepcion.Click
        Dim o As New frmRapida
        o.Show()
    End Sub

    Private Sub btnMovs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovs.Click
        Dim o As New frmIngresosEgresos
        o.ShowDialog()
    End Sub

    Private Sub btnCréditos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCréditos.Click
        Dim o As New frmCreditos
        o.Show()
    End Sub

    Private Sub btnCorteY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorteY.Click
        If Not Acceso.Acceso(IDAcceso.CorteY, True, "") Then Exit Sub

        If Total > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If


        Dim ofCorteY As New frmCorteY2020
        ofCorteY.ShowDialog()
        txtCodigo.Enfoca()

    End Sub

    Private Sub btnAltaInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaInventario.Click
        Dim oInv As New clsInventario.clsInventario
        oInv.NuevoCodigoTouch(True)
    End Sub

    Private Sub btnAltaCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAltaCliente.Click
        Dim oClie As New clsClientes.clsClientes
        oClie.NuevoCliente(False)
    End Sub

    Private Sub btnPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPedidos.Click
        f.Show()
        f.Llenado()
        f.BringToFront()
    End Sub

    ''' <summary>
    ''' Edits or removes the item of the clicked grid row. Rows come in pairs per item, so an odd
    ''' row is moved to the even row above and halved: row 5 becomes row 4 and Partidas slot 2. Both
    ''' the remove and edit paths recompute Total from Partidas, without the rounding that Mete
    ''' applies.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        If grid.CurrentRow.Index < 0 Then Exit Sub

        Dim Indice As Integer = grid.CurrentRow.Index

        If Indice = -1 Then Exit Sub

        If Indice Mod 2 = 1 Then Indice = Indice - 1

        Dim PartGrid As Integer = Indice

        Indice = 0.5 * Indice


        Dim o As New frmEditar
        o.Descripcion = Partidas(Indice).Descripcion
        o.Cantidad = Partidas(Indice).Cantidad
        o.Codigo = Partidas(Indice).Codigo
        o.Precio = Partidas(Indice).Precio
        o.ShowDialog()
        If o.Quitar Then

            ' Removal shifts the later slots down one and blanks the freed last slot, whose zero
            ' quantity makes Grabar skip it; the next Mete shrinks the array back over it.
            ContPart -= 1

            For k = Indice To ContPart - 1
                Partidas(k) = Partidas(k + 1)
            Next

            Partidas(ContPart).Cantidad = 0
            Partidas(ContPart).Precio = 0
            Partidas(ContPart).Codigo = ""

            ' Removing twice at the same index drops the description row and then the amount row,
            ' which has moved up into its place.
            grid.Rows.RemoveAt(PartGrid)
            grid.Rows.RemoveAt(PartGrid)

            Total = 0
            ' The sum runs up to ContPart, which includes the blanked slot; that slot adds zero.
            For i = 0 To ContPart
                Total += Partidas(i).Cantidad * Partidas(i).Precio
            Next

            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total
            lblCuantos.Text = grid.Rows.Count / 2

        ElseIf o.Ok Then
            Partidas(Indice).Cantidad = o.Cantidad
            Partidas(Indice).Precio = o.Precio
            ' Only the amount row below the description is rewritten.
            grid.Item(0, PartGrid + 1).Value = Partidas(Indice).Cantidad & " x " & Format(Partidas(Indice).Precio, "#,##.00") & " = " & Format(Partidas(Indice).Cantidad * Partidas(Indice).Precio, "#,##0.00")

            Total = 0

            For i = 0 To ContPart - 1
                Total += Partidas(i).Cantidad * Partidas(i).Precio
            Next

            txtTotal.Text = Format(Total, "#,##0.00")
            txtTotal.Tag = Total

        End If
        txtCodigo.Enfoca()
    End Sub
End Class

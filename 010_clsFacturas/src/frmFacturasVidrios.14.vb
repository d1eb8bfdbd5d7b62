' Implements part of a glass-invoice form: it re-sorts the invoice lines in the grid, lets the
' user pick one of a product's five list prices, reacts to a few discount, radio-button and
' toolbar events, and declares the structures the form uses for promotions and temporary line
' copies. The sort copies every grid line into an array, adds each product's line and location
' from INVENTARIO, orders the array, then rebuilds the grid through LLenaRenglonReferenciado. The
' price picker runs in order: tmrPosicionarPrecios fires, RengloPrecios is recorded and
' panelPrecios is shown, and then RegresaPrecio writes the chosen price back to that row. Fields
' shared across handlers include RengloPrecios, strCodigoPrecios, OrdenadoX, Columna, Renglon,
' IniciarEdicion and Tipo.
Imports clsConexiones.clsConexiones
Imports clsCalculos.clsCalculos
Imports clsMensaje.clsMensaje
Imports clsAccesos.clsAccesos
Imports clsProcedures.clsProcedures
Imports System.Data.SqlClient
Imports clsInventario.clsInventario
Imports clsClientes.clsClientes
Imports clsCxC.clsCxC
Imports clsMinv.clsMinvs
Imports clsSyncRenreRo.clsSyncRenreRo
Imports clsCFDI.clsCFDI
Imports clsCrypto.clsCrypto

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds one price-list promotion: its key, a validity flag with a start and end date, a
    ''' quantity, a price list number, the product codes and documents it covers, and an accumulated
    ''' amount.
    ''' </summary>
    Private Structure PromoPrecios
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public ListaPrecios As Integer
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
    End Structure

    Public Structure Documentos
        Public Clave As String
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Same shape as PromoPrecios, except that a discount percentage in PDescto takes the place of
    ''' a price list number.
    ''' </summary>
    Private Structure PromoDesctos
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public PDescto As Double
    End Structure

    ''' <summary>
    ''' Holds a kit promotion; Contenido has one PromoKittsDetalle entry per component, and the
    ''' offer price and kit count sit at kit level.
    ''' </summary>
    Private Structure PromoKitts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Contenido() As PromoKittsDetalle
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public CantidadKitts As Double
        Public PrecioOferta As Double
        Public HayPromocion As Boolean
    End Structure

    ''' <summary>
    ''' Holds one kit component with its own quantity, price and tax rates; Encontrado flags whether
    ''' the component has been matched.
    ''' </summary>
    Private Structure PromoKittsDetalle
        Public Codigo As String
        Public Cantidad As Double
        Public Precio As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public Encontrado As Boolean
    End Structure

    ''' <summary>
    ''' Holds a promotion on parts, with an offer price, a SeAplica setting and per-promotion tax
    ''' rates next to the accumulated and real amounts.
    ''' </summary>
    Private Structure PromoParts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public PrecioOferta As Double
        Public SeAplica As String
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public PrecioPromedio As Double
        Public HayPromocion As Boolean
        Public PIEPS As Double
        Public PIVA As Double
    End Structure

    ''' <summary>
    ''' Prices are recalculated only when the third discount differs from DesctoAnterior3, so
    ''' leaving the box without a change does not reprice the lines.
    ''' </summary>
    Private Sub txtDescto3_txtLostFocus() Handles txtDescto3.txtLostFocus
        If txtDescto3.Valor <> DesctoAnterior3 Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub btnSort_Click(sender As System.Object, e As System.EventArgs) Handles btnSort.Click
        Dim Codigo As String
        Dim TempArray() As modFacturas.Arreglo
        Dim Tempo As modFacturas.Arreglo
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Cantidad As Double
        Dim Precio As Double
        Dim PrecioLista As Double
        Dim PDesc As Double
        Dim DSort As New frmSort
        ' The dialog is modal, and cancelling it returns before any row is read, so the grid stays
        ' as it was.
        DSort.ShowDialog()
        If DSort.Ok = False Then Exit Sub
        Dim Descripcion As String
        Dim Renglon As Integer
        Dim pPIEPS As Double
        Dim pPIVA As Double
        Dim UMed As String
        Dim IDPartida As Long
        Dim Referencia As String

        ' The last grid row is left out of the copy: 3 product rows plus the trailing row give
        ' Count 4, so k is 2 and indices 0 to 2 are copied; with only that last row k is -1 and
        ' every loop below is skipped.
        k = Grid.Rows.Count - 2

        'Se llena el array con los productos
        For i = 0 To k
            ' The array grows by one slot per row while keeping the entries already copied.
            ReDim Preserve TempArray(i)
            TempArray(i).Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            TempArray(i).Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
            TempArray(i).Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            TempArray(i).UMed = Grid.Item(Grid.Columns("UMED").Index, i).Value
            TempArray(i).PDesc = Grid.Item(Grid.Columns("%DESCTO").Index, i).Value
            TempArray(i).Precio = Grid.Item(Grid.Columns("PRECIO").Index, i).Value
            TempArray(i).PrecioLista = Grid.Item(Grid.Columns("PRECIO_LISTA").Index, i).Value
            TempArray(i).PIEPS = Grid.Item(Grid.Columns("%IEPS").Index, i).Value
            TempArray(i).PIVA = Grid.Item(Grid.Columns("%IVA").Index, i).Value
            If ExisteColumna("ID") = True Then TempArray(i).ID = Grid.Item(Grid.Columns("ID").Index, i).Value
            If ExisteColumna("REF") = True Then TempArray(i).Ref = Grid.Item(Grid.Columns("REF").Index, i).Value
            TempArray(i).Tipo = Grid.Item(Grid.Columns("TIPO").Index, i).Value
        Next

        Dim dbConexion As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim dtTemp As New DataTable
        dbConexion.Conexion(cnn)

        'Se buscan lineas y ubicaciones
        For i = 0 To k

            ' One query per line, with single quotes doubled inside the code; the first returned
            ' row supplies LINEA, and a null UBICACION is stored as an empty string so the
            ' location comparisons below never meet a null.
            dtTemp = dbConexion.LeerSQL("SELECT LINEA, UBICACION FROM INVENTARIO WHERE CODIGO='" & Replace(TempArray(i).Codigo, "'", "''") & "'", cnn)
            TempArray(i).Linea = dtTemp(0)("LINEA")
            If dtTemp(0)("UBICACION") Is DBNull.Value = False Then
                TempArray(i).Ubicacion = dtTemp(0)("UBICACION")
            Else
                TempArray(i).Ubicacion = ""
            End If
        Next
        ' The connection is closed before sorting because the ordering uses only the array.
        cnn.Close()

        'se ordena el array con las opciones del frmSort
        For i = 0 To k - 1
            For j = i + 1 To k
                Tempo.Codigo = TempArray(i).Codigo
                Tempo.Cantidad = TempArray(i).Cantidad
                Tempo.Descripcion = TempArray(i).Descripcion
                ' OrdenadoX picks the key: 1 code, 2 description, 3 to 6 line or location with a
                ' tie-breaker; any other value leaves the lines in grid order.
                Select Case OrdenadoX
                    Case 1
                        If TempArray(i).Codigo > TempArray(j).Codigo Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                    Case 2
                        If TempArray(i).Descripcion > TempArray(j).Descripcion Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                    Case 3
                        ' For cases 3 to 6, the first key decides and the second key breaks ties.
                        ' A higher product line with a lower code is moved after the lower line.
                        If TempArray(i).Linea > TempArray(j).Linea OrElse (TempArray(i).Linea = TempArray(j).Linea AndAlso TempArray(i).Codigo > TempArray(j).Codigo) Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                    Case 4
                        If TempArray(i).Linea > TempArray(j).Linea OrElse (TempArray(i).Linea = TempArray(j).Linea AndAlso TempArray(i).Descripcion > TempArray(j).Descripcion) Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                    Case 5
                        If TempArray(i).Ubicacion > TempArray(j).Ubicacion OrElse (TempArray(i).Ubicacion = TempArray(j).Ubicacion AndAlso TempArray(i).Codigo > TempArray(j).Codigo) Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                    Case 6
                        If TempArray(i).Ubicacion > TempArray(j).Ubicacion OrElse (TempArray(i).Ubicacion = TempArray(j).Ubicacion AndAlso TempArray(i).Descripcion > TempArray(j).Descripcion) Then
                            Tempo = TempArray(j)
                            TempArray(j) = TempArray(i)
                            TempArray(i) = Tempo
                        End If
                End Select
            Next
        Next

        'Se limpia el grid
        Renglon = Grid.Rows.Count - 1
        Grid.Rows.Clear()
        If Renglon > 0 Then Grid.Rows.Add(Renglon)

        'Se ingresan los productos en el grid
        Codigo = ""
        ' Lines are rewritten with the reference read from the grid.
        Referencia = ""
        Renglon = 0
        ' Rows are rewritten in sorted order, with Renglon counting from 0 in step with j.
        For j = 0 To k
            ' If() returns the stored reference, or an empty string when the REF column was absent
            ' and Ref is Nothing.
            Referencia = If(TempArray(j).Ref, "")
            IDPartida = TempArray(j).ID
            Codigo = TempArray(j).Codigo
            Cantidad = TempArray(j).Cantidad
            Precio = TempArray(j).Precio
            PrecioLista = TempArray(j).PrecioLista
            PDesc = TempArray(j).PDesc
            Descripcion = TempArray(j).Descripcion
            pPIEPS = TempArray(j).PIEPS
            pPIVA = TempArray(j).PIVA
            UMed = TempArray(j).UMed
            ' Tipo is a form field, not a local, so it is set before each call and keeps the last
            ' line's value afterwards.
            Tipo = TempArray(j).Tipo
            LLenaRenglonReferenciado(Referencia, IDPartida, Renglon, Cantidad, Codigo, Descripcion, UMed, Precio, PrecioLista, PDesc, pPIEPS, pPIVA, Tipo)
            Renglon += 1
        Next j

    End Sub

    Private Sub txtDoctoReferencia_Load(sender As System.Object, e As System.EventArgs) Handles txtDoctoReferencia.Load

    End Sub


    ''' <summary>
    ''' Both timers are switched off first so the tick runs once. The current row is saved in
    ''' RengloPrecios for RegresaPrecio. The panel is placed over the current cell by adding the
    ''' grid's location to the cell rectangle, so a cell at (120, 40) in a grid at (10, 80) puts the
    ''' panel at (130, 120).
    ''' </summary>
    Private Sub tmrPosicionarPrecios_Tick(sender As Object, e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        Dim MyRect As Rectangle
        MyRect = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        panelPrecios.Location = New Point(MyRect.Location.X + Grid.Location.X, MyRect.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        gridPrecios.CurrentCell = gridPrecios(0, 0)
    End Sub

    ''' <summary>
    ''' Reads Precio1 to Precio5 for the code and rebuilds gridPrecios as one "Precio" column with
    ''' five rows in that order; the first query row is taken as the product.
    ''' </summary>
    Private Sub CargarPrecios(ByVal Codigo As String)
        Dim dbConexion As New clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim drPrecios As DataRow
        Dim dtPrecios As New DataTable
        cnn = New SqlConnection
        dbConexion.Conexion(cnn)
        dtPrecios = dbConexion.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", cnn)
        ' The DataTable stays filled after the connection closes, so the grid is built without the
        ' database.
        cnn.Close()
        drPrecios = dtPrecios.Rows(0)
        With gridPrecios
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("Precio", "Precio")
            .Rows.Add(drPrecios.Item(0))
            .Rows.Add(drPrecios.Item(1))
            .Rows.Add(drPrecios.Item(2))
            .Rows.Add(drPrecios.Item(3))
            .Rows.Add(drPrecios.Item(4))
            .Refresh()
            .Focus()
        End With
    End Sub


    Private Sub gridPrecios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridPrecios.KeyDown

        ' Marking Enter as handled stops the grid's own Enter handling, so RegresaPrecio reads the
        ' row the user chose.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Hides the panel when focus moves elsewhere, so clicking away closes the picker without
    ''' changing the price.
    ''' </summary>
    Private Sub gridPrecios_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.LostFocus
        panelPrecios.Visible = False
    End Sub


    Private Sub gridPrecios_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()
    End Sub

    ''' <summary>
    ''' Writes the chosen price into the row saved in RengloPrecios, recalculates that row, and then
    ''' sets Columna, Renglon and IniciarEdicion before starting tmrPosicionar. With
    ''' CapturarDesctoPartidas the next cell is the same row's %DESCTO in edit mode; otherwise it is
    ''' CANTIDAD on the next row. Totales runs last so the totals include the recalculated row.
    ''' </summary>
    Private Sub RegresaPrecio()
        Dim Precio As Double
        Precio = gridPrecios.Item(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Grid.Item(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
        panelPrecios.Visible = False
        Calculos(RengloPrecios)
        Grid.Enabled = True
        Grid.Focus()
        If CapturarDesctoPartidas = True Then
            Columna = Grid.Columns("%DESCTO").Index
            IniciarEdicion = True
            tmrPosicionar.Enabled = True
        Else
            Renglon = RengloPrecios + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If

        Totales()

    End Sub

    Private Sub btnExtras_Click(sender As System.Object, e As System.EventArgs) Handles btnExtras.Click
        Dim DExtras As New frmExtras
        DExtras.Serie = txtSerie.Texto
        ' CLng requires the folio text to be numeric.
        DExtras.Folio = CLng(txtFolio.Texto)
        DExtras.IDDocto = ID
        DExtras.Tipo = "FACT"
        ' Show opens the extras window without blocking, so the invoice form stays usable while it
        ' is open.
        DExtras.Show()

    End Sub

    Private Sub btnCompPago_Click(sender As System.Object, e As System.EventArgs) Handles btnCompPago.Click
        Try
            Dim dbConexion As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            dbConexion.Conexion(cnn)
            Dim dtCFDI As New DataTable
            ' The CFDI reference is the series followed by the folio, so series "A" with folio 15
            ' searches for "A15".
            dtCFDI = dbConexion.LeerSQL("SELECT SERIE, FOLIO FROM CFDI WHERE REFERENCIA='" & Replace(Me.Serie & CStr(Me.Folio), "'", "''") & "'", cnn)
            cnn.Close()
            If dtCFDI.Rows.Count > 0 Then

            ElseIf dtCFDI.Rows.Count = 0 Then

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the change to checked shows the two filters; unchecking does nothing, so the other
    ''' radio button's handler is what hides them.
    ''' </summary>
    Private Sub radNotas_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radNotas.CheckedChanged
        If radNotas.Checked = True Then
            chkActivas.Visible = True
            chkPagadas.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the active and paid filters when remissions are chosen, reversing
    ''' radNotas_CheckedChanged.
    ''' </summary>
    Private Sub radRemisiones_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radRemisiones.CheckedChanged
        If Me.radRemisiones.Checked = True Then
            Me.chkActivas.Visible = False
            Me.chkPagadas.Visible = False
        End If
    End Sub

    Private Sub txtVendedor_Load(sender As System.Object, e As System.EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Links a ticket's ID and reference to the register it came from.
    ''' </summary>
    Public Structure RTickets
        Public Caja As String
        Public ID As Long
        Public Referencia As String
    End Structure

    ''' <summary>
    ''' Pairs a register number with a path.
    ''' </summary>
    Public Structure DefineRutas
        Public Caja As Integer
        Public Ruta As String
    End Structure

    Private Structure T016

        Public Tasa0 As Double
        Public Tasa16 As Double

    End Structure

    ''' <summary>
    ''' Holds the same line fields that btnSort reads from the grid, including the optional ID and
    ''' reference.
    ''' </summary>
    Private Structure Temporal

        Public Cantidad As Double
        Public UMed As String
        Public Codigo As String
        Public Descripcion As String
        Public PDesc As Double
        Public Precio As Double
        Public PrecioLista As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public ID As Long
        Public Ref As String
        Public Tipo As String

    End Structure


    ''' <summary>
    ''' Describes how a header promotion applies: a price, discount or offer price, flags for
    ''' accumulating or replacing other promotions, and the documents it covers.
    ''' </summary>
    Public Structure PromoCabezas
        Public Clave As String
        Public Aplica As Boolean
        Public Precio As Double
        Public Descto As Double
        Public PrecioOferta As Double
        Public Acumulativa As Boolean
        Public Sustitutiva As Boolean
        Public Doctos() As String
    End Structure

    ''' <summary>
    ''' Holds one filled line's code, quantity, price, discount, tax rates and description.
    ''' </summary>
    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

End Class

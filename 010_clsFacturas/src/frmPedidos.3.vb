' Drives an order-capture form. It reads the chosen document type's behaviour from DEF_DOCTOS into
' form fields, and those fields steer focus, discounts and price entry. The item grid is filled in
' one of three ways: from referenced quotation lines (LLenaGrid then LLenaRenglonReferenciado per
' row), from a model XML file loaded by Importar, or from a remote order fetched as JSON. A pop-up
' price list is opened through tmrPosicionarPrecios and closed by RegresaPrecio, which writes the
' chosen price into the row saved in RengloPrecios. Cell moves go through the shared Renglon and
' Columna fields plus tmrPosicionar, and each grid change ends with Calculos and Totales.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System.Web

Partial Public Class frmPedidos
    Inherits Form

    ''' <summary>
    ''' Loads the behaviour of one document key. An empty key or a failed connection returns
    ''' silently and leaves every flag as it was. The flags stored here are read later:
    ''' CapturarDesctoPartidas by RegresaPrecio, and CapturarDesctoCabeza and CapturaVendedor
    ''' through the visibility of the discount and vendor boxes.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then Exit Sub

        Dim objConexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim dRow As DataRow
        Dim Tabla As DataTable

        If objConexion.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dim strSQL As String
        ' Doubling each quote keeps the key inside the SQL literal, so a key O'X is sent as
        ' 'O''X'.
        strSQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " & _
                    " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " & _
                    " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        Tabla = objConexion.LeerSQL(strSQL, Cnn)
        ' LeerSQL returns a DataTable, so the connection is closed before the row is read and the
        ' table is used offline.
        Cnn.Close()

        ' No DEF_DOCTOS row means the form cannot save. Accept is disabled, and imgSync_Click also
        ' checks that button before doing anything.
        If Tabla.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        txtUsuario.Texto = GlobalUsuario

        dRow = Tabla.Rows(0)

        ' The caption joins the key and the document name; key P1 with CONCEPTO "Pedido" shows
        ' "[P1] Pedido".
        Me.Text = "[" & Concepto & "] " & dRow("CONCEPTO")
        txtSerie.Texto = dRow("SERIE")
        txtFolio.Texto = dRow("FOLIO")

        CapturarDesctoCabeza = dRow("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = dRow("CAPTURA_DESC_PART")
        AfectaCtoPromedio = dRow("COSTO_PROMEDIO")
        AfectaUltCosto = dRow("ULTIMO_COSTO")
        CapturaVendedor = dRow("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = dRow("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = dRow("MODIFICAR_PRECIOS")
        LISTA_PRECIOS = dRow("LISTA_PRECIOS")

        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor

        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' LISTA_PRECIOS is 1-based and the combo index is 0-based, so list 3 selects index 2.
        ' Importar applies the same shift.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1


        SePuedeCancelar = dRow("CANCELABLE")

        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub

    ''' <summary>
    ''' Sets the target cell (row 0, CANTIDAD) before enabling tmrPosicionar.
    ''' txtDescuentoGeneral_Avanza and RegresaPrecio set Renglon and Columna the same way before
    ''' starting the timer.
    ''' </summary>
    Private Sub txtVendedor_Avanza() Handles txtVendedor.Avanza
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtVendedor_Load(sender As Object, e As EventArgs) Handles txtVendedor.Load

    End Sub

    ''' <summary>
    ''' Leaving the vendor box reloads the vendor data through DatosVendedor.
    ''' </summary>
    Private Sub txtVendedor_txtLostFocus() Handles txtVendedor.txtLostFocus
        DatosVendedor()
    End Sub

    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' The check is on the resolved client name, not the typed code, so a code that found no
        ' client also blocks opening the reference picker.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtCliente.Focus()
            Exit Sub
        End If

        Dim ofrmRefs As New frmReferencias
        ofrmRefs.Cliente = txtCliente.Texto
        ofrmRefs.Pedido = True
        ofrmRefs.txtNombreCliente.Texto = txtNombreCliente.Texto
        ofrmRefs.ShowDialog()

        If ofrmRefs.Ok = True Then
            Dim strDoctos As String
            ' Only numeric IDs survive ListaIDs, and the result is spliced into the IN clause
            ' below. An empty result means nothing usable was selected, so the method stops before
            ' connecting.
            strDoctos = ListaIDs(ofrmRefs.strID)

            If Len(strDoctos) = 0 Then Exit Sub

            Dim objConexion As New clsConexiones.clsConexiones
            Dim Cnn As New SqlConnection
            If objConexion.Conexion(Cnn) = False Then
                Exit Sub
            End If

            Dim tabla As New DataTable

            ' The grid Tag keeps the letter of the referenced document type for later code that
            ' reads it.
            Grid.Tag = ofrmRefs.TD

            If ofrmRefs.TD = "C" Then
                strTipo = "C"
                ' Only quotation lines with a pending quantity are returned, and CANTIDAD is the
                ' pending part: a line of 10 with 4 already linked arrives as 6, while a line with
                ' 10 linked is left out.
                tabla = objConexion.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], " & _
                                            "dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], " & _
                                            "dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                            " dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], " & _
                                            "dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                            " dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                                            " dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], " & _
                                            "dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  ," & _
                                            " dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,  " & _
                                            " dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], " & _
                                            "dbo.COTIZACIONES_PART.ENLAZADOS " & _
                                            " FROM  dbo.COTIZACIONES_CAB INNER JOIN " & _
                                            " dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN " & _
                                            " dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                            " WHERE dbo.COTIZACIONES_CAB.ID IN (" & strDoctos & ") AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", Cnn)
            ElseIf ofrmRefs.TD = "P" Then

            End If




            Cnn.Close()

            ' For a type other than "C", tabla is still the empty table created above. LLenaGrid
            ' then adds no rows but still recalculates the rows and the totals.
            LLenaGrid(tabla, ofrmRefs.TD)

            ofrmRefs = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Splits on commas, trims each piece and keeps only pieces that parse as Long. They are
    ''' rewritten with the invariant culture, so " 12, x,7 " becomes "12,7". Nothing as input, or
    ''' input with no valid piece, yields an empty string.
    ''' </summary>
    Private Function ListaIDs(ByVal Lista As String) As String
        Dim IDs As New System.Collections.Generic.List(Of String)
        If Lista Is Nothing Then Return ""
        For Each Elemento As String In Lista.Split(","c)
            Dim Valor As Long
            If Long.TryParse(Elemento.Trim(), Valor) Then
                IDs.Add(Valor.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", IDs.ToArray())
    End Function

    ''' <summary>
    ''' Writing starts at the row index equal to Rows.Count - 1, counted before the Add. With 3 rows
    ''' present and 2 referenced lines, the lines go into rows 2 and 3.
    ''' </summary>
    Private Sub LLenaGrid(tabla As DataTable, Ref As String)
        Dim CantRenglones As Integer = Grid.Rows.Count - 1
        ' DataGridViewRowCollection.Add(count) rejects a count below 1, so rows are added only
        ' when the query returned lines.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)
        For ren As Integer = 0 To tabla.Rows.Count - 1
            Dim ID As Long = tabla(ren)("ID")
            Dim Cod As String = tabla(ren)("CODIGO")
            Dim Cant As Double = tabla(ren)("CANTIDAD")
            Dim Precio As Double = tabla(ren)("PRECIO")
            ' Both prices come from the same PRECIO column, which the quotation query aliases from
            ' PRECIO_LISTA.
            Dim PrecioLista As Double = tabla(ren)("PRECIO")
            Dim PDsct As Double = tabla(ren)("%DESCTO")
            Dim Desc As String = tabla(ren)("DESCRIPCION")
            Dim PIEPS As Double = tabla(ren)("%IEPS")
            Dim PIVA As Double = tabla(ren)("%IVA")
            Dim UMed As String = tabla(ren)("UMED")

            LLenaRenglonReferenciado(Ref, ID, CantRenglones, Cant, Cod, Desc, UMed, Precio, PrecioLista, PDsct, PIEPS, PIVA)

            CantRenglones = CantRenglones + 1
        Next
        ' Each filled row already ran Calculos inside LLenaRenglonReferenciado. After AjustaGrid,
        ' rows from index 1 on are recalculated once more, and then the header totals are rebuilt.
        AjustaGrid()
        For x As Integer = 1 To Grid.Rows.Count - 1
            Calculos(x)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Writes one referenced line into a row that must already exist. The ID and REF columns are
    ''' created once, on first use, and keep the source line ID and the document-type letter for
    ''' that row. The row's amounts are then recalculated.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(Ref As String, ID As Long, Renglon As Integer, Cantidad As Double, Codigo As String, Descripcion As String, Umed As String, Precio As Double, PrecioLista As Double, PDesc As Double, PIEPS As Double, PIVA As Double)
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If

        Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid(Grid.Columns("REF").Index, Renglon).Value = Ref
        Calculos(Renglon)

    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        ' Sending TAB moves focus to the next control in tab order.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFecha_Load(sender As Object, e As EventArgs) Handles txtFecha.Load

    End Sub

    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        ' When the document type captures a vendor, the vendor box comes next. Otherwise focus
        ' jumps straight to the quantity of the first grid row.
        If txtVendedor.Visible = True Then
            txtVendedor.Enfoca()
            Exit Sub
        End If

        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        ' Keeps the value on entry so that leaving the box can tell whether it changed.
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        ' Prices are recalculated only on a real change: 5 to 5 does nothing, while 5 to 8 calls
        ' CambiaPrecios(True).
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim ExportarDialog As New OpenFileDialog
        ExportarDialog.Filter = "Archivos Modelo (*.mod)|*.mod"
        ' With CheckFileExists off, a typed name that does not exist is still returned. FileName
        ' stays empty when the dialog is dismissed, so the import is skipped.
        ExportarDialog.CheckFileExists = False
        ExportarDialog.Title = "Selección del archivo"
        ExportarDialog.ShowDialog()

        If ExportarDialog.FileName <> "" Then
            Dim Archivo As String = ExportarDialog.FileName
            Importar(Archivo)
            btnExportar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Loads a model document from a DataSet XML file. Table 0 is the header and only its first row
    ''' is used; table 1 holds the item lines. The grid is rebound to a new table built here, so it
    ''' loses its manual columns and becomes view-only.
    ''' </summary>
    Private Sub Importar(Archivo As String)
        CancelButton = btnCerrar

        txtFolio.Enabled = False
        txtTotal.Enabled = False

        Dim dsFactura As New DataSet
        dsFactura.ReadXml(Archivo)
        Dim tablaCab As DataTable = dsFactura.Tables(0)
        Dim tablaPart As DataTable = dsFactura.Tables(1)

        Dim dRow As DataRow
        Dim DrowNew As DataRow
        Dim dRowC As DataRow

        Dim TablaDoctos As DataTable


        dRow = tablaCab(0)
        TablaDoctos = New DataTable
        ' The document selector is fixed on its first entry and locked while a model is shown.
        cboDocumento.SelectedIndex = 0
        cboDocumento.Enabled = False
        Concepto = dRow("DOCUMENTO")
        cboPrecio.SelectedIndex = dRow("LISTA_PRECIOS") - 1
        strTipo = dRow("TIPO")

        ID = dRow("ID")
        txtFecha.Fecha = CDate(dRow("FECHA"))

        txtCliente.Texto = dRow("CLIENTE")

        ' VENDEDOR may be null in the file, so DBNull becomes an empty vendor. The other header
        ' fields are assigned directly.
        If dRow("VENDEDOR") IsNot DBNull.Value Then
            txtVendedor.Texto = dRow("VENDEDOR")
        Else
            txtVendedor.Texto = ""
        End If

        Dim Info As New clsProcedures.clsProcedures
        ' The client name is looked up from the code in the file rather than read from the file
        ' itself.
        dRowC = Info.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
        txtNombreCliente.Texto = dRowC("NOMBRE")
        Info = Nothing

        txtUsuario.Texto = dRow("USUARIO")
        txtSubTotal.Valor = dRow("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = dRow("DESCUENTO_MONTO")
        txtIVA.Valor = dRow("IVA")
        txtIEPS.Valor = dRow("IEPS")
        txtTotal.Valor = dRow("TOTAL")
        txtObservaciones.Text = dRow("OBSERVACIONES")

        ' Text columns are created without a type and hold strings. Numeric columns are typed
        ' Double with default 0. Column order here becomes grid column order once the table is
        ' bound.
        Dim TablaParts As New DataTable
        With TablaParts
            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")

            Dim columnPrecio As New DataColumn("PRECIO")
            columnPrecio.DataType = System.Type.GetType("System.Double")
            columnPrecio.DefaultValue = 0
            TablaParts.Columns.Add(columnPrecio)

            Dim column1 As New DataColumn("%DESCTO")
            column1.DataType = System.Type.GetType("System.Double")
            column1.DefaultValue = 0
            TablaParts.Columns.Add(column1)

            Dim columnPrecioSiva As New DataColumn("PREC_DESC")
            columnPrecioSiva.DataType = System.Type.GetType("System.Double")
            columnPrecioSiva.DefaultValue = 0
            TablaParts.Columns.Add(columnPrecioSiva)

            Dim columnIVA As New DataColumn("%IVA")
            columnIVA.DataType = System.Type.GetType("System.Double")
            columnIVA.DefaultValue = 0
            TablaParts.Columns.Add(columnIVA)

            Dim columnIEPS As New DataColumn("%IEPS")
            columnIEPS.DataType = System.Type.GetType("System.Double")
            columnIEPS.DefaultValue = 0
            TablaParts.Columns.Add(columnIEPS)

            Dim columnSubtotal As New DataColumn("SUBTOTAL")
            columnSubtotal.DataType = System.Type.GetType("System.Double")
            columnSubtotal.DefaultValue = 0
            TablaParts.Columns.Add(columnSubtotal)

            Dim columnDesc As New DataColumn("DESCUENTO")
            columnDesc.DataType = System.Type.GetType("System.Double")
            columnDesc.DefaultValue = 0
            TablaParts.Columns.Add(columnDesc)

            Dim columnSubtotalDesc As New DataColumn("SUB_DESC")
            columnSubtotalDesc.DataType = System.Type.GetType("System.Double")
            columnSubtotalDesc.DefaultValue = 0
            TablaParts.Columns.Add(columnSubtotalDesc)

            Dim columnIEPS2 As New DataColumn("IEPS")
            columnIEPS2.DataType = System.Type.GetType("System.Double")
            columnIEPS2.DefaultValue = 0
            TablaParts.Columns.Add(columnIEPS2)

            Dim columnIVA2 As New DataColumn("IVA")
            columnIVA2.DataType = System.Type.GetType("System.Double")
            columnIVA2.DefaultValue = 0
            TablaParts.Columns.Add(columnIVA2)

            Dim columnTotal As New DataColumn("TOTAL")
            columnTotal.DataType = System.Type.GetType("System.Double")
            columnTotal.DefaultValue = 0
            TablaParts.Columns.Add(columnTotal)


        End With


        ' dRow is reused as the loop variable over item lines. Lines with a quantity of 0 or less,
        ' or with an empty description, are not loaded.
        For Each dRow In tablaPart.Rows
            If dRow("CANTIDAD") > 0 And dRow.Item("DESCRIPCION") <> "" Then
                DrowNew = TablaParts.NewRow()
                DrowNew.Item("UMED") = dRow.Item("UMEDIDA")
                DrowNew.Item("CANTIDAD") = dRow.Item("CANTIDAD")
                DrowNew.Item("CODIGO") = dRow.Item("CODIGO")
                DrowNew.Item("DESCRIPCION") = dRow.Item("DESCRIPCION")


                DrowNew.Item("PRECIO") = dRow.Item("PRECIO_SIVA")
                DrowNew.Item("%DESCTO") = dRow.Item("DESCUENTO_PORC")
                DrowNew.Item("%IEPS") = dRow.Item("IEPS_PORC")
                DrowNew.Item("%IVA") = dRow.Item("IVA_PORC")

                ' PREC_DESC takes the same PRECIO_SIVA value as PRECIO, not a discounted price.
                DrowNew.Item("PREC_DESC") = dRow.Item("PRECIO_SIVA")
                DrowNew.Item("SUBTOTAL") = dRow.Item("SUBTOTAL_ANTES_DESC")
                DrowNew.Item("DESCUENTO") = dRow.Item("DESCUENTO")
                DrowNew.Item("SUB_DESC") = dRow.Item("SUBTOTAL_DESP_DESC")
                DrowNew.Item("IEPS") = dRow.Item("IEPS")
                DrowNew.Item("IVA") = dRow.Item("IVA")
                DrowNew.Item("TOTAL") = dRow.Item("TOTAL")

                TablaParts.Rows.Add(DrowNew)
            End If
        Next

        With Grid
            ' Unbinding and clearing the columns first removes columns added by hand, such as ID
            ' and REF, so only TablaParts columns remain.
            .DataSource = Nothing
            .Columns.Clear()

            .DataSource = TablaParts
            .Refresh()
            ' The grid cannot add, delete or edit rows from the keyboard here; a loaded model is
            ' shown for viewing only.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        btnCancelar.Visible = Cancelar

        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)

    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim oExp As New clsExportar

        ' CLng needs numeric folio text; any other text raises an InvalidCastException.
        oExp.Exportar("PEDIDOS", txtSerie.Texto, CLng(txtFolio.Texto))

        oExp = Nothing
    End Sub


    Private Sub txtDescuentoGeneral_Load(sender As Object, e As EventArgs) Handles txtDescuentoGeneral.Load

    End Sub

    Private Sub txtDoctoReferencia_Load(sender As Object, e As EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    Private Sub tmrPosicionarPrecios_Tick(sender As Object, e As EventArgs) Handles tmrPosicionarPrecios.Tick
        ' Both timers are stopped so neither fires again while the price pop-up is open. The
        ' current row is saved because focus then moves to gridPrecios.
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        RengloPrecios = Grid.CurrentRow.Index

        CargarPrecios(strCodigoPrecios)
        ' CargarPrecios leaves gridPrecios without columns when it cannot connect, and then no
        ' pop-up is shown.
        If gridPrecios.Columns.Count = 0 Then Exit Sub
        Dim rect As Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        ' The cell rectangle is relative to the grid, so the grid position is added. A cell at
        ' (120,40) in a grid placed at (10,100) puts the panel at (130,140).
        panelPrecios.Location = New Point(rect.Location.X + Grid.Location.X, rect.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        gridPrecios.CurrentCell = gridPrecios(0, 0)
    End Sub

    ''' <summary>
    ''' Shows the item's five price lists as a one-column grid, one row per list in order 1 to 5.
    ''' Only the first row of the query result is read.
    ''' </summary>
    Private Sub CargarPrecios(Codigo As String)
        Dim objConexion As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim dRow As DataRow
        Dim Cnn As New SqlConnection
        Dim Valores(0) As Object
        If objConexion.Conexion(Cnn) = False Then
            gridPrecios.Columns.Clear()
            Exit Sub
        End If
        Tabla = objConexion.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Cnn)
        Cnn.Close()

        dRow = Tabla.Rows(0)
        With gridPrecios
            .Columns.Clear()
            .Rows.Clear()
            .Columns.Add("Precio", "Precio")
            Valores(0) = dRow(0)   'Lista de Precio 1
            .Rows.Add(Valores)
            Valores(0) = dRow(1)   'Lista de Precio 2
            .Rows.Add(Valores)
            Valores(0) = dRow(2)   'Lista de Precio 3
            .Rows.Add(Valores)
            Valores(0) = dRow(3)   'Lista de Precio 4
            .Rows.Add(Valores)
            Valores(0) = dRow(4)   'Lista de Precio 5
            .Rows.Add(Valores)
            .Refresh()
            .Focus()
        End With

    End Sub

    Private Sub gridPrecios_KeyDown(sender As Object, e As KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking Enter handled keeps the price grid from moving to the next row before the
            ' current one is taken.
            e.Handled = True
            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub gridPrecios_LostFocus(sender As Object, e As EventArgs) Handles gridPrecios.LostFocus
        ' Any loss of focus closes the pop-up, whether or not a price was chosen.
        panelPrecios.Visible = False
    End Sub

    Private Sub gridPrecios_DoubleClick(sender As Object, e As EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()
    End Sub

    ''' <summary>
    ''' Copies the selected price into the row saved in RengloPrecios and recalculates it. If the
    ''' document type captures line discounts, the next stop is %DESCTO on the same row with editing
    ''' started. Otherwise it is CANTIDAD on the next row, so a price picked on row 3 moves to row
    ''' 4. Totals are refreshed last.
    ''' </summary>
    Private Sub RegresaPrecio()
        Dim Precio As Double = gridPrecios(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Grid(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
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

    Private Sub btnExtras_Click(sender As Object, e As EventArgs)
        Dim ofrmDatosExtras As New frmExtras

        ofrmDatosExtras.Serie = txtSerie.Texto
        ' The extras form opens modelessly with the current series, folio and document ID under
        ' type "PED". A non-numeric folio fails in CLng.
        ofrmDatosExtras.Folio = CLng(txtFolio.Texto)
        ofrmDatosExtras.IDDocto = ID
        ofrmDatosExtras.Tipo = "PED"
        ofrmDatosExtras.Show()
    End Sub

    Private Sub imgSync_Click(sender As Object, e As EventArgs)
        ' Nothing is pulled unless the document type loaded correctly and Accept is enabled.
        If btnAceptar.Enabled = False Then
            Exit Sub
        End If

        IDP = 0

        ' EMPRESA from Conf.ini in the application folder prefixes the remote table name, so an
        ' empty value stops the pull.
        Dim Empresa As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        If Empresa = "" Then
            Exit Sub
        End If

        ' The objects returned by Tardio are typed As Object, so their members, such as Ok, ID and
        ' LeerSQL, are resolved at run time.
        Dim ofrmBaja As Object = Tardio("clsPOS.frmBajaPedido")
        ofrmBaja.ShowDialog()
        If ofrmBaja.Ok = True Then

            IDP = ofrmBaja.ID
            ' Notes become the remote reference and notes joined by a slash, for example
            ' "R15/urgent".
            txtObservaciones.Text = ofrmBaja.Referencia & "/" & ofrmBaja.Observaciones

            Dim strWsUrl As String = "SELECT CODIGO, CANTIDAD, PRECIO " &
                " FROM " & Empresa & "_DETALLE_PEDIDOS WHERE IDPEDIDO= " & IDP & " ORDER BY ID"

            Dim wsDatos As Object = Tardio("clsPOS.ws.wsPedidosOff")
            Dim strDatos As String

            ' The query text goes to the service as a string. The JSON reply is read as a DataSet,
            ' and its first table holds the lines ordered by ID.
            strDatos = wsDatos.LeerSQL(strWsUrl)
            Dim dsDetalle As DataSet = JsonConvert.DeserializeObject(Of DataSet)(strDatos)

            Dim tablaDet As DataTable = dsDetalle.Tables(0)
            LLenaGridWS(tablaDet)

            ofrmBaja = Nothing
            ' After a remote order is loaded, the grid and the price-list selector are locked, and
            ' the client data is refreshed from the current client code.
            Grid.Enabled = False
            cboPrecio.Enabled = False
            DatosCliente()

            btnAceptar.Focus()
        Else
        End If
    End Sub

End Class

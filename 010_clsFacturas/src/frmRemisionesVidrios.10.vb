' Builds the grid of a glass-trade delivery note, turns each line's entries into amounts and
' document totals, and records what the note uses up from the documents it came from. ColumnasGrid
' creates the columns by name and then hands over to AjustaGrid for saved widths and money
' formats. Every later step looks cells up by those names. Calculos fills one line's computed
' columns and ends by calling Totales, which sums the item grid together with gridDescuento into
' the header boxes. ActualizaPartida and CreaCargo run on the connection and transaction the
' caller passes, so their writes succeed or fail together with the save that opened that
' transaction.
Imports System.Data.SqlClient

''' <summary>
''' Members of the glass-trade delivery note that its other pieces call. This form is the delivery note
''' (frmRemisiones) with the glass columns of the glass-trade invoice (frmFacturasVidrios): ColumnasGrid,
''' Calculos and Totales are the glass invoice's (without its second and third line discounts and its cost
''' check, which this form does on saving); the grid layout, recalculation, links to orders and quotes and the
''' receivables charge are the delivery note's.
''' </summary>
Partial Public Class frmRemisionesVidrios

    ''' <summary>
    ''' Builds the editable grid for a new delivery note. Numeric columns are typed Double, and their
    ''' NullValue makes an empty cell display 0 or 0.00 instead of blank. Later code finds columns
    ''' by these names, so renaming one breaks those lookups.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            ' Clearing first means a second call rebuilds the layout instead of adding a second
            ' set of columns with the same names.
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("TIPO", "TIPO")
            .Columns.Add("UMED", "UMED")
            ' Typed as Double so that a value typed in the cell is parsed into a number when it is
            ' committed, and Calculos and Totales receive numbers rather than text.
            Dim CANTIDAD As New DataGridViewTextBoxColumn
            CANTIDAD.DefaultCellStyle.NullValue = "0"
            CANTIDAD.HeaderText = "CANTIDAD"
            CANTIDAD.Name = "CANTIDAD"
            CANTIDAD.ValueType = Type.GetType("System.Double")
            .Columns.Add(CANTIDAD)
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            Dim ALTO As New DataGridViewTextBoxColumn
            ALTO.DefaultCellStyle.NullValue = "0"
            ALTO.HeaderText = "ALTO"
            ALTO.Name = "ALTO"
            ALTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(ALTO)
            Dim ANCHO As New DataGridViewTextBoxColumn
            ANCHO.DefaultCellStyle.NullValue = "0"
            ANCHO.HeaderText = "ANCHO"
            ANCHO.Name = "ANCHO"
            ANCHO.ValueType = Type.GetType("System.Double")
            .Columns.Add(ANCHO)
            Dim MTS As New DataGridViewTextBoxColumn
            MTS.DefaultCellStyle.NullValue = "0"
            MTS.HeaderText = "MTS"
            MTS.Name = "MTS"
            MTS.ValueType = Type.GetType("System.Double")
            .Columns.Add(MTS)

            Dim PRECIO As New DataGridViewTextBoxColumn
            PRECIO.DefaultCellStyle.NullValue = "0.00"
            PRECIO.HeaderText = "PRECIO"
            PRECIO.Name = "PRECIO"
            PRECIO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO)
            Dim PORCDESCTO As New DataGridViewTextBoxColumn
            PORCDESCTO.DefaultCellStyle.NullValue = "0"
            PORCDESCTO.HeaderText = "%DESCTO"
            PORCDESCTO.Name = "%DESCTO"
            PORCDESCTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCDESCTO)

            Dim PRECDESC As New DataGridViewTextBoxColumn
            PRECDESC.DefaultCellStyle.NullValue = "0.00"
            PRECDESC.HeaderText = "PREC_DESC"
            PRECDESC.Name = "PREC_DESC"
            PRECDESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECDESC)
            Dim PORCIVA As New DataGridViewTextBoxColumn
            PORCIVA.DefaultCellStyle.NullValue = "0"
            PORCIVA.HeaderText = "%IVA"
            PORCIVA.Name = "%IVA"
            PORCIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCIVA)
            Dim PORCIEPS As New DataGridViewTextBoxColumn
            PORCIEPS.DefaultCellStyle.NullValue = "0"
            PORCIEPS.HeaderText = "%IEPS"
            PORCIEPS.Name = "%IEPS"
            PORCIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(PORCIEPS)
            Dim SUBTOTAL As New DataGridViewTextBoxColumn
            ' AjustaGrid later replaces this N2 format with #,##0.00 on the amount columns; both
            ' formats show two decimals.
            SUBTOTAL.DefaultCellStyle.Format = "N2"
            SUBTOTAL.DefaultCellStyle.NullValue = "0.00"
            SUBTOTAL.HeaderText = "SUBTOTAL"
            SUBTOTAL.Name = "SUBTOTAL"
            SUBTOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(SUBTOTAL)
            Dim DESCUENTO As New DataGridViewTextBoxColumn
            DESCUENTO.DefaultCellStyle.Format = "N2"
            DESCUENTO.DefaultCellStyle.NullValue = "0.00"
            DESCUENTO.HeaderText = "DESCUENTO"
            DESCUENTO.Name = "DESCUENTO"
            DESCUENTO.ValueType = Type.GetType("System.Double")
            .Columns.Add(DESCUENTO)
            Dim SUBDESC As New DataGridViewTextBoxColumn
            SUBDESC.DefaultCellStyle.Format = "N2"
            SUBDESC.DefaultCellStyle.NullValue = "0.00"
            SUBDESC.HeaderText = "SUB_DESC"
            SUBDESC.Name = "SUB_DESC"
            SUBDESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(SUBDESC)
            Dim IEPS As New DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.Format = "N2"
            IEPS.DefaultCellStyle.NullValue = "0.00"
            IEPS.HeaderText = "IEPS"
            IEPS.Name = "IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)
            Dim IVA As New DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.Format = "N2"
            IVA.DefaultCellStyle.NullValue = "0.00"
            IVA.HeaderText = "IVA"
            IVA.Name = "IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)
            Dim TOTAL As New DataGridViewTextBoxColumn
            TOTAL.DefaultCellStyle.Format = "N2"
            TOTAL.DefaultCellStyle.NullValue = "0.00"
            TOTAL.HeaderText = "TOTAL"
            TOTAL.Name = "TOTAL"
            TOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(TOTAL)
            ' These widths are only defaults: AjustaGrid overrides any column whose width is saved
            ' in REMISIONES.ini.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("TIPO").Width = 35
            .Columns("ALTO").Width = 35
            .Columns("ANCHO").Width = 35
            .Columns("MTS").Width = 35
            .Columns("%IEPS").Width = 35
            ' AjustaGrid runs only after ABAJO has been added, so a saved width for ABAJO is
            ' applied too, even though the column stays hidden.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False
            AjustaGrid()
            For Each column As DataGridViewColumn In .Columns
                ' Programmatic sort mode stops a header click from reordering the rows. Rows
                ' therefore stay in the order they were entered, which the edit checks that look
                ' at the previous row depend on.
                column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Applies saved column widths and then the money formatting. Each column's name is a key in
    ''' the DATOS section of REMISIONES.ini in the program folder. The default "-1" marks a missing
    ''' key and leaves the width set in ColumnasGrid. For example, PRECIO=90 gives that column a
    ''' width of 90, while no key keeps its current width. Every column is looked up, hidden ones
    ''' included.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Wid As Integer
        Dim Ancho As String
        For a As Integer = 0 To Grid.Columns.Count - 1
            Ancho = Grid.Columns.Item(a).Name
            Wid = CInt(Val(ObtenerDatosIni(AppPath() & "\REMISIONES.ini", "DATOS", Ancho, "-1")))
            If Wid <> -1 Then
                Grid.Columns.Item(a).Width = Wid
            End If
        Next

        With Grid
            ' Adds thousands separators and right alignment to the eight money columns, so their
            ' amounts line up by the decimal point.
            For Each Col As String In New String() {"PRECIO", "PREC_DESC", "SUB_DESC", "SUBTOTAL", "DESCUENTO", "IVA", "IEPS", "TOTAL"}
                .Columns.Item(Col).DefaultCellStyle.Format = "#,##0.00"
                .Columns.Item(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' These six computed columns are hidden, but Calculos still fills them and Totales
            ' still reads them, so hiding them changes no amount.
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False
            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Recomputes the line at row index Renglon and then the document totals. Empty (DBNull) cells
    ''' count as 0, and an empty TIPO counts as no type. The clsCalculos object receives the price,
    ''' quantity, discount percent and the two tax rates. Its results are written back into
    ''' PREC_DESC and the hidden computed columns.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)

        Dim Calculo As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        Dim Tipo As String

        If Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value Is DBNull.Value Then Tipo = "" Else Tipo = Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value
        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then Calculo.Precio = 0 Else Calculo.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then Calculo.Cantidad = 0 Else Calculo.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then Calculo.PDesc = 0 Else Calculo.PDesc = Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value



        ' The rates keep their decimals, so a rate of 8.5 is used as 8.5.
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then Calculo.IVA = 0 Else Calculo.IVA = CDbl(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then Calculo.IEPS = 0 Else Calculo.IEPS = CDbl(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)

        ' Only when chkIVA is hidden is the grid price passed through PrecioMENOSIVA with the
        ' line's IEPS and IVA rates before the calculation. The later PrecioMASIVA step on the
        ' discounted price runs in both cases.
        If Not chkIVA.Visible Then
            Calculo.Precio = PrecioMENOSIVA(Calculo.Precio, Calculo.IEPS, Calculo.IVA)
        End If

        ' Glass types "V" and "T" are priced by area. MTS becomes ALTO × ANCHO, and the quantity
        ' sent to the calculation is pieces × MTS. For example, 3 pieces of 1.2 by 0.5 give an MTS
        ' of 0.6 and a calculated quantity of 1.8. Type "P" and every other type keep the quantity
        ' as entered and leave MTS untouched.
        Select Case Tipo
            Case "V"
                Grid.Item(Grid.Columns("MTS").Index, Renglon).Value = Grid.Item(Grid.Columns("ALTO").Index, Renglon).Value * Grid.Item(Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Grid.Item(Grid.Columns("MTS").Index, Renglon).Value)
            Case "T"
                Grid.Item(Grid.Columns("MTS").Index, Renglon).Value = Grid.Item(Grid.Columns("ALTO").Index, Renglon).Value * Grid.Item(Grid.Columns("ANCHO").Index, Renglon).Value
                Calculo.Cantidad = Calculo.Cantidad * CDbl(Grid.Item(Grid.Columns("MTS").Index, Renglon).Value)
            Case "P"
        End Select


        Resultados = Calculo.Calculos
        ' This step runs whatever the state of chkIVA, so PREC_DESC always goes through
        ' PrecioMASIVA with the line's two rates.
        Resultados.PrecioConDesc = PrecioMASIVA(Resultados.PrecioConDesc, Calculo.IEPS, Calculo.IVA)
        '============================== P R E C I O   c o n   D E S C T O

        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        ' Totales sums these hidden cells, so they must be written before it is called below.
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total

        ' Totales runs after every single line, so RecalcularTodo recomputes the totals once per
        ' line and then once more at its end.
        Totales()


        'el objetivo es calcular los importes de cada partida
        'luego se llama la funcion Totales

    End Sub

    ''' <summary>
    ''' Sums the computed columns of every row of Grid and of gridDescuento into the five header
    ''' boxes. PoliticasPartidas and PoliticasKitts run first, so anything they change in the grids
    ''' is already included in the sums. Cells holding DBNull are skipped, and all other values go
    ''' through Val. For example, two lines whose TOTAL cells hold 116 and 58, with an empty
    ''' gridDescuento, give a txtTotal of 174.
    ''' </summary>
    Private Sub Totales()

        PoliticasPartidas()
        PoliticasKitts()

        Dim Subtotal As Double
        Dim Descuento As Double
        Dim IEPS As Double
        Dim IVA As Double
        Dim Total As Double

        Dim a%

        'aqui va el sumador
        For a = 0 To Grid.Rows.Count - 1
            If Not (Grid.Item(Grid.Columns("SUBTOTAL").Index, a).Value Is DBNull.Value) Then Subtotal = Subtotal + Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("IVA").Index, a).Value Is DBNull.Value) Then IVA = IVA + Val(Grid.Item(Grid.Columns("IVA").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("IEPS").Index, a).Value Is DBNull.Value) Then IEPS = IEPS + Val(Grid.Item(Grid.Columns("IEPS").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("DESCUENTO").Index, a).Value Is DBNull.Value) Then Descuento = Descuento + Val(Grid.Item(Grid.Columns("DESCUENTO").Index, a).Value)
            If Not (Grid.Item(Grid.Columns("TOTAL").Index, a).Value Is DBNull.Value) Then Total = Total + Val(Grid.Item(Grid.Columns("TOTAL").Index, a).Value)

        Next

        ' Rows of gridDescuento are added exactly like the item lines: their cells are summed as
        ' they stand, with no change of sign.
        For a = 0 To gridDescuento.Rows.Count - 1
            If Not (gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, a).Value Is DBNull.Value) Then Subtotal = Subtotal + Val(gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("IVA").Index, a).Value Is DBNull.Value) Then IVA = IVA + Val(gridDescuento.Item(gridDescuento.Columns("IVA").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("IEPS").Index, a).Value Is DBNull.Value) Then IEPS = IEPS + Val(gridDescuento.Item(gridDescuento.Columns("IEPS").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, a).Value Is DBNull.Value) Then Descuento = Descuento + Val(gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, a).Value)
            If Not (gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, a).Value Is DBNull.Value) Then Total = Total + Val(gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, a).Value)

        Next

        ' The totals start from zero on every call rather than being adjusted step by step, so
        ' after removing a line only another call is needed.
        txtSubTotal.Valor = Subtotal
        txtDescuento.Valor = Descuento
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtTotal.Valor = Total

    End Sub

    ''' <summary>Applies the general discount to every line and recalculates it.</summary>
    Private Sub RecalcularTodo()
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            ' Overwrites each line's own %DESCTO with the general discount, including any discount
            ' typed on that line.
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
        Totales()
    End Sub

    ''' <summary>Adds the delivered quantity to the linked order or quote line.</summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SqlCommand
        Dim Tabla As String = ""
        ' Ref picks the line table: P for orders, C for quotes and R for delivery notes. The table
        ' name is the only part of the statement that is not passed as a parameter.
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If

        ' ENLAZADOS grows by the delivered quantity. For example, on an order line of 10 with 4
        ' already linked, delivering 6 brings ENLAZADOS to 10. The reference lookup offers only
        ' lines whose ENLAZADOS is below CANTIDAD, so this line no longer appears there.
        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SqlCommand(sql, cnl)
        ' Because the command runs inside the caller's transaction, a failed save rolls this
        ' update back with the rest.
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        ' Only orders also lower the product's PENDXSURTIR by the same quantity; quotes and
        ' delivery notes leave the inventory untouched here. A code of Nothing is sent as an empty
        ' string.
        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SqlCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The receivables charge of this delivery note (008 clsCxC, reached late-bound).</summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String

        ' When receivables posting is switched off globally, no charge is made and an empty string
        ' is returned.
        If gloAfectarCxC = False Then
            Return ""
        End If
        ' The missing-concept check applies only when AfectaCxC is true. When it is false, the
        ' charge is still created with whatever ConceptoCxC holds.
        If AfectaCxC And ConceptoCxC = "" Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Return ""
        End If

        ' The receivables class is created by name through Tardio and called late-bound, so a
        ' wrong member name or argument list fails only at run time.
        Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        ' The document reference is the series and folio joined by a hyphen; for example, series A
        ' and folio 125 give A-125. The amount is txtTotal, so the totals must be current before
        ' the save calls this. The call's result string is returned unchanged.
        Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto, "", 0, False, False, "A", 0, False, "", "", False, "R")
        clsCargo = Nothing
        Return Msg1
    End Function

End Class

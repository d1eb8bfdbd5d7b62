' Builds and formats the invoice form's discount grid and applies header and per-item promotions
' to shared form state. ColumnasGridDescuento rebuilds gridDescuento's columns and then calls
' AjustaGridDescuento, which applies widths from FACTURA.ini to Grid's columns and then sets
' formats and hides columns on gridDescuento. PoliticaCabeza reads a flag from Conf.ini and looks
' up NotaActual in PromoCabeza to set a price level or a general discount, then calls
' RecalcularTodo. RestaTodasPromociones subtracts a quantity and its amount from the PromoPart
' entries. Both promotion arrays are walked from index 1.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports clsFacturas.clsFiltroVistas
Imports Microsoft.VisualBasic.PowerPacks
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds gridDescuento with 18 columns in a fixed order: RENGLON, UMED, CANTIDAD, CODIGO,
    ''' DESCRIPCION, PRECIO, %DESCTO, PREC_DESC, %IVA, %IEPS, SUBTOTAL, DESCUENTO, SUB_DESC, IVA,
    ''' IEPS, TOTAL, POLITICA, TIPO. Code elsewhere finds these columns by name, so renaming one
    ''' here means changing every lookup too.
    ''' </summary>
    Private Sub ColumnasGridDescuento()
        With gridDescuento
            Dim desCantK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desSubtotK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desDescK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desIvaK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desIepsK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desTotalK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desPrecioK As System.Windows.Forms.DataGridViewTextBoxColumn
            Dim desSubtoDesK As DataGridViewTextBoxColumn
            Dim desPrecioDesK As DataGridViewTextBoxColumn
            Dim desIvaPK As DataGridViewTextBoxColumn
            Dim desIepsPK As DataGridViewTextBoxColumn
            Dim desDescPK As DataGridViewTextBoxColumn
            Dim desColumna As DataGridViewColumn
            ' Clearing first means that calling this again rebuilds the columns instead of
            ' appending a second set.
            .Columns.Clear()

            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            desCantK = New DataGridViewTextBoxColumn()
            ' NullValue only sets what a null cell displays; it does not store a 0 in the cell.
            desCantK.DefaultCellStyle.NullValue = "0"
            desCantK.HeaderText = "CANTIDAD"
            desCantK.Name = "CANTIDAD"
            ' The Double ValueType makes the grid parse typed text as a number, so numeric columns
            ' hold Double values rather than strings.
            desCantK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desCantK)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            desPrecioK = New DataGridViewTextBoxColumn()
            desPrecioK.DefaultCellStyle.NullValue = "0.00"
            desPrecioK.HeaderText = "PRECIO"
            desPrecioK.Name = "PRECIO"
            desPrecioK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desPrecioK)

            desDescPK = New DataGridViewTextBoxColumn()
            desDescPK.DefaultCellStyle.NullValue = "0"
            desDescPK.HeaderText = "%DESCTO"
            desDescPK.Name = "%DESCTO"
            desDescPK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desDescPK)

            desPrecioDesK = New DataGridViewTextBoxColumn()
            desPrecioDesK.DefaultCellStyle.NullValue = "0.00"
            desPrecioDesK.HeaderText = "PREC_DESC"
            desPrecioDesK.Name = "PREC_DESC"
            desPrecioDesK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desPrecioDesK)

            desIvaPK = New DataGridViewTextBoxColumn()
            desIvaPK.DefaultCellStyle.NullValue = "0"
            desIvaPK.HeaderText = "%IVA"
            desIvaPK.Name = "%IVA"
            desIvaPK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desIvaPK)

            desIepsPK = New DataGridViewTextBoxColumn()
            desIepsPK.DefaultCellStyle.NullValue = "0"
            desIepsPK.HeaderText = "%IEPS"
            desIepsPK.Name = "%IEPS"
            desIepsPK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desIepsPK)

            desSubtoDesK = New DataGridViewTextBoxColumn()
            ' This N2 format is later replaced by the "##,##0.00" format that AjustaGridDescuento
            ' sets on the same column.
            desSubtoDesK.DefaultCellStyle.Format = "N2"
            desSubtoDesK.DefaultCellStyle.NullValue = "0.00"
            desSubtoDesK.HeaderText = "SUBTOTAL"
            desSubtoDesK.Name = "SUBTOTAL"
            desSubtoDesK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desSubtoDesK)

            desDescK = New DataGridViewTextBoxColumn()
            desDescK.DefaultCellStyle.Format = "N2"
            desDescK.DefaultCellStyle.NullValue = "0.00"
            desDescK.HeaderText = "DESCUENTO"
            desDescK.Name = "DESCUENTO"
            desDescK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desDescK)

            desSubtotK = New DataGridViewTextBoxColumn()
            desSubtotK.DefaultCellStyle.Format = "N2"
            desSubtotK.DefaultCellStyle.NullValue = "0.00"
            desSubtotK.HeaderText = "SUB_DESC"
            desSubtotK.Name = "SUB_DESC"
            desSubtotK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desSubtotK)

            desIvaK = New DataGridViewTextBoxColumn()
            desIvaK.DefaultCellStyle.Format = "N2"
            desIvaK.DefaultCellStyle.NullValue = "0.00"
            desIvaK.HeaderText = "IVA"
            desIvaK.Name = "IVA"
            desIvaK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desIvaK)

            desIepsK = New DataGridViewTextBoxColumn()
            desIepsK.DefaultCellStyle.Format = "N2"
            desIepsK.DefaultCellStyle.NullValue = "0.00"
            desIepsK.HeaderText = "IEPS"
            desIepsK.Name = "IEPS"
            desIepsK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desIepsK)

            desTotalK = New DataGridViewTextBoxColumn()
            desTotalK.DefaultCellStyle.Format = "N2"
            desTotalK.DefaultCellStyle.NullValue = "0.00"
            desTotalK.HeaderText = "TOTAL"
            desTotalK.Name = "TOTAL"
            desTotalK.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(desTotalK)


            .Columns.Add("POLITICA", "POLITICA")
            .Columns.Add("TIPO", "TIPO")

            ' Widths are in pixels, and only these five narrow columns get a fixed width here.
            .Columns.Item("RENGLON").Width = 20
            .Columns.Item("UMED").Width = 35
            .Columns.Item("%DESCTO").Width = 35
            .Columns.Item("%IVA").Width = 35
            .Columns.Item("%IEPS").Width = 35

            ' This must run after every column has been added, because Columns.Item(name) returns
            ' Nothing for a missing name and the next .DefaultCellStyle access would then throw.
            AjustaGridDescuento()

            ' With Programmatic mode, clicking a header no longer sorts the rows, so any sorting
            ' has to come from code.
            For Each desColumna In .Columns
                desColumna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    Private Sub AjustaGridDescuento()
        'Este metodo se usa para setear los campos del grid desde fuera
        'y no ajustarlos porque salen de un archivo INI y esos valores meten informaicon no necesaria
        'este metodo ademas pone los campos ocultos, para eso usar el archivo INI
        Dim ColumnaAc As Integer
        Dim NomColumna As String
        Dim Ancho As Integer
        ' The loop walks Grid's columns, not gridDescuento's, and looks each column name up as a
        ' key in the DATOS section. The "-1" default marks a missing key, and in that case the
        ' width is left as it is.
        For ColumnaAc = 0 To Grid.Columns.Count - 1
            NomColumna = Grid.Columns(ColumnaAc).Name
            ' Val reads only the leading number, so "80px" gives 80, and CInt then rounds any
            ' fraction.
            Ancho = CInt(Val(modFacturas.ObtenerDatosIni(modFacturas.AppPath() & "\FACTURA.ini", "DATOS", NomColumna, "-1")))
            If Ancho <> -1 Then
                Grid.Columns(ColumnaAc).Width = Ancho
            End If
        Next
        With gridDescuento
            ' "#,##0.00" adds thousands separators and two decimals, so 1234.5 shows as
            ' "1,234.50". The "##,##0.00" pattern below produces the same output.
            .Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'Columnas en las que no se modifica la informacion
            .Columns.Item("PREC_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns.Item("SUBTOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("DESCUENTO").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns.Item("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns.Item("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            'escondimos las columnas que no nos interesa enseñar
            .Columns.Item("%IVA").Visible = False
            .Columns.Item("%IEPS").Visible = False
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False
            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
            .Columns.Item("POLITICA").Visible = False
        End With
    End Sub

    Private Sub PoliticaCabeza()
        Dim I As Integer, J As Integer
        Dim Res As Boolean
        ' The key defaults to "False". Res is True, and the method exits, unless the key holds
        ' "True" or a non-zero number. A value that is not boolean or numeric makes CBool throw.
        Res = Not CBool(modFacturas.ObtenerDatosIni(modFacturas.AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", CStr(False)))
        If Res Then Exit Sub

        ' UBound returns 0 when only element 0 exists, so in that case both loops are skipped and
        ' the code falls through to the reset below.
        For I = 1 To UBound(PromoCabeza)
            For J = 1 To UBound(PromoCabeza(I).Doctos)
                ' Only the first promotion listing the current note is applied.
                If NotaActual = PromoCabeza(I).Doctos(J) Then
                    ' A price level takes precedence over a discount. If both are 0, nothing
                    ' changes, but the totals are still recalculated.
                    If PromoCabeza(I).Precio > 0.0 Then
                        ' Precio holds a 1-based price level, so Precio 2 gives PrecioActual 2 and
                        ' selects index 1 in cboPrecio.
                        PrecioActual = CInt(PromoCabeza(I).Precio)
                        cboPrecio.SelectedIndex = PrecioActual - 1
                    ElseIf PromoCabeza(I).Descto > 0 Then
                        txtDescuentoGeneral.Valor = PromoCabeza(I).Descto
                    End If

                    ' Exiting here skips the no-match reset below.
                    RecalcularTodo()
                    Exit Sub
                End If
            Next J
        Next I

        'Si no encontramos la politica ponemos el descuento a 0
        txtDescuentoGeneral.Valor = 0
        ' Reselects the price level already in PrecioActual. If PrecioActual is 0, SelectedIndex
        ' becomes -1, which clears the selection.
        cboPrecio.SelectedIndex = PrecioActual - 1
        RecalcularTodo()
    End Sub

    ''' <summary>
    ''' Every PromoPart entry that lists Codigo is reduced, not only the first. A code listed twice
    ''' in one entry is subtracted twice. For example, Acumulado 3 at Precio 10 lowers Acumulados by
    ''' 3 and MontoReal by 30.
    ''' </summary>
    Private Sub RestaTodasPromociones(ByVal Codigo As String, ByVal Acumulado As Double, ByVal Precio As Double)
        Dim I As Integer, J As Integer
        For I = 1 To UBound(PromoPart)
            For J = 1 To UBound(PromoPart(I).Codigos)
                If PromoPart(I).Codigos(J) = Codigo Then
                    PromoPart(I).Acumulados = PromoPart(I).Acumulados - Acumulado
                    PromoPart(I).MontoReal = PromoPart(I).MontoReal - (Acumulado * Precio)
                End If
            Next J
        Next I
    End Sub


End Class

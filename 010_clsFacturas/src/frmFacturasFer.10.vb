' Stamps the open invoice as a CFDI (CFDI is the electronic invoice format used in Mexico) through
' a late-bound timbrado object, and builds the layout of the line-item grid. btnCFDI_Click does
' its steps in a fixed order. It validates the customer, writes the place of issue to the EMPRESA
' table and possibly the RFC to Conf.ini, and folds negative-price promotion rows into the
' DESCUENTO cell of a line the user picks. It then copies the remaining grid rows into a DataTable
' and totals them, and hands everything to the stamping object. The grid columns created by
' ColumnasGrid are looked up by name in the click handler, so the two must keep the same names.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports clsCalculos.clsCalculos


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Persists its changes as it goes, so an early Exit Sub after the EMPRESA update or the
    ''' Conf.ini write leaves those changes in place.
    ''' </summary>
    Private Sub btnCFDI_Click(sender As Object, e As System.EventArgs) Handles btnCFDI.Click

        Dim pro As New clsProcedures.clsProcedures
        ' When the customer check returns False, nothing has been written yet and the handler
        ' stops.
        If pro.ValidaCliente100(Me.txtCliente.Texto) = False Then Exit Sub

        ' Picks one of two fixed LUGAREXPEDICION values for the EMPRESA table from the radio
        ' buttons. Each branch opens its own connection, runs one update and closes it. A failed
        ' connection ends the handler before any stamping.
        If radPoncho.Checked = True Or radMemo.Checked = True Then
            Dim CONEXION As New clsConexiones.clsConexiones
            Dim GENERICA As New SqlClient.SqlConnection
            If CONEXION.Conexion(GENERICA) = False Then Exit Sub
            CONEXION.EjecutaSQL("Update EMPRESA SET LUGAREXPEDICION ='47755'", GENERICA)
            GENERICA.Close()
        Else
            Dim CONEXION As New clsConexiones.clsConexiones
            Dim GENERICA As New SqlClient.SqlConnection
            If CONEXION.Conexion(GENERICA) = False Then Exit Sub
            CONEXION.EjecutaSQL("Update EMPRESA SET LUGAREXPEDICION ='47190'", GENERICA)
            GENERICA.Close()
        End If


        ' The columns are added by name only, so each DataColumn is of type String. The grid
        ' values stored in them are converted to text.
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim nRow As Integer
        Dim Partida As Integer
        Dim SubTOTAL As Double = 0


        ' The set of DataTable columns depends on CFDI33. Only the CFDI33 branch below fills rows.
        ' With CFDI33 off, DT keeps the other column set with no rows, and SubTOTAL stays 0.
        If CFDI33 = True Then
            DT.Columns.Add("CODIGO")
            DT.Columns.Add("CANTIDAD")
            DT.Columns.Add("UMEDIDA")
            DT.Columns.Add("DESCRIPCION")
            DT.Columns.Add("PRECIONETO")
            DT.Columns.Add("PRECIOSINIMP")
            DT.Columns.Add("SUBTOTAL")
            DT.Columns.Add("DESCTO")
            DT.Columns.Add("%DESCTO")
            DT.Columns.Add("IEPS")
            DT.Columns.Add("IVA")
            DT.Columns.Add("TOTAL")
            DT.Columns.Add("%IEPS")
            DT.Columns.Add("%IVA")
            DT.Columns.Add("PRECIOCONDESC")
        Else
            DT.Columns.Add("CODIGO")
            DT.Columns.Add("CANTIDAD")
            DT.Columns.Add("UMEDIDA")
            DT.Columns.Add("DESCRIPCION")
            DT.Columns.Add("PRECIOSD")
            DT.Columns.Add("IMPORTESD")
            DT.Columns.Add("PRECIOCD")
            DT.Columns.Add("IMPORTECD")
            DT.Columns.Add("%IVA")
            DT.Columns.Add("%IEPS")
        End If


        ' When the TALVOBEX flag is set, the RFC stored in Conf.ini is chosen from the first
        ' letter of the series. Series starting with other letters leave the stored RFC unchanged.
        ' The write persists in the file after this method returns.
        Dim EsTalvobex As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALVOBEX", False)
        If EsTalvobex = True Then
            If Mid(txtSerie.Texto, 1, 1) = "A" Then
                EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "AAA010101AA1")
            ElseIf Mid(txtSerie.Texto, 1, 1) = "G" Then
                EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "BBB020202BB2")
            End If
        End If

        ' Holds the absolute value of the most recent negative PRECIO found. It is reused for each
        ' promotion row.
        Dim DESCTO As Double = 0

        If CFDI33 = True Then
            ' First pass: each row with a negative PRECIO is a promotion, and its amount is moved
            ' into the DESCUENTO cell of a line the user names (1-based). For example, a row
            ' priced -50 with the answer 2 sets DESCUENTO of grid row index 1 to 50. A second
            ' promotion aimed at the same line overwrites that value; the two are not added.
            For nRow = 0 To Me.Grid.Rows.Count - 1
                If Me.Grid(Me.Grid.Columns("PRECIO").Index, nRow).Value < 0 Then
                    DESCTO = Math.Abs(Me.Grid(Me.Grid.Columns("PRECIO").Index, nRow).Value)
                    Partida = CInt(Val(InputBox("La promoción " & Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, nRow).Value & " ¿En que partida a aplicar el descuento?")))
                    ' A cancelled prompt, a blank answer, 0 or non-numeric text gives 0 and
                    ' abandons stamping, as does a line number past the last row. The place of
                    ' issue and RFC written above stay changed.
                    If Val(Partida) > 0 AndAlso Partida <= Me.Grid.Rows.Count Then
                        Me.Grid(Me.Grid.Columns("DESCUENTO").Index, Partida - 1).Value = DESCTO
                    Else
                        Exit Sub
                    End If
                End If
            Next
            ' Second pass: copying stops at the first row whose CANTIDAD is DBNull or empty, so
            ' rows after a blank line are never sent. Promotion rows are skipped with a beep,
            ' because their amount already lives in another line's DESCUENTO.
            For nRow = 0 To Me.Grid.Rows.Count - 1
                If Me.Grid(Me.Grid.Columns("CANTIDAD").Index, nRow).Value Is DBNull.Value Then Exit For
                If Len(Me.Grid(Me.Grid.Columns("CANTIDAD").Index, nRow).Value) = 0 Then Exit For
                If Me.Grid(Me.Grid.Columns("PRECIO").Index, nRow).Value < 0 Then Beep() : Continue For

                DR = DT.NewRow
                DR("CODIGO") = Me.Grid(Me.Grid.Columns("CODIGO").Index, nRow).Value
                DR("CANTIDAD") = Me.Grid(Me.Grid.Columns("CANTIDAD").Index, nRow).Value
                DR("UMEDIDA") = Me.Grid(Me.Grid.Columns("UMED").Index, nRow).Value
                DR("DESCRIPCION") = Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, nRow).Value
                DR("PRECIONETO") = Me.Grid(Me.Grid.Columns("PRECIO").Index, nRow).Value
                ' If() returns 0 only when the cell value is Nothing. Any other value, including
                ' DBNull, is copied as is.
                DR("%DESCTO") = If(Me.Grid(Me.Grid.Columns("%DESCTO").Index, nRow).Value, 0)
                ' PRECIOSINIMP, SUBTOTAL and IEPS are set to 0 here and are not filled from the
                ' grid. PRECIOCONDESC is never assigned.
                DR("PRECIOSINIMP") = 0
                DR("SUBTOTAL") = 0
                DR("IEPS") = 0
                DR("DESCTO") = Me.Grid(Me.Grid.Columns("DESCUENTO").Index, nRow).Value
                DR("IVA") = Me.Grid(Me.Grid.Columns("IVA").Index, nRow).Value
                DR("IEPS") = 0
                DR("TOTAL") = Me.Grid(Me.Grid.Columns("TOTAL").Index, nRow).Value
                DR("%IVA") = Me.Grid(Me.Grid.Columns("%IVA").Index, nRow).Value
                DR("%IEPS") = Me.Grid(Me.Grid.Columns("%IEPS").Index, nRow).Value

                DT.Rows.Add(DR)
                ' Sums the grid SUBTOTAL of the copied rows only. For example, subtotals 100 and
                ' 250.5 give 350.5, and a promotion row adds nothing.
                SubTOTAL += Val(Me.Grid(Me.Grid.Columns("SUBTOTAL").Index, nRow).Value)
            Next
        End If

        ' The result is held as Object, so members such as Observaciones, MostrarFer and Ok are
        ' resolved at run time. A misspelled member fails only when this line runs.
        Dim CFDI As Object = Tardio("clsCFDI.clsTimbrado")

        If Len(txtObservaciones.Text) > 0 Then CFDI.Observaciones = txtObservaciones.Text

        With CFDI
            ' FacturaPeriodo is True only when CFDI33 is on and the customer code is exactly
            ' "MOSTR".
            If CFDI33 = True And txtCliente.Texto = "MOSTR" Then .FacturaPeriodo = True Else .FacturaPeriodo = False
            .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Ingreso")
            .Cliente = txtCliente.Texto
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = txtVendedor.Texto
            .FechaVenc = txtFechaVencimiento.Fecha
            ' Converts the zero-based combo index to a one-based list number. The first entry
            ' gives 1, and no selection (-1) gives 0.
            .ListaPrecio = cboPrecio.SelectedIndex + 1

            Dim TotDescto As Double = txtDescuento.Valor
            Dim TotIVA As Double = txtIVA.Valor
            Dim TotIEPS As Double = txtIEPS.Valor
            ' Example: SubTOTAL 350.5, discount 20, IVA 53.68 and IEPS 0 give a total of 384.18.
            ' The discount, IVA and IEPS come from the form's total boxes, not from the rows in
            ' DT.
            Dim Total As Double = SubTOTAL - TotDescto + TotIVA + TotIEPS

            ' Totals are passed as strings made with Double.ToString, which formats them in the
            ' current culture.
            .Subtotal = SubTOTAL.ToString
            .Descuento = TotDescto.ToString
            .IVA = TotIVA.ToString
            .IEPS = TotIEPS.ToString
            .Total = Total.ToString
            .dtPartidas = DT

            .PDescto1 = txtDescuentoGeneral.Valor
            .PDescto2 = txtDescto2.Valor
            .PDescto3 = txtDescto3.Valor

            ' MostrarFer runs the stamping. Ok decides whether the form switches to printing the
            ' CFDI and the invoice header is marked.
            .MostrarFer()
            If .Ok Then

                ' Stamping cannot be repeated from this form. btnImprimir is disabled, relabelled
                ' and enabled again so that it now prints the CFDI.
                Me.btnImprimir.Enabled = False
                Me.btnCFDI.Enabled = False
                Me.btnImprimir.Text = "&Imp CFDI"
                Me.btnImprimir.Enabled = True
                Me.lblCFDI.Visible = True

                Dim CONEXIONTemp As New clsConexiones.clsConexiones
                Dim GENERICATemp As New SqlClient.SqlConnection

                ' If this connection fails, the stamp has already succeeded but Facturas_cab keeps
                ' cfdi unmarked.
                If CONEXIONTemp.Conexion(GENERICATemp) = False Then Exit Sub
                ' Single quotes in the series are doubled to keep the SQL literal intact. Val
                ' reads the folio's leading digits, so "12A" becomes 12 and non-numeric text
                ' becomes 0.
                CONEXIONTemp.EjecutaSQL("Update Facturas_cab set cfdi=1 where Serie='" & Replace(txtSerie.Texto, "'", "''") & "' and folio=" & Val(txtFolio.Texto), GENERICATemp)
                GENERICATemp.Close()


            End If
        End With

    End Sub

    ''' <summary>
    ''' F3 acts as a shortcut for btnAceptar. Handled is set so the key is not processed further.
    ''' </summary>
    Private Sub frmFacturas_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '-------------------------
        '   SCAN DE PRECIOS
        '-------------------------
        If e.KeyCode = Keys.F3 Then
            e.Handled = True
            btnAceptar.PerformClick()

        End If
        '-------------------------
    End Sub

    ''' <summary>
    ''' Rebuilds every grid column from scratch, in display order. The click handler depends on
    ''' these names (CANTIDAD, PRECIO, DESCUENTO, SUBTOTAL, %DESCTO, %IVA, %IEPS, IVA, TOTAL, UMED,
    ''' CODIGO, DESCRIPCION), so renaming a column here breaks the lookups there at run time.
    ''' </summary>
    Private Sub ColumnasGrid()

        Dim ColUnidades As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPrecio As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPrecio2 As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColIVA As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColIEPS As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColDescto As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColSubDescto As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPorcDescto As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColTotal As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColSubtotal As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPoliticas As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPorcIVA As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPorcIEPS As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColCP As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColCuantos As System.Windows.Forms.DataGridViewTextBoxColumn
        Dim ColPP As System.Windows.Forms.DataGridViewTextBoxColumn


        With Me.Grid
            ' Clearing first lets this method run again without adding duplicate columns.
            .Columns.Clear()

            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            ColUnidades = New DataGridViewTextBoxColumn
            ' NullValue sets only what an empty cell shows. The cell's Value stays empty, which is
            ' why the click handler checks CANTIDAD for DBNull and zero length.
            ColUnidades.DefaultCellStyle.NullValue = "0"
            ColUnidades.HeaderText = "CANTIDAD"
            ColUnidades.Name = "CANTIDAD"
            ColUnidades.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColUnidades)


            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            ColPrecio = New DataGridViewTextBoxColumn
            ColPrecio.DefaultCellStyle.NullValue = "0.00"
            ColPrecio.HeaderText = "PRECIO"
            ColPrecio.Name = "PRECIO"
            ColPrecio.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPrecio)

            ColPorcDescto = New DataGridViewTextBoxColumn
            ColPorcDescto.DefaultCellStyle.NullValue = "0"
            ColPorcDescto.HeaderText = "%DESCTO"
            ColPorcDescto.Name = "%DESCTO"
            ColPorcDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPorcDescto)

            ' When VariosDescuentos is on, %DESCTO2 and %DESCTO3 are inserted right after %DESCTO.
            ' Every column after that point then moves two places, so code must find columns by
            ' name, not by position.
            If VariosDescuentos = True Then

                Dim Colporcdescto2 As New DataGridViewTextBoxColumn
                Colporcdescto2.DefaultCellStyle.NullValue = "0"
                Colporcdescto2.HeaderText = "%DESCTO2"
                Colporcdescto2.Name = "%DESCTO2"
                Colporcdescto2.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(Colporcdescto2)
                Dim Colporcdescto3 As New DataGridViewTextBoxColumn
                Colporcdescto3.DefaultCellStyle.NullValue = "0"
                Colporcdescto3.HeaderText = "%DESCTO3"
                Colporcdescto3.Name = "%DESCTO3"
                Colporcdescto3.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(Colporcdescto3)

            End If

            ColPrecio2 = New DataGridViewTextBoxColumn
            ColPrecio2.DefaultCellStyle.NullValue = "0.00"
            ColPrecio2.HeaderText = "PREC_DESC"
            ColPrecio2.Name = "PREC_DESC"
            ColPrecio2.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPrecio2)

            ColPorcIVA = New DataGridViewTextBoxColumn
            ColPorcIVA.DefaultCellStyle.NullValue = "0"
            ColPorcIVA.HeaderText = "%IVA"
            ColPorcIVA.Name = "%IVA"
            ColPorcIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPorcIVA)

            ColPorcIEPS = New DataGridViewTextBoxColumn
            ColPorcIEPS.DefaultCellStyle.NullValue = "0"
            ColPorcIEPS.HeaderText = "%IEPS"
            ColPorcIEPS.Name = "%IEPS"
            ColPorcIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPorcIEPS)


            ColSubtotal = New DataGridViewTextBoxColumn
            ColSubtotal.DefaultCellStyle.Format = "N2"
            ColSubtotal.DefaultCellStyle.NullValue = "0.00"
            ColSubtotal.HeaderText = "SUBTOTAL"
            ColSubtotal.Name = "SUBTOTAL"
            ColSubtotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColSubtotal)

            ColDescto = New DataGridViewTextBoxColumn
            ColDescto.DefaultCellStyle.Format = "N2"
            ColDescto.DefaultCellStyle.NullValue = "0.00"
            ColDescto.HeaderText = "DESCUENTO"
            ColDescto.Name = "DESCUENTO"
            ColDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColDescto)

            ColSubDescto = New DataGridViewTextBoxColumn
            ColSubDescto.DefaultCellStyle.Format = "N2"
            ColSubDescto.DefaultCellStyle.NullValue = "0.00"
            ColSubDescto.HeaderText = "SUB_DESC"
            ColSubDescto.Name = "SUB_DESC"
            ColSubDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColSubDescto)

            ColIEPS = New DataGridViewTextBoxColumn
            ColIEPS.DefaultCellStyle.Format = "N2"
            ColIEPS.DefaultCellStyle.NullValue = "0.00"
            ColIEPS.HeaderText = "IEPS"
            ColIEPS.Name = "IEPS"
            ColIEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColIEPS)

            ColIVA = New DataGridViewTextBoxColumn
            ColIVA.DefaultCellStyle.Format = "N2"
            ColIVA.DefaultCellStyle.NullValue = "0.00"
            ColIVA.HeaderText = "IVA"
            ColIVA.Name = "IVA"
            ColIVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColIVA)

            ColTotal = New DataGridViewTextBoxColumn
            ColTotal.DefaultCellStyle.Format = "N2"
            ColTotal.DefaultCellStyle.NullValue = "0.00"
            ColTotal.HeaderText = "TOTAL"
            ColTotal.Name = "TOTAL"
            ColTotal.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColTotal)

            .Columns.Add("TIPO", "TIPO")

            ' POLITICA has no ValueType, unlike the numeric columns around it, so it holds
            ' whatever value is put in it.
            ColPoliticas = New DataGridViewTextBoxColumn
            ColPoliticas.DefaultCellStyle.NullValue = ""
            ColPoliticas.Name = "POLITICA"
            ColPoliticas.HeaderText = "POLITICA"

            .Columns.Add(ColPoliticas)

            ColCP = New DataGridViewTextBoxColumn
            ColCP.DefaultCellStyle.Format = "N2"
            ColCP.DefaultCellStyle.NullValue = "0.00"
            ColCP.HeaderText = "CP"
            ColCP.Name = "CP"
            ColCP.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColCP)

            ColCuantos = New DataGridViewTextBoxColumn
            ColCuantos.DefaultCellStyle.Format = "N2"
            ColCuantos.DefaultCellStyle.NullValue = "0.00"
            ColCuantos.HeaderText = "CUANTOS"
            ColCuantos.Name = "CUANTOS"
            ColCuantos.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColCuantos)

            ColPP = New DataGridViewTextBoxColumn
            ColPP.DefaultCellStyle.Format = "N2"
            ColPP.DefaultCellStyle.NullValue = "0.00"
            ColPP.HeaderText = "PP"
            ColPP.Name = "PP"
            ColPP.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(ColPP)

            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35
            ' ABAJO is added after the widths are set and is hidden from the user.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False

            ' AjustaGrid runs after every column exists, including the hidden ABAJO.
            Call Me.AjustaGrid()

            ' Programmatic sort mode stops header clicks from reordering rows on their own. Row
            ' order matters because promotions refer to lines by their position.
            For Each columna As DataGridViewColumn In .Columns
                columna.SortMode = DataGridViewColumnSortMode.Programmatic
            Next columna

        End With

    End Sub


End Class

' Gates removal and editing of sale lines behind an optional key prompt, loads saved open notes,
' builds and styles the columns of the main sale grid and the discount grid, moves the cursor
' after data entry, and recomputes one line's amounts. Settings come from three INI files beside
' the program: Ticket.ini decides whether deleting or editing asks for a key, Conf.ini switches
' open notes and the policy columns, and POS.ini holds column widths keyed by column name. The
' column names created by ColumnasGrid are the keys every other method looks up, so ColumnasGrid
' must run before AjustaGrid, the timer or Calculos touch the grid. A row's numbers flow from
' Variables(Renglon) through clsCalculos into the hidden computed columns and then on to Totales.
' The key dialog sits in the shared modPOS.FEl field only while it is open.
Imports System.Windows.Forms.DataGridView

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the current row may be removed. When the ELIMINAR entry in the DATOS
    ''' section of Ticket.ini is empty or absent (the default passed is ""), no key is asked and the
    ''' row is logged at once; otherwise frmClaveEliminar decides through its Ok flag. Only an
    ''' approved removal reaches RegistroCancelados, which receives quantity, code, description and
    ''' price read from Grid.CurrentRow, so a current row must exist before calling.
    ''' </summary>
    Private Function EliminarPartida() As Boolean
        Dim Resp As Boolean = False

        Dim Rutafile = AppPath()

        Rutafile += "\Ticket.ini"
        Dim Ini = modPOS.ObtenerDatosIni(Rutafile, "DATOS", "ELIMINAR", "")

        If Ini = "" Then
            Resp = True
            RegistroCancelados(Me.Grid.Item(Me.Grid.Columns.Item("CANTIDAD").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("CODIGO").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("DESCRIPCION").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("PRECIO").Index, Me.Grid.CurrentRow.Index).Value)
        Else
            ' The dialog lives in the shared modPOS.FEl field while shown; it is disposed and set
            ' back to Nothing afterwards so no later caller finds a closed form there.
            modPOS.FEl = New frmClaveEliminar
            modPOS.FEl.ShowDialog()
            Resp = modPOS.FEl.Ok
            ' A refused or cancelled key leaves nothing logged and the function returns False.
            If Resp Then
                RegistroCancelados(Me.Grid.Item(Me.Grid.Columns.Item("CANTIDAD").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("CODIGO").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("DESCRIPCION").Index, Me.Grid.CurrentRow.Index).Value, Me.Grid.Item(Me.Grid.Columns.Item("PRECIO").Index, Me.Grid.CurrentRow.Index).Value)
            End If
            modPOS.FEl.Dispose()
            modPOS.FEl = Nothing
        End If
        Return Resp
    End Function
    ''' <summary>
    ''' Same key check as EliminarPartida but driven by the EDITAR entry, and nothing is logged;
    ''' True means the row may be edited.
    ''' </summary>
    Private Function EditarPartida() As Boolean
        Dim Resp As Boolean = False

        Dim Rutafile = AppPath()

        Rutafile += "\Ticket.ini"
        Dim Ini = modPOS.ObtenerDatosIni(Rutafile, "DATOS", "EDITAR", "")

        If Ini = "" Then
            Resp = True
        Else
            modPOS.FEl = New frmClaveEliminar
            ' Editar switches the key dialog into its edit mode; it has to be set before
            ' ShowDialog, which blocks until the dialog closes.
            modPOS.FEl.Editar = True
            modPOS.FEl.ShowDialog()
            Resp = modPOS.FEl.Ok
            modPOS.FEl.Dispose()
            modPOS.FEl = Nothing
        End If
        Return Resp
    End Function

    ''' <summary>
    ''' Lets the cashier pick an open note and load it, but only when the ABIERTAS switch in
    ''' Conf.ini is on (default False) and no sale is in progress.
    ''' </summary>
    Private Sub MostrarAbiertas()
        Dim Abi As Boolean = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False)
        If Not Abi Then
            Exit Sub
        End If

        ' A non-zero running total means a note is already being built, so the user is told and
        ' the current sale is left untouched.
        If Not txtTotal.Valor = 0 Then
            modPOS.Mensaje.Mensaje("No puedes cargar una nota mientras estes elaborando una", "", True, False, True)
            Exit Sub
        End If

        Dim Form As New frmAbiertas
        Form.ShowDialog()
        If Form.Ok Then

            ' The flag and Me.ID are set before CargarNota is called, so both are in place while
            ' the chosen note is loaded.
            AbiertaCargada = True

            Me.ID = Form.ID
            Me.CargarNota()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the main grid's columns from scratch in a fixed order; Clear comes first so a
    ''' second call does not duplicate names already present. Column names double as lookup keys for
    ''' the rest of the form and as keys in POS.ini, so a renamed column is no longer found by
    ''' either. CANTIDAD is typed as String while the price, percentage and amount columns are
    ''' Double.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Me.Grid

            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim GridColumnaCantidad = New DataGridViewTextBoxColumn()
            ' NullValue is what the cell shows when it holds no value, so a fresh row displays a
            ' quantity of 0 rather than a blank.
            GridColumnaCantidad.DefaultCellStyle.NullValue = "0"
            GridColumnaCantidad.HeaderText = "CANTIDAD"
            GridColumnaCantidad.Name = "CANTIDAD"
            GridColumnaCantidad.ValueType = Type.GetType("System.String")
            .Columns.Add(GridColumnaCantidad)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim GridColumnaPrecio = New DataGridViewTextBoxColumn()
            GridColumnaPrecio.DefaultCellStyle.NullValue = "0.00"
            GridColumnaPrecio.HeaderText = "PRECIO"
            GridColumnaPrecio.Name = "PRECIO"
            GridColumnaPrecio.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaPrecio)

            Dim GridColumnaDcto = New DataGridViewTextBoxColumn()
            GridColumnaDcto.DefaultCellStyle.NullValue = "0"
            GridColumnaDcto.HeaderText = "%DESCTO"
            GridColumnaDcto.Name = "%DESCTO"
            GridColumnaDcto.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaDcto)

            Dim GridColumnaPREC_DESC = New DataGridViewTextBoxColumn()
            GridColumnaPREC_DESC.DefaultCellStyle.NullValue = "0.00"
            GridColumnaPREC_DESC.HeaderText = "PREC_DESC"
            GridColumnaPREC_DESC.Name = "PREC_DESC"
            GridColumnaPREC_DESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaPREC_DESC)


            Dim GridColumnaIVA = New DataGridViewTextBoxColumn()
            GridColumnaIVA.DefaultCellStyle.NullValue = "0"
            GridColumnaIVA.HeaderText = "%IVA"
            GridColumnaIVA.Name = "%IVA"
            GridColumnaIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaIVA)

            Dim GridColumnaIEPS = New DataGridViewTextBoxColumn()
            GridColumnaIEPS.DefaultCellStyle.NullValue = "0"
            GridColumnaIEPS.HeaderText = "%IEPS"
            GridColumnaIEPS.Name = "%IEPS"
            GridColumnaIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaIEPS)

            ' The amount columns from SUBTOTAL to TOTAL are filled by Calculos, not typed by the
            ' user; the N2 format set here is later replaced by the one AjustaGrid applies.
            Dim GridSubtotal = New DataGridViewTextBoxColumn()
            GridSubtotal.DefaultCellStyle.Format = "N2"
            GridSubtotal.DefaultCellStyle.NullValue = "0.00"
            GridSubtotal.HeaderText = "SUBTOTAL"
            GridSubtotal.Name = "SUBTOTAL"
            GridSubtotal.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridSubtotal)


            Dim GridDcto = New DataGridViewTextBoxColumn()
            GridDcto.DefaultCellStyle.Format = "N2"
            GridDcto.DefaultCellStyle.NullValue = "0.00"
            GridDcto.HeaderText = "DESCUENTO"
            GridDcto.Name = "DESCUENTO"
            GridDcto.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridDcto)

            Dim GridSUB_DESC = New DataGridViewTextBoxColumn()
            GridSUB_DESC.DefaultCellStyle.Format = "N2"
            GridSUB_DESC.DefaultCellStyle.NullValue = "0.00"
            GridSUB_DESC.HeaderText = "SUB_DESC"
            GridSUB_DESC.Name = "SUB_DESC"
            GridSUB_DESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridSUB_DESC)

            Dim GridIVA = New DataGridViewTextBoxColumn()
            GridIVA.DefaultCellStyle.Format = "N2"
            GridIVA.DefaultCellStyle.NullValue = "0.00"
            GridIVA.HeaderText = "IVA"
            GridIVA.Name = "IVA"
            GridIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridIVA)


            Dim GridIEPS = New DataGridViewTextBoxColumn()
            GridIEPS.DefaultCellStyle.Format = "N2"
            GridIEPS.DefaultCellStyle.NullValue = "0.00"
            GridIEPS.HeaderText = "IEPS"
            GridIEPS.Name = "IEPS"
            GridIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridIEPS)

            Dim GridTotal = New DataGridViewTextBoxColumn()
            GridTotal.DefaultCellStyle.Format = "N2"
            GridTotal.DefaultCellStyle.NullValue = "0.00"
            GridTotal.HeaderText = "TOTAL"
            GridTotal.Name = "TOTAL"
            GridTotal.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridTotal)


            ' Read once here and applied after all four policy columns exist; a false or absent
            ' MOSTRARPOLITICAS entry hides POLITICA, CP, CUANTOS and PP, but they are still
            ' created, so code writing to them keeps working.
            Dim Politicas As Boolean = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MOSTRARPOLITICAS", False)
            Dim GridPol = New DataGridViewTextBoxColumn()
            GridPol.DefaultCellStyle.NullValue = ""
            GridPol.Name = "POLITICA"
            GridPol.HeaderText = "POLITICA"
            .Columns.Add(GridPol)

            Dim GridCP = New DataGridViewTextBoxColumn()
            GridCP.DefaultCellStyle.Format = "N2"
            GridCP.DefaultCellStyle.NullValue = "0.00"
            GridCP.HeaderText = "CP"
            GridCP.Name = "CP"
            GridCP.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridCP)

            Dim GridCuantos = New DataGridViewTextBoxColumn()
            GridCuantos.DefaultCellStyle.Format = "N2"
            GridCuantos.DefaultCellStyle.NullValue = "0.00"
            GridCuantos.HeaderText = "CUANTOS"
            GridCuantos.Name = "CUANTOS"
            GridCuantos.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridCuantos)

            Dim GridPP As New DataGridViewTextBoxColumn
            GridPP.DefaultCellStyle.Format = "N2"
            GridPP.DefaultCellStyle.NullValue = "0.00"
            GridPP.HeaderText = "PP"
            GridPP.Name = "PP"
            GridPP.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridPP)


            .Columns("POLITICA").Visible = Politicas
            .Columns("CP").Visible = Politicas
            .Columns("CUANTOS").Visible = Politicas
            .Columns("PP").Visible = Politicas
            ' TIPO is added visible here and hidden later by AjustaGrid, which checks that it
            ' exists first.
            .Columns.Add("TIPO", "TIPO")

            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            ' ABAJO is a hidden column of the main grid only; gridDescuento has no such column.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False

            ' AjustaGrid must run after every column is added, since it applies POS.ini widths by
            ' looping over the columns present at that moment and then formats and hides columns
            ' by name.
            Me.AjustaGrid()

            ' Programmatic sort mode stops a header click from reordering rows on its own, so rows
            ' stay in the order the code placed them, which the Renglon-based methods below rely
            ' on.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds gridDescuento with the same names and order as the main grid up to TOTAL, so a shared
    ''' name holds the same kind of data in both. Differences: CANTIDAD is Double here, POLITICA is
    ''' a plain column that stays visible, and CP, CUANTOS, PP and ABAJO are absent.
    ''' </summary>
    Private Sub ColumnasGridDescuento()
        With Me.gridDescuento

            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")
            Dim GridColumnaCantidad = New DataGridViewTextBoxColumn()
            GridColumnaCantidad.DefaultCellStyle.NullValue = "0"
            GridColumnaCantidad.HeaderText = "CANTIDAD"
            GridColumnaCantidad.Name = "CANTIDAD"
            GridColumnaCantidad.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaCantidad)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim GridColumnaPrecio = New DataGridViewTextBoxColumn()
            GridColumnaPrecio.DefaultCellStyle.NullValue = "0.00"
            GridColumnaPrecio.HeaderText = "PRECIO"
            GridColumnaPrecio.Name = "PRECIO"
            GridColumnaPrecio.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaPrecio)

            Dim GridColumnaDcto = New DataGridViewTextBoxColumn()
            GridColumnaDcto.DefaultCellStyle.NullValue = "0"
            GridColumnaDcto.HeaderText = "%DESCTO"
            GridColumnaDcto.Name = "%DESCTO"
            GridColumnaDcto.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaDcto)

            Dim GridColumnaPREC_DESC = New DataGridViewTextBoxColumn()
            GridColumnaPREC_DESC.DefaultCellStyle.NullValue = "0.00"
            GridColumnaPREC_DESC.HeaderText = "PREC_DESC"
            GridColumnaPREC_DESC.Name = "PREC_DESC"
            GridColumnaPREC_DESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaPREC_DESC)


            Dim GridColumnaIVA = New DataGridViewTextBoxColumn()
            GridColumnaIVA.DefaultCellStyle.NullValue = "0"
            GridColumnaIVA.HeaderText = "%IVA"
            GridColumnaIVA.Name = "%IVA"
            GridColumnaIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaIVA)

            Dim GridColumnaIEPS = New DataGridViewTextBoxColumn()
            GridColumnaIEPS.DefaultCellStyle.NullValue = "0"
            GridColumnaIEPS.HeaderText = "%IEPS"
            GridColumnaIEPS.Name = "%IEPS"
            GridColumnaIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridColumnaIEPS)

            Dim GridSubtotal = New DataGridViewTextBoxColumn()
            GridSubtotal.DefaultCellStyle.Format = "N2"
            GridSubtotal.DefaultCellStyle.NullValue = "0.00"
            GridSubtotal.HeaderText = "SUBTOTAL"
            GridSubtotal.Name = "SUBTOTAL"
            GridSubtotal.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridSubtotal)


            Dim GridDcto = New DataGridViewTextBoxColumn()
            GridDcto.DefaultCellStyle.Format = "N2"
            GridDcto.DefaultCellStyle.NullValue = "0.00"
            GridDcto.HeaderText = "DESCUENTO"
            GridDcto.Name = "DESCUENTO"
            GridDcto.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridDcto)

            Dim GridSUB_DESC = New DataGridViewTextBoxColumn()
            GridSUB_DESC.DefaultCellStyle.Format = "N2"
            GridSUB_DESC.DefaultCellStyle.NullValue = "0.00"
            GridSUB_DESC.HeaderText = "SUB_DESC"
            GridSUB_DESC.Name = "SUB_DESC"
            GridSUB_DESC.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridSUB_DESC)

            Dim GridIVA = New DataGridViewTextBoxColumn()
            GridIVA.DefaultCellStyle.Format = "N2"
            GridIVA.DefaultCellStyle.NullValue = "0.00"
            GridIVA.HeaderText = "IVA"
            GridIVA.Name = "IVA"
            GridIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridIVA)


            Dim GridIEPS = New DataGridViewTextBoxColumn()
            GridIEPS.DefaultCellStyle.Format = "N2"
            GridIEPS.DefaultCellStyle.NullValue = "0.00"
            GridIEPS.HeaderText = "IEPS"
            GridIEPS.Name = "IEPS"
            GridIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridIEPS)

            Dim GridTotal = New DataGridViewTextBoxColumn()
            GridTotal.DefaultCellStyle.Format = "N2"
            GridTotal.DefaultCellStyle.NullValue = "0.00"
            GridTotal.HeaderText = "TOTAL"
            GridTotal.Name = "TOTAL"
            GridTotal.ValueType = Type.GetType("System.Double")
            .Columns.Add(GridTotal)

            ' Added as a plain column with no type or null value, and never hidden, unlike
            ' POLITICA in the main grid.
            .Columns.Add("POLITICA", "POLITICA")

            .Columns.Add("TIPO", "TIPO")


            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35


            ' AjustaGridDescuento loops over the main grid's column names to find widths, so if
            ' ColumnasGrid has not run yet no POS.ini width reaches this grid.
            Me.AjustaGridDescuento()

            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Applies saved widths, then number formats and visibility, to the main grid. Each column's
    ''' width is looked up in the DATOS section of POS.ini under its own name, with "-1" serving
    ''' both as the default and as the sign to keep the current width. Example: CODIGO=80 sets that
    ''' column to 80 pixels, while a missing RENGLON entry leaves the 20 set by ColumnasGrid.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Ini As Integer = 0
        Dim Propiedad As Integer
        Dim Columna As String
        Dim I As Int32
        For I = Ini To Me.Grid.Columns.Count - 1
            Columna = Me.Grid.Columns.Item(I).Name
            ' Val reads the leading number of the entry and the result is rounded into an Integer,
            ' so an entry of 80.5 becomes 80 under banker's rounding.
            Propiedad = Val(modPOS.ObtenerDatosIni(AppPath() & "\POS.ini", "DATOS", Columna, "-1"))

            If Propiedad <> -1 Then
                Me.Grid.Columns.Item(I).Width = Propiedad
            End If
        Next

        ' PREC_DESC, SUB_DESC and TIPO are probed with ExisteColumna first; every other name here
        ' is used directly and must exist in the grid.
        With Me.Grid
            .Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If ExisteColumna("PREC_DESC") Then
                .Columns.Item("PREC_DESC").DefaultCellStyle.Format = "#,##0.00"
                .Columns.Item("PREC_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns.Item("PREC_DESC").Visible = False
            End If
            If ExisteColumna("SUB_DESC") Then
                .Columns.Item("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
                .Columns.Item("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns.Item("SUB_DESC").Visible = False
            End If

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

            ' The percentage and computed columns stay in the grid, hidden, so Calculos can still
            ' write them while the user sees the entry columns and TOTAL.
            .Columns.Item("%IVA").Visible = False
            .Columns.Item("%IEPS").Visible = False
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("DESCUENTO").Visible = False

            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
            If ExisteColumna("TIPO") Then
                .Columns.Item("TIPO").Visible = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' Relies on the name indexer of the column collection returning Nothing for an unknown name
    ''' instead of throwing, so an absent column gives False rather than an exception.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Me.Grid.Columns.Item(Columna) Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same check, made against gridDescuento instead of the main grid.
    ''' </summary>
    Private Function ExisteColumnaDescto(ByVal Columna As String) As Boolean
        If Me.gridDescuento.Columns.Item(Columna) Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies widths, formats and visibility to gridDescuento. The width loop walks the main
    ''' grid's column names, not this grid's, looks each up in POS.ini and sets the width only where
    ''' gridDescuento has a column of the same name, so both grids share one set of width entries.
    ''' Unlike AjustaGrid, every formatted column here is used directly and must exist; TIPO and
    ''' POLITICA are left visible.
    ''' </summary>
    Private Sub AjustaGridDescuento()
        Dim Ini As Integer = 0
        Dim Propiedad As Integer
        Dim Columna As String
        Dim I As Int32
        For I = Ini To Me.Grid.Columns.Count - 1
            Columna = Me.Grid.Columns.Item(I).Name
            Propiedad = Val(modPOS.ObtenerDatosIni(AppPath() & "\POS.ini", "DATOS", Columna, "-1"))

            If Propiedad <> -1 Then
                If ExisteColumnaDescto(Columna) Then
                    Me.gridDescuento.Columns.Item(Columna).Width = Propiedad
                End If
            End If
        Next

        With Me.gridDescuento
            .Columns.Item("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns.Item("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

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

            .Columns.Item("%IVA").Visible = False
            .Columns.Item("%IEPS").Visible = False
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False

            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False

        End With
    End Sub

    ''' <summary>
    ''' Runs once per enabling: it switches itself off first, then puts the current cell at
    ''' (Columna, Renglon) and gives the grid focus. Doing this from a timer lets the handler that
    ''' enabled it return first; KeyPreview is set so the form sees key presses before the grid.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        Me.KeyPreview = True
        Me.tmrPosicionar.Enabled = False

        ' Errors in this block, such as Renglon or Columna falling outside the grid, are dropped
        ' without notice, and Norrolia and IniciarEdicion then keep their values.
        Try

            Me.Grid.CurrentCell = Me.Grid.Item(Me.Columna, Me.Renglon)
            Me.Grid.Focus()

            ' Norrolia is set to True just before the test, so the block below always runs; both
            ' flags are cleared afterwards so the next tick starts from False.
            Me.Norrolia = True
            If Norrolia Then
                Dim Col As String = Me.Grid.Columns.Item(Me.Columna).Name

                ' On a CANTIDAD cell of a row whose DESCRIPCION is empty or unset (Nothing
                ' compares equal to "" here), editing starts, the key 1 is typed and Shift+Left
                ' selects it, so the cell proposes a quantity of 1 that the next digit typed
                ' replaces.
                If Col = "CANTIDAD" Then
                    If Me.Grid.Item(Me.Grid.Columns.Item("DESCRIPCION").Index, Me.Renglon).Value = "" Then
                        Me.Grid.BeginEdit(True)
                        SendKeys.Send("{1}")
                        SendKeys.Send("+{LEFT}")
                    End If

                Else
                    ' In any other column, editing starts only when IniciarEdicion was set before
                    ' the timer was enabled.
                    If IniciarEdicion Then
                        Me.Grid.BeginEdit(True)
                    End If
                End If
            End If
            Me.Norrolia = False
            Me.IniciarEdicion = False
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Recomputes one row's derived amounts from the values returned by Variables(Renglon): price,
    ''' quantity, discount percentage and the IVA and IEPS rates go into clsCalculos, and
    ''' CalculosPOS returns the discounted price, subtotal, discount, discounted subtotal, taxes and
    ''' total. These are written to that row's computed columns, then Totales is called so the
    ''' form's totals follow the changed row. Renglon must be a valid row index and ColumnasGrid
    ''' must have created those columns.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)
        Dim V = Me.Variables(Renglon)
        Dim Codigo As String = V.Codigo
        Dim Precio As Double = V.Precio
        Dim Cantidad As Double = V.Cantidad
        Dim Dcto As Double = V.PDescto
        Dim IVA As Double = V.PIVA
        Dim IEPS As Double = V.PIEPS

        Dim C As New clsCalculos.clsCalculos
        C.Precio = Precio
        C.Cantidad = Cantidad
        C.PDesc = Dcto
        C.IVA = IVA
        C.IEPS = IEPS
        ' Each row gets a fresh calculator, so no value from a previous row carries over.
        Dim R = C.CalculosPOS
        Me.Grid.Item(Me.Grid.Columns.Item("PREC_DESC").Index, Renglon).Value = R.PrecioConDesc
        Me.Grid.Item(Me.Grid.Columns.Item("SUBTOTAL").Index, Renglon).Value = R.Subtotal
        Me.Grid.Item(Me.Grid.Columns.Item("DESCUENTO").Index, Renglon).Value = R.Descuentos
        Me.Grid.Item(Me.Grid.Columns.Item("SUB_DESC").Index, Renglon).Value = R.SubtotalDesc
        Me.Grid.Item(Me.Grid.Columns.Item("IVA").Index, Renglon).Value = R.IVA
        Me.Grid.Item(Me.Grid.Columns.Item("IEPS").Index, Renglon).Value = R.IEPS
        Me.Grid.Item(Me.Grid.Columns.Item("TOTAL").Index, Renglon).Value = R.Total


        Me.Totales()
    End Sub

    ''' <summary>
    ''' Writes exactly the same row values as Calculos but skips Totales, so the form's totals are
    ''' not refreshed here; a caller updating rows this way must call Totales itself when it needs
    ''' current totals.
    ''' </summary>
    Private Sub CalculosXPrecio(ByVal Renglon As Integer)
        Dim V = Me.Variables(Renglon)
        Dim Codigo As String = V.Codigo
        Dim Precio As Double = V.Precio
        Dim Cantidad As Double = V.Cantidad
        Dim Dcto As Double = V.PDescto
        Dim IVA As Double = V.PIVA
        Dim IEPS As Double = V.PIEPS

        Dim C As New clsCalculos.clsCalculos
        C.Precio = Precio
        C.Cantidad = Cantidad
        C.PDesc = Dcto
        C.IVA = IVA
        C.IEPS = IEPS
        Dim R = C.CalculosPOS
        Me.Grid.Item(Me.Grid.Columns.Item("PREC_DESC").Index, Renglon).Value = R.PrecioConDesc
        Me.Grid.Item(Me.Grid.Columns.Item("SUBTOTAL").Index, Renglon).Value = R.Subtotal
        Me.Grid.Item(Me.Grid.Columns.Item("DESCUENTO").Index, Renglon).Value = R.Descuentos
        Me.Grid.Item(Me.Grid.Columns.Item("SUB_DESC").Index, Renglon).Value = R.SubtotalDesc
        Me.Grid.Item(Me.Grid.Columns.Item("IVA").Index, Renglon).Value = R.IVA
        Me.Grid.Item(Me.Grid.Columns.Item("IEPS").Index, Renglon).Value = R.IEPS
        Me.Grid.Item(Me.Grid.Columns.Item("TOTAL").Index, Renglon).Value = R.Total

    End Sub

End Class

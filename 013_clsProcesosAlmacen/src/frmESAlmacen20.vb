' Windows form that captures, saves, prints, cancels and imports an inventory entry/exit document
' whose type is given by Documento and whose stock direction comes from its Def_Doctos row. When
' capturing, txtCodigo_Avanza turns a typed code into an article. The code may be written as
' quantity*code or be an alternate code. The routine then works out the article's pre-tax cost,
' and txtCantidad_Avanza or txtCosto_Avanza hand it to Meter, which appends a grid row and calls
' Totales to renumber lines and recompute totals. btnAceptar_Click then writes the stock check,
' folio, header, lines and movements inside one SQL transaction. In edit mode Load binds the saved
' lines read-only, and btnCancelar_Click posts the opposite movements and marks the header
' cancelled; the fields Suma, Resta, ID and CodigoMeter carry state between these steps.
Imports System.Data.SqlClient

Public Class frmESAlmacen20
    ''' <summary>
    ''' Dataset of the last imported model file; DtCabezas and DtPartidas are its first two tables,
    ''' and after a successful save its header STATUS becomes 'P' and it is written back to
    ''' ficheroOpen.
    ''' </summary>
    Private dsOpen As New DataSet
    Private DtCabezas As DataTable
    Private DtPartidas As DataTable
    Private ficheroOpen As String
    ''' <summary>
    ''' Key of the document type, matched to CLAVE in Def_Doctos and to DOCUMENTO in DOCTOS_CAB.
    ''' </summary>
    Public Documento As String
    ''' <summary>
    ''' Folio of the saved document to open, read only when Editar is True; btnAceptar_Click works
    ''' with its own local Folio instead.
    ''' </summary>
    Public Folio As Long
    ''' <summary>
    ''' True opens an existing document read-only; False starts a new capture.
    ''' </summary>
    Public Editar As Boolean
    ''' <summary>
    ''' Set by Importar so that btnAceptar_Click marks the imported file as processed after saving.
    ''' </summary>
    Private Cargado As Boolean = False
    Private IniciarEdicion As Boolean = False
    ''' <summary>
    ''' Inventory code resolved by txtCodigo_Avanza; Meter stores it instead of the typed text while
    ''' it is not empty, and Totales clears it after each added line.
    ''' </summary>
    Private CodigoMeter As String
    ''' <summary>
    ''' Decides whether btnCancelar is shown, both in edit mode and after an import.
    ''' </summary>
    Public Cancelar As Boolean
    ''' <summary>
    ''' DOCTOS_CAB ID of the current document, set on edit-mode load, on save, on print and on
    ''' import; the MINI print path sends it to the thermal printer.
    ''' </summary>
    Private ID As Long
    Private Renglon As Integer 'Variable que guarda el renglon actual
    Private Columna As Integer 'Variable que guarda la columna actual
    Private PV As Boolean = False '!= falso cuando se edita el precio (para el control de cantidades) y falso cuando se está editando la descripción
    Private Suma As Boolean 'Bandera que indica si el documento suma a las existencias
    Private Resta As Boolean 'Bandera que indica si el documento resta a las existencias
    Private AfectaCtoPromedio As Boolean 'Bandera que indica si el documento afecta el costo promedio
    Private AfectaUltCosto As Boolean 'Bandera que indica si el documento afecta el ultimo costo
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    Private Basculin As Boolean = False
    Private Bascula As Boolean = False
    Private Puerto As String
    ''' <summary>
    ''' After Load it holds the negation of the OCULTACOSTO setting and is only ever assigned to
    ''' Visible or Checked properties, so True means cost and total are shown.
    ''' </summary>
    Private OcultaCosto As Boolean
    ''' <summary>
    ''' Quantity saved when an edit on a non-editable column is cancelled; Grid_CellEndEdit compares
    ''' the edited quantity against it.
    ''' </summary>
    Private CantidadOriginal As Double
    Private Bool2 As Boolean = False
    Private Avanzo As Integer
    ''' <summary>
    ''' Unit of measure of the last resolved article, passed to Meter as the line's UMED.
    ''' </summary>
    Private UMEDIDA As String
    Private Agrupar As Boolean

    ''' <summary>
    ''' Snapshot of one grid row produced by Variables and consumed by Calculos.
    ''' </summary>
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' Sets up the form in one of two modes chosen by Editar. New mode builds the empty capture
    ''' grid and reads the document definition for stock direction, cost flags, concept and next
    ''' folio. It then loads the warehouse list and starts tmrInicio to focus the date. Edit mode
    ''' loads the saved header and lines for Documento and Folio, binds them read-only and leaves
    ''' printing, exporting and possibly cancelling enabled.
    ''' </summary>
    Private Sub frmESAlmacen20_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' OCULTACOSTO is read and then negated, so a False setting makes OcultaCosto True and
        ' shows costs.
        OcultaCosto = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "OCULTACOSTO", False))
        OcultaCosto = Not OcultaCosto
        Bascula = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False))
        If Bascula Then Puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
        ' The stored CAPTURACOSTOCOMPRA choice is applied first, but in new mode it is overwritten
        ' further down by OcultaCosto.
        chkCosto.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAPTURACOSTOCOMPRA", False))

        Dim clsCon As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Dt As DataTable
        Dim row As DataRow

        ' Without a connection the form stays as designed and no definition or data is loaded.
        If Not clsCon.Conexion(Cnn) Then Exit Sub

        If Not Editar Then

            ColumnasGrid()
            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = Usuario

            Dt = LeerSQLSeguro("Select * from Def_Doctos where CLAVE=@p0", Cnn, Documento)
            ' An unknown document type disables saving and stops setup here.
            If Dt.Rows.Count = 0 Then
                MsgBox("No se encontro la configuración del documento " & Documento, vbInformation)
                btnAceptar.Enabled = False
                Cnn.Close()
                Exit Sub
            End If

            row = Dt(0)
            ' AFECTA_INV 1 means the document adds stock and -1 that it removes stock; any other
            ' value leaves both flags off and locks the warehouse box.
            If row("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
                chkCtoPromES.Visible = True
                chkUltCtoES.Visible = True
            ElseIf row("AFECTA_INV") = -1 Then
                Suma = False
                Resta = True
            Else

                cboBodega.Enabled = False
                Suma = False
                Resta = False

            End If

            picResta.Visible = Resta
            picSuma.Visible = Suma
            AfectaCtoPromedio = row("COSTO_PROMEDIO")
            AfectaUltCosto = row("ULTIMO_COSTO")
            chkCtoPromES.Checked = AfectaCtoPromedio
            chkUltCtoES.Checked = AfectaUltCosto

            lblDocumento.Text = row("CONCEPTO")
            ' The folio shown comes from the definition's Folio column; saving may replace it with
            ' the value returned by IncrementaFolioAtomico.
            txtFolio.Texto = row("Folio")
            ' For stock-removing documents the total is shown only when OcultaCosto is True.
            If Resta Then
                lblTotal.Visible = OcultaCosto
                txtTotal.Visible = OcultaCosto
            End If

            'Actualizar cboBodega
            Dt = New DataTable
            Dt = clsCon.LeerSQL("Select Bodega from Bodegas order by Prioridad", Cnn)
            For Each row In Dt.Rows
                cboBodega.Items.Add(row(0))
            Next
            ' Selecting index 0 needs at least one row in Bodegas; on an empty list this
            ' assignment raises an exception.
            cboBodega.SelectedIndex = 0

            cboBodega.DropDownStyle = ComboBoxStyle.DropDownList
            ' Columna and Renglon start at the quantity cell of the first row.
            Columna = Grid.Columns.Item("CANTIDAD").Index
            Renglon = 0

            PV = True
            btnImportar.Enabled = True
            If Resta Then
                Grid.Columns("COSTO").Visible = OcultaCosto
                Grid.Columns("TOTAL").Visible = OcultaCosto
            End If

            ' Assigning Checked raises chkCosto_CheckedChanged when the value changes, which
            ' toggles the cost box and saves the value to CAPTURACOSTOCOMPRA; the lines after it
            ' then force the cost box and its label to match OcultaCosto.
            chkCosto.Checked = OcultaCosto
            chkCosto.Visible = OcultaCosto
            lblCosto.Visible = OcultaCosto
            txtCosto.Visible = OcultaCosto
            ' Focus is moved by the timer once the form is running rather than directly inside
            ' Load.
            tmrInicio.Enabled = True

        Else 'Editar

            ' Edit mode: the document is read-only and only printing, exporting and possibly
            ' cancelling stay available.
            btnExcel.Enabled = False

            Me.CancelButton = btnCerrar
            txtFecha.Enabled = False
            cboBodega.Enabled = False
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True
            txtObservaciones.Enabled = False
            txtFolio.Enabled = False
            txtTotal.Enabled = False
            chkCosto.Enabled = False

            Dt = LeerSQLSeguro("Select * from Def_Doctos where CLAVE=@p0", Cnn, Documento)
            ' In this mode the definition row is taken without a count check, so Documento must
            ' exist in Def_Doctos.
            row = Dt(0)
            If row("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
            ElseIf row("AFECTA_INV") = -1 Then
                Suma = False
                Resta = True
            Else
                Suma = False
                Resta = False
            End If
            AfectaCtoPromedio = row("COSTO_PROMEDIO")
            AfectaUltCosto = row("ULTIMO_COSTO")

            lblDocumento.Text = row("CONCEPTO")
            Dt = LeerSQLSeguro("Select * from Doctos_cab where Documento=@p0 and folio=@p1", Cnn, Documento, Folio)
            ' The header for Documento and Folio must exist; its ID links the lines queried below.
            row = Dt(0)

            If row("STATUS") = "C" Then lblCancelado.Visible = True

            ID = row("ID")
            txtFecha.Fecha = row("FECHA")
            txtUsuario.Texto = row("USUARIO")
            txtFolio.Texto = row("FOLIO")
            txtTotal.Valor = row("TOTAL")
            txtObservaciones.Text = row("OBSERVACIONES")
            ' Only the saved origin warehouse is offered, so the combo holds exactly one item in
            ' edit mode.
            cboBodega.Items.Add(row("BODEGAORIGEN"))
            cboBodega.SelectedIndex = 0

            ' ID is a numeric value read from the header, so it is appended into the SQL text. The
            ' aliases give the bound columns the same names and order as ColumnasGrid, RENGLON,
            ' UMED, CANTIDAD, CODIGO, DESCRIPCION, COSTO and TOTAL, so Numerar, Totales and
            ' btnCancelar_Click can address either grid the same way.
            Dt = clsCon.LeerSQL("SELECT     TOP (100) PERCENT dbo.DOCTOS_PART.NUM_PARTIDA AS [RENGLON], dbo.INVENTARIO.UMEDIDA AS UMED, dbo.DOCTOS_PART.CANTIDAD, dbo.DOCTOS_PART.CODIGO, " & _
                                " dbo.INVENTARIO.DESCRIPCION, dbo.DOCTOS_PART.COSTO, dbo.DOCTOS_PART.TOTAL " & _
                                " FROM         dbo.DOCTOS_PART INNER JOIN " & _
                                " dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                " WHERE(dbo.DOCTOS_PART.IDDOCTO = " & ID & ") ORDER BY dbo.DOCTOS_PART.NUM_PARTIDA", Cnn)

            If Resta Then
                lblTotal.Visible = OcultaCosto
                txtTotal.Visible = OcultaCosto
            End If

            With Grid
                .DataSource = Dt
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                ' These two-decimal formats are replaced by AjustaGrid further down, which applies
                ' the DECIMALES setting.
                .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                If Resta Then
                    .Columns("COSTO").Visible = OcultaCosto
                    .Columns("TOTAL").Visible = OcultaCosto
                End If
            End With

            Dim Acumulado As Double = 0
            Dim j As Integer

            ' Quantities are summed directly instead of through Totales, which would also rewrite
            ' every TOTAL cell.
            For j = 0 To Grid.Rows.Count - 1
                Acumulado = Acumulado + Grid("CANTIDAD", j).Value
            Next

            txtPartidas.Texto = Grid.Rows.Count

            txtArticulos.Texto = CStr(Math.Round(Acumulado, 2))

            btnCancelar.Visible = Cancelar

            btnCancelar.Enabled = Acceso.Acceso(544, False, "")

            ' Even when access is granted, cancelling is disabled for documents whose definition
            ' neither adds nor removes stock.
            If Not Suma And Not Resta Then btnCancelar.Enabled = False

            btnExportar.Enabled = True

            AjustaGrid()

            ' Congela disables the capture inputs so no lines can be added to a saved document.
            Congela()

        End If

        Cnn.Close()

        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

    End Sub

    Private Function LeerSQLSeguro(ByVal SQL As String, ByVal Cnn As SqlConnection, ByVal ParamArray Valores() As Object) As DataTable
        Dim Comando As New SqlCommand(SQL, Cnn)
        Dim p As Integer
        For p = 0 To Valores.Length - 1
            Comando.Parameters.AddWithValue("@p" & p, If(Valores(p), CObj("")))
        Next
        Dim Tabla As New DataTable
        Dim Adaptador As New SqlDataAdapter(Comando)
        ' SqlDataAdapter.Fill opens a closed connection for the call and leaves an already open
        ' one open, so callers keep control of Cnn.
        Adaptador.Fill(Tabla)
        Return Tabla
    End Function

    ''' <summary>
    ''' Shows a transient status text and starts tmrMensaje; the keypad quantity shortcuts in
    ''' txtCodigo_KeyPush use it.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub
    '
    Private Sub ColumnasGrid()
        ' Rebuilds the unbound capture grid with seven columns in a fixed order; RENGLON must stay
        ' first because Numerar writes column index 0. No PRECIO column is created, so Calculos
        ' only refreshes totals for this grid. Called from Load in new mode and from Limpiar after
        ' any bound table has been removed.
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            Dim CantidadCol As New DataGridViewTextBoxColumn()
            CantidadCol.DefaultCellStyle.Format = "N2"
            CantidadCol.DefaultCellStyle.NullValue = "0.00"
            CantidadCol.HeaderText = "CANTIDAD"
            CantidadCol.Name = "CANTIDAD"
            ' CANTIDAD is typed as String while COSTO and TOTAL are Double; quantities are still
            ' used numerically through Val and VB late-bound arithmetic in Totales and the keypad
            ' handlers.
            CantidadCol.ValueType = Type.GetType("System.String")

            .Columns.Add(CantidadCol)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim CostoCol As New DataGridViewTextBoxColumn()
            ' This three-decimal format is replaced by AjustaGrid, called below, with the format
            ' chosen from DECIMALES.
            CostoCol.DefaultCellStyle.Format = "#,##0.000"
            CostoCol.DefaultCellStyle.NullValue = "0.00"
            CostoCol.HeaderText = "COSTO"
            CostoCol.Name = "COSTO"
            CostoCol.ValueType = Type.GetType("System.Double")
            .Columns.Add(CostoCol)

            Dim TotalCol As New DataGridViewTextBoxColumn()
            TotalCol.DefaultCellStyle.Format = "N2"
            TotalCol.DefaultCellStyle.NullValue = "0.00"
            TotalCol.HeaderText = "TOTAL"
            TotalCol.Name = "TOTAL"
            TotalCol.ValueType = Type.GetType("System.Double")
            .Columns.Add(TotalCol)

            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue

            AjustaGrid()

            Dim column As DataGridViewColumn
            ' Programmatic sort mode stops header clicks from reordering rows, so grid order stays
            ' the capture order that btnAceptar_Click saves as NUM_PARTIDA.
            For Each column In .Columns
                column.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With

    End Sub
    '
    Private Sub AjustaGrid()

        ' Widths come from COMPRAS.ini, section DATOS, keyed by column name; a missing key yields
        ' -1 and leaves that column's width unchanged, while DESCRIPCION=300 would make it 300
        ' pixels wide.
        Dim x As Integer
        Dim Ancho As Integer
        Dim Campo As String
        Dim Formato As String

        For x = 0 To Grid.Columns.Count - 1
            Campo = Grid.Columns.Item(x).Name
            Ancho = Val(ObtenerDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", Campo, "-1"))
            If Ancho <> -1 Then
                Grid.Columns(x).Width = Ancho
            End If
        Next

        Dim Dec As Integer

        ' DECIMALES selects 2, 3 or 4 decimals for COSTO and TOTAL, and any other value falls back
        ' to 2; with DECIMALES=3 a cost of 1234.5 shows as 1,234.500.
        Dec = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))

        If Dec = 2 Then
            Formato = "#,##0.00"
        ElseIf Dec = 3 Then
            Formato = "#,##0.000"
        ElseIf Dec = 4 Then
            Formato = "#,##0.0000"
        Else
            Formato = "#,##0.00"
        End If

        With Grid
            .Columns("COSTO").DefaultCellStyle.Format = Formato
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = Formato
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With

    End Sub
    '
    Private Sub EditarPartida(ByVal Renglon As Integer)
        ' Opens frmPartida on one row with discount and tax percentages forced to 0 and Consulta
        ' set to the form's Editar mode. Only Cantidad and Costo are copied back when the dialog
        ' reports Ok, then Totales recomputes every TOTAL. Any exception, such as a null cell that
        ' cannot be converted, ends the method without a message.
        Try
            Dim Partida As New frmPartida
            Partida.PDescto = 0
            Partida.PIVA = 0
            Partida.PIEPS = 0
            Partida.Cantidad = Grid("CANTIDAD", Renglon).Value
            Partida.Costo = Grid("COSTO", Renglon).Value
            Partida.Descripcion = Grid("DESCRIPCION", Renglon).Value
            Partida.Consulta = Editar
            Partida.ShowDialog()
            If Partida.Ok Then
                Grid("CANTIDAD", Renglon).Value = Partida.Cantidad
                Grid("COSTO", Renglon).Value = Partida.Costo
                Totales()
            End If
        Catch ex As Exception
        End Try
    End Sub
    '
    Private Sub txtCodigo_BackgroundImageLayoutChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.BackgroundImageLayoutChanged
    End Sub
    ''' <summary>
    ''' The inventory help returns an empty string when nothing is chosen, and then the article
    ''' lookup is skipped.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        txtCodigo.Texto = HelpInventario(txtCodigo.Texto)
        If Len(txtCodigo.Texto) > 0 Then
            txtCodigo_Avanza()
        End If
    End Sub
    '    
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' Resolves the typed entry to an article and fills description, unit and pre-tax cost,
        ' then moves focus to the quantity box; the line itself is added later by Meter. An entry
        ' like 3*ABC splits at the first asterisk: Val of '3*' gives quantity 3 and ABC is
        ' searched. A lone asterisk is too short for this rule and is searched as a code.
        Avanzo = 0
        Dim Buscar As String
        Dim Cantidad As Double
        If InStr(txtCodigo.Texto, "*", CompareMethod.Binary) > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid$(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Buscar = Mid$(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Buscar = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If
        Bool2 = False
        ' An empty code box does nothing.
        If Len(txtCodigo.Texto) = 0 Then

        Else
            Dim Conx As New clsConexiones.clsConexiones
            Dim Cnn As New SqlConnection
            Dim Dt As New DataTable
            Dim Umed, Iva, PIEPS As Double

            Conx.Conexion(Cnn)

            ' Each pass searches INVENTARIO by CODIGO or CODIGO2. On a miss, ALTERNOS maps the
            ' alternate code to its base CODIGO and EQUIVALENCIA; the equivalence replaces any
            ' quantity typed before the asterisk, and the base code is searched on the next pass.
            ' When neither table matches, frmDesconocido is shown and the method ends without
            ' changing the description.
            Do While True
                Iva = 0
                PIEPS = 0
                Dt = LeerSQLSeguro("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, ULT_COSTO, BOOLLIBRE1, CODIGO,EXISTENCIA, BOOLLIBRE2  FROM INVENTARIO WHERE CODIGO=@p0 or CODIGO2=@p0", Cnn, Buscar)
                If Dt.Rows.Count = 0 Then
                    Dt = LeerSQLSeguro("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO=@p0", Cnn, Buscar)
                    If Dt.Rows.Count = 0 Then
                        Cnn.Close()
                        Dim Desconocido As New frmDesconocido
                        Desconocido.ShowDialog()
                        txtCodigo.Enfoca()
                        Exit Sub
                    Else
                        Buscar = Dt(0)(0)
                        CodigoMeter = Dt(0)(0)
                        Cantidad = Dt(0)(1)
                        txtCantidad.Valor = Cantidad
                    End If
                Else
                    Exit Do
                End If
            Loop

            ' CodigoMeter keeps the resolved inventory code so Meter stores it even when CODIGO2
            ' or an alternate was typed.
            Buscar = Dt(0)("CODIGO")
            CodigoMeter = Dt(0)("CODIGO")

            Cnn.Close()

            lblDescripcion.Visible = True
            lblDescripcion.Text = Dt(0)("DESCRIPCION")
            lblDescripcion.Tag = Buscar
            UMEDIDA = Dt(0)("UMEDIDA").ToString
            If lblExistencia.Visible Then lblExistencia.Text = Dt(0)("EXISTENCIA")
            PIEPS = Dt(0)("P_IVA")
            Iva = Dt(0)("P_IEPS")
            ' ULT_COSTO is rounded to four decimals and both tax percentages are divided out to
            ' give a pre-tax cost: with ULT_COSTO 116, one percentage at 16 and the other at 0,
            ' the cost becomes 116 / 1 / 1.16 = 100.
            Umed = Math.Round(Dt(0)("ULT_COSTO"), 4)

            Umed = (Umed / (1 + Iva / 100)) / (1 + PIEPS / 100)
            txtCosto.Valor = Umed
            '
            tmrCantidad.Enabled = False

            ' When the cost box is hidden, txtCantidad_Avanza adds the line using the cost
            ' computed here.
            txtCantidad.Enfoca()

        End If
    End Sub
    '
    Private Function HelpInventario(ByVal Buscar As String) As String
        ' Creates the inventory search object through Tardio and uses it late-bound: Mostrar shows
        ' the search for the given text, and its Codigo is returned only when OK is set, otherwise
        ' an empty string.
        Dim clsInv As Object
        HelpInventario = ""
        clsInv = Tardio("clsInventario.clsInventario")
        clsInv.Mostrar(Buscar)
        If clsInv.OK Then HelpInventario = clsInv.Codigo
        clsInv = Nothing
        Return HelpInventario
    End Function
    '
    Private Sub txtCodigo_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush

        ' Keyboard shortcuts from the code box. F4, keypad plus and keypad minus act only when the
        ' grid has rows and the code box is empty after ActualizaDato, so a half-typed code is
        ' left alone. F4 edits the current row; plus and minus change the last row.
        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True

            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim Lastrow As Integer
            Dim LastColumn As Integer
            Lastrow = Grid.Rows.Count - 1
            LastColumn = Grid.Columns("CANTIDAD").Index

            EditarPartida(Grid.CurrentRow.Index)

        ElseIf e.KeyCode = Keys.Up Then
            ' Up arrow hands focus to the grid and selects its last row.
            If Grid.Rows.Count > 0 Then
                Grid.Focus()
                Grid.Rows(Grid.Rows.Count - 1).Selected = True
            End If

        ElseIf e.KeyCode = Keys.Add Then
            e.Handled = True
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim LastColumn, Lastrow As Integer

            Lastrow = Grid.Rows.Count - 1
            LastColumn = Grid.Columns("CANTIDAD").Index
            ' Adds one to the last line's quantity; Calculos only refreshes totals because this
            ' grid has no PRECIO column.
            Grid.Item(LastColumn, Lastrow).Value = Grid.Item(LastColumn, Lastrow).Value + 1
            Calculos(Lastrow)
            Mensajito("Añadido a ultima partida")
            tmrLimpiar.Enabled = True

        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim Lastrow, LastColumn As Integer
            Lastrow = Grid.Rows.Count - 1
            LastColumn = Grid.Columns("CANTIDAD").Index
            ' The quantity drops only while above 1: 3 becomes 2, 1 stays 1, and 1.5 becomes 0.5.
            If Grid.Item(LastColumn, Lastrow).Value > 1 Then
                Grid.Item(LastColumn, Lastrow).Value = Grid.Item(LastColumn, Lastrow).Value - 1
                Calculos(Lastrow)
                Mensajito("Restado a ultima partida")
            End If
            tmrLimpiar.Enabled = True
        ElseIf e.KeyCode = Keys.F2 And e.Modifiers = Keys.Control Then
            Beep()
        End If

    End Sub
    '
    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        ' Places the shared Borde frame around the focused box; each LostFocus handler hides it,
        ' and the quantity and cost versions size it from their own width.
        Borde.Width = 124
        Borde.Location = New Point(txtCodigo.Left - 8, txtCodigo.Top - 23)
        Borde.Visible = True
    End Sub
    '
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub

    '
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        ' Reads one row into a RenglonLLeno, replacing Nothing or DBNull with 0 or an empty string
        ' both in the result and in the cell. Numbers go through Val, so '12abc' reads as 12 and
        ' text without a leading number as 0. It needs PRECIO, %DESCTO, %IVA and %IEPS columns and
        ' is reached only through Calculos after its PRECIO check.
        Dim Cantidad As Double
        Dim Codigo, Descripcion As String
        Dim PDescto, Precio, PIEPS, PIVA As Double
        '
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
                Cantidad = 0
            Else
                Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
            End If
        End If
        '
        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
                Precio = 0
            Else
                Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
            End If
        End If
        '
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
                PDescto = 0
            Else
                PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
            End If
        End If
        '
        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
                Codigo = ""
            Else
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
            End If
        End If
        '
        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
                Descripcion = ""
            Else
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
            End If
        End If
        '
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
                PIVA = 0
            Else
                PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
            End If
        End If
        '
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is System.DBNull.Value Then
                Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
                PIEPS = 0
            Else
                PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
            End If
        End If
        '
        Dim Lleno As New RenglonLLeno
        With Lleno
            .Cantidad = Cantidad
            .Codigo = Codigo
            .PDescto = PDescto
            .Precio = Precio
            .PIEPS = PIEPS
            .PIVA = PIVA
            .Descripcion = Descripcion
        End With
        '
        Return Lleno

    End Function
    '
    Private Sub Calculos(ByVal Renglon As Integer, Optional ByVal Totalizar As Boolean = True)
        '
        ' The capture grid has no price or tax columns; only the totals are refreshed.
        If Not Grid.Columns.Contains("PRECIO") Then
            If Totalizar Then Totales()
            Exit Sub
        End If
        ' For grids with price columns, clsCalculos.CalculosPOS supplies TOTAL, and PRECIO_NETO is
        ' the price after the percentage discount rounded to 2 decimals: price 50 with 10 percent
        ' gives 0.9 × 50 = 45.00. Totalizar False updates one row without recomputing the
        ' document.
        Dim Lleno As RenglonLLeno
        Lleno = Variables(Renglon)
        Dim Codigo As String
        Dim Cantidad As Double
        Dim PDescto, Precio, PIVA, PIEPS, PrecioN As Double
        Codigo = Lleno.Codigo
        Precio = Lleno.Precio
        Cantidad = Lleno.Cantidad
        PDescto = Lleno.PDescto
        PIVA = Lleno.PIVA
        PIEPS = Lleno.PIEPS
        '
        Dim Calcular As New clsCalculos.clsCalculos
        Calcular.Precio = Precio
        Calcular.Cantidad = Cantidad
        Calcular.PDesc = PDescto
        Calcular.IVA = PIVA
        Calcular.IEPS = PIEPS
        Dim Resultado As clsCalculos.clsCalculos.Resultado
        Resultado = Calcular.CalculosPOS
        '
        PrecioN = ((100 - PDescto) / 100) * Precio
        PrecioN = Math.Round(PrecioN, 2)
        '
        Grid.Item(Grid.Columns("PRECIO_NETO").Index, Renglon).Value = Math.Round(PrecioN, 2)
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultado.Total
        '
        If Totalizar Then Totales()

    End Sub
    '
    Private Sub Totales()
        ' Renumbers RENGLON, rewrites each TOTAL and fills the footer with the sum of totals, the
        ' row count and the sum of quantities. Each line total is quantity × (cost − discount +
        ' IEPS + IVA), using the parts DameCostito returns for the row's COSTO. If it returned
        ' cost 10 and zero for the rest, quantity 3 gives TOTAL 30. Clearing CodigoMeter ends the
        ' code override set for Meter.
        CodigoMeter = ""
        Dim Costito As sCosto
        Dim Desc, Precio, PIEPS, PIVA, TotDescto, TotIVA, TotIEPS, Total, Producto, SubTotal, Articulos As Double
        Dim x As Integer
        '
        Precio = 0
        PIVA = 0
        Desc = 0
        PIEPS = 0
        Producto = 0
        SubTotal = 0
        TotIVA = 0
        TotDescto = 0
        TotIEPS = 0
        Total = 0
        For x = 0 To Grid.Rows.Count - 1

            Costito = DameCostito(Grid("COSTO", x).Value, 0, 0, 0, False)
            Desc = Costito.Descuento * Grid("CANTIDAD", x).Value
            Precio = Costito.Costo * Grid("CANTIDAD", x).Value
            PIEPS = Costito.IEPS * Grid("CANTIDAD", x).Value
            PIVA = Costito.IVA * Grid("CANTIDAD", x).Value
            Producto = Precio - Desc + PIEPS + PIVA
            Grid("RENGLON", x).Value = x + 1
            Grid("TOTAL", x).Value = Producto
            TotDescto = TotDescto + Desc
            TotIVA = TotIVA + PIVA
            TotIEPS = TotIEPS + PIEPS
            SubTotal = SubTotal + Precio
            Total = Total + Producto
            Articulos = Articulos + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, x).Value)

        Next
        '
        txtTotal.Valor = Total
        txtPartidas.Texto = Grid.Rows.Count
        txtArticulos.Texto = Articulos.ToString

    End Sub
    '
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter inside the grid is swallowed and focus goes back to the code box.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            txtCodigo.Enfoca()
        End If
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' Double-click edits the current row through frmPartida in both new and edit modes.
        EditarPartida(Grid.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' F8 and Delete remove the current row only while capturing a new document, then renumber,
    ''' move the Renglon field back one and recompute totals; Delete also refocuses the code box.
    ''' Exceptions during removal are discarded. Keypad minus lowers the selected row's quantity
    ''' while it is above 1.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Dim Codigo As String
        If e.KeyCode = Keys.F4 Then
            Exit Sub
        ElseIf e.KeyCode = Keys.F8 Then

            Try
                If Grid.Rows.Count > 0 And Not Editar Then
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                End If
            Catch ex As Exception

            End Try
        ElseIf e.KeyCode = Keys.Delete Then

            Try
                If Grid.Rows.Count > 0 And Not Editar Then
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                    txtCodigo.Enfoca()
                End If
            Catch ex As Exception

            End Try

        ElseIf e.KeyCode = Keys.Add Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Subtract Then
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1
                Codigo = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                Calculos(Grid.CurrentRow.Index)
                Totales()
            End If
        End If

    End Sub
    '
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        ' Only CANTIDAD and COSTO can be edited in place; an edit on any other column is
        ' cancelled, and only in that case is the row's quantity saved to CantidadOriginal.
        PV = True
        Try
            Select Case Grid.Columns(e.ColumnIndex).Name

                Case "CANTIDAD"

                Case "COSTO"

                Case Else
                    e.Cancel = True
                    CantidadOriginal = Grid("CANTIDAD", e.RowIndex).Value
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "COSTO" Then
            ' After a quantity or cost edit the totals are refreshed, so the footer matches what
            ' btnAceptar_Click will save.
            Calculos(e.RowIndex)
            If CantidadOriginal > Grid("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then
                Codigo = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
            End If
        End If

    End Sub
    '
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        ' Every row insertion, from Meter or Importar, renumbers all rows so RENGLON always runs 1
        ' to n.
        Numerar()
    End Sub
    '
    Private Sub Numerar()
        ' Writes 1-based positions into column 0, which must be RENGLON; three rows get 1, 2, 3,
        ' and after deleting the middle one they become 1, 2.
        Dim x As Integer
        Dim Lastrow As Integer
        Lastrow = Grid.Rows.Count - 1
        For x = 0 To Lastrow
            Grid(0, x).Value = x + 1
        Next

    End Sub
    '
    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        'Añadiendo

        txtCantidad.ActualizaDato()
        ' With the cost box hidden, a positive quantity adds the line at once with the cost from
        ' txtCodigo_Avanza and resets the inputs to a default quantity of 1; zero or negative
        ' beeps and keeps focus. With it visible, focus moves on and txtCosto_Avanza adds the
        ' line.
        If Not txtCosto.Visible Then
            If txtCantidad.Valor > 0 Then

                '
                Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Valor), txtCosto.Valor, 0, 0, 0)
                lblDescripcion.Text = ""
                txtCantidad.Texto = "1"
                txtCodigo.Texto = ""
                txtCodigo.Enfoca()
            Else
                Beep()
                txtCantidad.Enfoca()
            End If
        ElseIf txtCosto.Visible Then
            txtCosto.Enfoca()
        End If

    End Sub

    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza
        ' This check catches only the literal text '0'; Meter repeats the test on the numeric
        ' value and refuses any zero quantity.
        If txtCantidad.Texto = "0" Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            txtCantidad.Enfoca()
        End If

        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, txtCantidad.Valor, txtCosto.Valor, 0, 0, 0)
    End Sub
    '
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Costo As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)
        ' Appends one capture line; the code-box paths and LLenaRenglon end here, while Importar
        ' writes rows itself. Zero quantity is rejected but negative values are accepted. A blank
        ' description means no article was resolved, so nothing is added and focus returns to the
        ' code box.
        Dim ColumnaCodigo As Integer

        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            txtCantidad.Enfoca()
            Exit Sub
        End If

        ' A code resolved by txtCodigo_Avanza replaces the text passed in.
        If CodigoMeter <> "" Then Codigo = CodigoMeter

        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
        Else
            Dim Renglon As Integer
            Dim ColumnaCantidad, ColumnaCosto, ColumnaTotal, ColumnaDescripcion, ColumnaUMED As Integer
            ColumnaCodigo = Grid.Columns("CODIGO").Index
            ColumnaDescripcion = Grid.Columns("DESCRIPCION").Index
            ColumnaCantidad = Grid.Columns("CANTIDAD").Index
            ColumnaCosto = Grid.Columns("COSTO").Index
            ColumnaTotal = Grid.Columns("TOTAL").Index
            ColumnaUMED = Grid.Columns("UMED").Index
            ' The new row's index is the count before Add, so with 4 existing rows the line goes
            ' to index 4; Add raises RowsAdded, which numbers it.
            Renglon = Grid.Rows.Count
            Grid.Rows.Add()
            Grid.Item(ColumnaCodigo, Renglon).Value = Codigo
            Grid.Item(ColumnaDescripcion, Renglon).Value = Descripcion
            Grid.Item(ColumnaUMED, Renglon).Value = UMed
            Grid.Item(ColumnaCantidad, Renglon).Value = Cantidad
            Grid.Item(ColumnaCosto, Renglon).Value = Costo
            Avanzo = 1
            ' Totales sets the line's TOTAL and clears CodigoMeter before the inputs are reset for
            ' the next entry.
            Totales()
            Grid.Rows(Renglon).Selected = True
            Grid.CurrentCell = Grid.Rows(Renglon).Cells(0)
            txtCodigo.Texto = ""
            txtCantidad.Valor = 0
            txtCosto.Valor = 0
            lblDescripcion.Text = ""
            lblExistencia.Text = ""
            tmrCodigo.Enabled = True
            txtCodigo.Enfoca()

        End If
    End Sub
    '
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Saves the document inside one transaction named COMPRA: stock check, folio increment,
        ' header and lines, then entry or exit movements; any exception rolls all of it back and
        ' shows the error. At least one line is required.
        If Grid.Rows.Count = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim clsCon As New clsConexiones.clsConexiones
        Dim Cnn As New System.Data.SqlClient.SqlConnection
        Dim Trans As SqlTransaction
        Dim Msg As String
        Dim Folio As Long
        Dim Insumos As Boolean
        ' INSUMO in Conf.ini makes stock-adding documents also run the insumo exit after the
        ' entry.
        Insumos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "INSUMO", False))

        If Not clsCon.Conexion(Cnn) Then Exit Sub

        Trans = Cnn.BeginTransaction("COMPRA")

        Folio = Val(txtFolio.Texto)
        ' FolioMostrado keeps the folio the user saw, so the success message can report when a
        ' different one was assigned.
        Dim FolioMostrado As Long = Folio

        Try
            Dim Mvto As clsMinv.clsMinv
            Mvto = New clsMinv.clsMinv
            '
            Mvto.Inicializa(Suma, Resta)
            Mvto.CostoPromedio = AfectaCtoPromedio
            Mvto.UltimoCosto = AfectaUltCosto

            If Insumos And Suma Then Mvto.InicializaInsumo()

            ' Each row becomes an ES movement carrying code, quantity, cost, date, user, document,
            ' folio, warehouse and the Suma/Resta direction.
            For x = 0 To Grid.Rows.Count - 1
                Mvto.AddPartida("ES", Grid.Item(Grid.Columns("CODIGO").Index, x).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, x).Value, Grid.Item(Grid.Columns("COSTO").Index, x).Value, _
                                0, txtFecha.Fecha, "", "", Usuario, "", Documento, txtFolio.Texto, Suma, Resta, cboBodega.Text, "", False, "", 0)

            Next

            ' For stock-removing documents, unless PermitirNegativos is set, stock is checked
            ' inside the transaction before anything is written; a failed check rolls back and
            ' ends without a message from this method.
            If Resta And Not PermitirNegativos Then If Not Mvto.ValidaInventarioAtomica(Cnn, Trans) Then Trans.Rollback() : Cnn.Close() : Me.Cursor = Cursors.Default : Exit Sub

            Dim numPart As Integer = 0
            Dim numRen As Integer = Grid.Rows.Count - 1

            ' The folio actually used comes from IncrementaFolioAtomico inside the same
            ' transaction, starting from the displayed one, and replaces the text box so the
            ' header carries it.
            Folio = clsCon.IncrementaFolioAtomico(clsConexiones.clsConexiones.TipoDoctos.ALM, Documento, CInt(txtFolio.Texto), Cnn, Trans)
            txtFolio.Texto = Folio

            Dim clsCre As New clsCrearTablas.clsCrearTablas
            Dim Dt As DataTable
            Dim Dr As DataRow

            ' STATUS 'A' marks an active document; btnCancelar_Click later changes it to 'C'.
            Dt = clsCre.DoctosCabeza()
            Dr = Dt.NewRow

            Dr("FECHA") = txtFecha.Fecha
            Dr("DOCUMENTO") = Documento
            Dr("FOLIO") = txtFolio.Texto
            Dr("USUARIO") = txtUsuario.Texto
            Dr("STATUS") = "A"
            Dr("TOTAL") = txtTotal.Valor
            Dr("OBSERVACIONES") = txtObservaciones.Text
            Dr("BODEGAORIGEN") = cboBodega.Text
            Dr("BODEGADESTINO") = ""
            Dt.Rows.Add(Dr)

            Dim Dt2 As DataTable

            Dt2 = clsCre.DoctosPart()

            For numPart = 0 To numRen
                Dr = Dt2.NewRow
                ' Lines are numbered by grid position, so NUM_PARTIDA matches RENGLON; IDDOCTO is
                ' written as 0, and the value GrabaDoctoAtomico returns for header and lines
                ' together is kept in ID.
                Dr("IDDOCTO") = 0
                Dr("NUM_PARTIDA") = numPart + 1
                Dr("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, numPart).Value
                Dr("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, numPart).Value
                Dr("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, numPart).Value
                Dr("COSTO") = Grid.Item(Grid.Columns("COSTO").Index, numPart).Value
                Dr("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, numPart).Value
                Dt2.Rows.Add(Dr)

            Next

            Dim Docto As clsDocto.clsDocto
            'Crear docto
            Docto = New clsDocto.clsDocto
            ID = Docto.GrabaDoctoAtomico(Dt, Dt2, "DOCTOS", Cnn, Trans)

            ' Suma posts an entry and Resta an exit; a document with neither flag writes only its
            ' header and lines.
            If Suma Then
                Mvto.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, Cnn, Trans, False, False)
                If Insumos Then Mvto.SalidaInsumo(txtFecha.Fecha, txtFolio.Texto, Cnn, Trans, False, True, False)
            ElseIf Resta Then
                Mvto.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, Cnn, Trans, False, True, False)
            End If

            Trans.Commit()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Try
                Trans.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                ' Throws an InvalidOperationException if the connection
                ' is closed or the transaction has already been rolled
                ' back on the server.
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType)
                Console.WriteLine("  Message: {0}", exRollback.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try

        End Try

        Cnn.Close()

        Msg = ""
        ' When the increment returned a folio other than the one shown, the success message names
        ' the new one.
        If FolioMostrado <> Val(txtFolio.Texto) Then Msg = "Por actualización el Folio a cambiado a " & txtFolio.Texto
        Mensaje.Mensaje("Documento de almácen registrado con éxito.", Msg, True, False, True)

        ' After saving an imported model its header is marked 'P' and the file rewritten with
        ' schema, so importing it again finds a STATUS other than 'A' and saving stays disabled.
        If Cargado Then
            DtCabezas(0).Item("STATUS") = "P"
            dsOpen.WriteXml(ficheroOpen, XmlWriteMode.WriteSchema)
        End If

        btnExcel.Enabled = False
        txtObservaciones.Enabled = False
        cboBodega.Enabled = False
        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True
        btnImportar.Enabled = False
        btnExportar.Enabled = True
        ' The saved document is frozen; only Nuevo starts another capture.
        Congela()
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        Me.Cursor = Cursors.Default
    End Sub
    '
    Private Sub Congela()
        ' Disables the capture inputs; DesCongela re-enables the same controls.
        lblCodigo.Enabled = False
        txtCodigo.Enabled = False
        lblCantidad.Enabled = False
        txtCantidad.Enabled = False
        lblCosto.Enabled = False
        txtCosto.Enabled = False
        chkCosto.Enabled = False
    End Sub

    Private Sub DesCongela()
        chkCosto.Enabled = True
        lblCodigo.Enabled = True
        txtCodigo.Enabled = True
        lblCantidad.Enabled = True
        txtCantidad.Enabled = True
        lblCosto.Enabled = True
        txtCosto.Enabled = True
    End Sub
    '
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Resets the form for another document of the same type. The grid is unbound and rebuilt by
    ''' ColumnasGrid so its columns match the capture layout again. The folio shown is the previous
    ''' one plus one, which btnAceptar_Click replaces with the atomically incremented value when
    ''' saving.
    ''' </summary>
    Private Sub Limpiar()
        btnImprimir.Enabled = False
        txtFecha.Fecha = DameFecha()
        txtFecha.Enabled = True
        txtObservaciones.Enabled = True
        lblCodigo.Enabled = True
        txtCodigo.Enabled = True
        lblCantidad.Enabled = True
        txtCantidad.Enabled = True
        lblCosto.Enabled = True
        txtCosto.Enabled = True
        txtArticulos.Texto = ""
        txtPartidas.Texto = ""
        chkCosto.Enabled = True
        With Grid
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGrid()
        End With
        txtTotal.Valor = 0
        txtObservaciones.Text = ""
        btnExcel.Enabled = True
        txtFolio.Texto = Val(txtFolio.Texto) + 1

        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
        txtObservaciones.Enabled = True
        DesCongela()
        txtCodigo.Enfoca()
    End Sub
    '
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        '
        Dim Imprimir As New frmImprimir
        ' MINI sends the document ID straight to the thermal printer; any other format builds an
        ' XML dataset for the report engine.
        Imprimir.Documento = Documento
        Imprimir.ShowDialog()
        '
        If Not Imprimir.Ok Then Imprimir = Nothing : Exit Sub
        If Imprimir.Tipo = "MINI" Then
            Dim Mini As New clsTermica80.clsTermica
            Mini.ImprimeAlmacen(ID, lblDocumento.Text & "-" & txtFolio.Texto, "")
            Exit Sub
        End If

        Dim Formato, D As String
        '
        Formato = Imprimir.Formato
        Imprimir = Nothing
        '
        Me.Cursor = Cursors.WaitCursor
        '
        Dim clsConx As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Dr As DataRow
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        Dim SQL As String
        Dim dt As DataTable

        If Not clsConx.Conexion(Cnn) Then Exit Sub
        '        
        SQL = "SELECT  ID, DOCUMENTO, FOLIO, HORA, FECHA, OBSERVACIONES, TOTAL, STATUS, USUARIO, BODEGAORIGEN, BODEGADESTINO FROM     dbo.DOCTOS_CAB WHERE  DOCUMENTO = @Documento AND FOLIO = @Folio"

        dt = New DataTable

        ' The ID is read again from DOCTOS_CAB by the folio shown and Documento, so the parts
        ' query below matches the printed header.
        dt = LeerSQLSeguro("SELECT ID FROM DOCTOS_CAB WHERE FOLIO = @p0 AND DOCUMENTO = @p1", Cnn, txtFolio.Texto, Documento)
        Dr = dt(0)
        ID = Dr("ID")
        dt = Nothing

        ' Both SELECT statements run as one batch; Fill creates one table for each, renamed CABEZA
        ' and PARTIDAS for the report, with lines ordered by their DOCTOS_PART ID.
        SQL = SQL & ";" & "SELECT        TOP (100) PERCENT dbo.DOCTOS_PART.NUM_PARTIDA, dbo.DOCTOS_PART.CANTIDAD, dbo.DOCTOS_PART.COSTO, dbo.DOCTOS_PART.TOTAL, dbo.DOCTOS_PART.OBSERVACIONES, dbo.INVENTARIO.* " & _
                            "FROM   dbo.DOCTOS_PART INNER JOIN " & _
                             " dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                             "  WHERE dbo.DOCTOS_PART.IDDOCTO = " & ID & " " & _
                             "ORDER BY dbo.DOCTOS_PART.ID"

        da = New SqlDataAdapter(SQL, Cnn)
        da.SelectCommand.Parameters.AddWithValue("@Documento", If(Documento, ""))
        da.SelectCommand.Parameters.AddWithValue("@Folio", If(txtFolio.Texto, ""))
        da.Fill(ds)
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Cnn.Close()

        D = AppPath()
        ' The XML goes to an XML folder at the root of the application's drive: with AppPath
        ' C:\Sistema the file is C:\XML\Almacen.xml.
        D = System.IO.Path.GetPathRoot(AppPath()) & "XML\Almacen.xml"
        ds.WriteXml(D, System.Data.XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default
        '
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Imprimir
        Reporte.Titulo = lblDocumento.Text
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(Formato, D)
        Reporte = Nothing
        '
    End Sub

    Private Sub chkCosto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCosto.CheckedChanged
        ' The cost box's visibility decides whether txtCantidad_Avanza adds the line directly or
        ' hands over to txtCosto_Avanza; the choice is saved to CAPTURACOSTOCOMPRA for the next
        ' load.
        If chkCosto.Checked Then
            lblCosto.Visible = True
            txtCosto.Visible = True
        Else
            lblCosto.Visible = False
            txtCosto.Visible = False
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAPTURACOSTOCOMPRA", chkCosto.Checked)

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        If txtCodigo.Enabled Then txtCodigo.Enfoca()
    End Sub

    Private Sub txtFecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFecha.Load

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub tmrInicio_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInicio.Tick
        ' One-shot timer: it disables itself and focuses the date box once after new-mode Load.
        tmrInicio.Enabled = False
        txtFecha.Enfoca()
    End Sub

    Private Sub txtCantidad_txtGotFocus() Handles txtCantidad.txtGotFocus
        Borde.Width = txtCantidad.Width + 18
        Borde.Location = New Point(txtCantidad.Left - 12, txtCantidad.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCantidad_txtLostFocus() Handles txtCantidad.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub txtCosto_txtGotFocus() Handles txtCosto.txtGotFocus
        Borde.Width = txtCosto.Width + 18
        Borde.Location = New Point(txtCosto.Left - 12, txtCosto.Top - 23)
        Borde.Visible = True
    End Sub

    Private Sub txtCosto_txtLostFocus() Handles txtCosto.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub btnImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()

        fd.Filter = "Importación de modelo documento Almácen (*.Alm)|*.Alm"
        ' CheckFileExists is off, so any typed name is accepted; a cancelled dialog leaves
        ' FileName empty and nothing is imported.
        fd.CheckFileExists = False
        fd.Title = "Selección del archivo"
        fd.ShowDialog()

        If fd.FileName <> "" Then
            ficheroOpen = fd.FileName
            Importar(ficheroOpen)
        End If

    End Sub

    Private Sub btnExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        Dim Exportar As New clsExportar
        Exportar.Exportar(Documento, txtFolio.Texto)
        Exportar = Nothing
    End Sub

    Private Sub Importar(ByVal Archivo As String)

        ' Loads a model document saved as an XML dataset. Table 0 is the header, from which ID,
        ' STATUS and OBSERVACIONES are read, and table 1 holds lines appended after any already
        ' captured. Only a header with STATUS 'A' enables saving, and Cargado makes
        ' btnAceptar_Click mark the file processed afterwards.
        btnExcel.Visible = False
        Me.CancelButton = btnCerrar
        txtFolio.Enabled = False
        txtTotal.Enabled = False
        Dim row As DataRow

        ' Clear empties the rows of any earlier import so the header at index 0 belongs to this
        ' file.
        dsOpen.Clear()
        Dim Ajustes As New System.Xml.XmlReaderSettings
        ' DTD processing is ignored and no resolver is set, so reading the file does not pull in
        ' external content.
        Ajustes.DtdProcessing = System.Xml.DtdProcessing.Ignore
        Ajustes.XmlResolver = Nothing
        Using Lector As System.Xml.XmlReader = System.Xml.XmlReader.Create(Archivo, Ajustes)
            dsOpen.ReadXml(Lector)
        End Using
        DtCabezas = New DataTable
        DtPartidas = New DataTable
        DtCabezas = dsOpen.Tables(0)
        DtPartidas = dsOpen.Tables(1)

        Dim clsConex As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Renglon As Integer
        Dim Status As String

        If Not clsConex.Conexion(Cnn) Then Exit Sub

        row = DtCabezas(0)
        ID = row("ID")
        Status = row("STATUS")
        txtObservaciones.Text = row("OBSERVACIONES")

        ' Rows are written from the first appended index, so imported lines follow any lines
        ' already captured.
        Renglon = Grid.Rows.Count

        For Each row In DtPartidas.Rows

            Grid.Rows.Add()
            Grid("RENGLON", Renglon).Value = Renglon + 1
            Grid("UMED", Renglon).Value = row("UMEDIDA")
            Grid("CANTIDAD", Renglon).Value = row("CANTIDAD")
            Grid("CODIGO", Renglon).Value = row("CODIGO")
            Grid("DESCRIPCION", Renglon).Value = row("DESCRIPCION")
            Grid("COSTO", Renglon).Value = row("COSTO")
            Grid("TOTAL", Renglon).Value = row("TOTAL")
            Renglon = Renglon + 1

        Next

        ' Totales replaces the imported TOTAL values with ones computed from COSTO and CANTIDAD.
        Totales()
        Cnn.Close()

        Grid.Columns("RENGLON").Width = 20
        Grid.Columns("UMED").Width = 35
        AjustaGrid()

        btnCancelar.Visible = Cancelar

        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With
        Cargado = True
        If Status <> "A" Then
            btnAceptar.Enabled = False
            Mensaje.Mensaje("Este documento ya fué procesado.", "", True, False, True)
        Else
            btnAceptar.Enabled = True
            Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)
        End If


    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancels a saved document in a transaction named ALMACEN by posting opposite movements
        ' and setting STATUS 'C'.
        If Not Mensaje.Mensaje("¿Deseas cancelar el documento?", "", True, True, True) Then Exit Sub

        Dim clsConex As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Trans As SqlTransaction
        Dim Dt As DataTable

        If Not clsConex.Conexion(Cnn) Then Exit Sub
        Trans = Cnn.BeginTransaction("ALMACEN")

        Try
            Dt = New DataTable
            ' Inicializa receives the inverted flags, so a stock-adding document is reversed by an
            ' exit and a stock-removing one by an entry; for Suma True and Resta False the stock
            ' check runs and SalidaAtomica is called.
            Dim Mvto As New clsMinv.clsMinv
            '
            Mvto.Inicializa(Not Suma, Not Resta)
            Mvto.CostoPromedio = AfectaCtoPromedio
            Mvto.UltimoCosto = AfectaUltCosto
            For x = 0 To Grid.Rows.Count - 1
                ' Rows are read until the first empty quantity cell; the AddPartida flag is True
                ' here where saving passes False.
                If Len(Grid("CANTIDAD", x).Value) = 0 Then Exit For
                Mvto.AddPartida("ES", Grid("CODIGO", x).Value, Grid("CANTIDAD", x).Value, Grid("COSTO", x).Value, _
                                0, txtFecha.Fecha, "", "", "", "", Documento, txtFolio.Texto, Suma, Resta, cboBodega.Text, "", True, "", 0)
            Next
            '
            If Not Resta And Not PermitirNegativos Then If Not Mvto.ValidaInventarioAtomica(Cnn, Trans) Then Trans.Rollback() : Cnn.Close() : Exit Sub
            '
            If Not Suma Then
                ' Not Suma covers stock-removing documents, which get an entry; Not Resta covers
                ' stock-adding ones, which get an exit.
                Mvto.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, Cnn, Trans, True, False)
            ElseIf Not Resta Then
                Mvto.SalidaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, Cnn, Trans, True, False, False)
            End If

            ' The status update shares the transaction, so it commits only together with the stock
            ' movements.
            Dim Comando As New SqlCommand("UPDATE DOCTOS_CAB SET STATUS='C' WHERE DOCUMENTO=@Documento AND FOLIO=@Folio", Cnn, Trans)
            Comando.Parameters.AddWithValue("@Documento", If(Documento, ""))
            Comando.Parameters.AddWithValue("@Folio", If(txtFolio.Texto, ""))
            Comando.ExecuteNonQuery()

            Trans.Commit()

        Catch ex As Exception
            Try
                Trans.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
            Catch exRollback As Exception
                ' Throws an InvalidOperationException if the connection
                ' is closed or the transaction has already been rolled
                ' back on the server.
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType)
                Console.WriteLine("  Message: {0}", exRollback.Message)
            End Try
            ' On any failure the method ends here and btnCancelar stays enabled.
            Exit Sub
        End Try
        '
        Cnn.Close()

        Mensaje.Mensaje("Documento cancelado con éxito.", "", True, False, True)
        btnCancelar.Enabled = False
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        ' Opens the Excel import form set to the warehouse document type.
        Dim ImportarExcel As New frmImportarExcel20
        ImportarExcel.TipoDocto = frmImportarExcel20.famCompras.Almacen
        ImportarExcel.ShowDialog()
        ImportarExcel = Nothing
    End Sub

    ''' <summary>
    ''' Public entry that adds a line from a code and quantity: BuscaCodigo supplies description,
    ''' unit and costs, and Meter appends the line at the end of the grid whatever Renglon is.
    ''' Renglon is used only to clear that row's description when the code is unknown.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Codigo As String, ByVal Cantidad As Double, ByVal Renglon As Integer, ByVal Costo As Double, ByVal BuscaCosto As Boolean)
        Dim clsCon As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim row As DataRow
        If Not clsCon.Conexion(Cnn) Then Exit Sub

        row = clsCon.BuscaCodigo(Codigo, "DESCRIPCION, COSTO_PROM, UMEDIDA, P_IVA", Cnn)

        Cnn.Close()

        ' An unknown code shows up as DBNull in the first field of the returned row.
        If row(0) Is DBNull.Value Then
            MsgBox("Código desconocido")
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""

        Else

            ' BuscaCosto takes the average cost, otherwise the given cost is used; either way IVA
            ' is divided out, so 116 with P_IVA 16 gives 116 / 1.16 = 100.
            If BuscaCosto Then
                Costo = row("COSTO_PROM") / (1 + (row("P_IVA") / 100))
            Else
                Costo = Costo / (1 + (row("P_IVA") / 100))
            End If

            Meter(Codigo, row("DESCRIPCION"), row("UMEDIDA"), Cantidad, Costo, 0, 0, 0)

        End If

    End Sub

    Private Sub txtCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCosto.Load

    End Sub

End Class

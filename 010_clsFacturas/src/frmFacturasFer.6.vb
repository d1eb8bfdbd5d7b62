' The form loads invoice document settings and kit promotions from SQL Server and drives line-item
' entry in Grid. CargarConf fills cboDocumento with the VENTAS/FACTURAS documents the user may
' access, keeping a parallel Doctos array, and selects the default key. CargaComportamiento reads
' one document key's DEF_DOCTOS row into form-level flags and reads the next folio from SERIES.
' Grid_CellEndEdit uses those flags to look up articles, check stock and pick the next cell,
' handing the target through Renglon, Columna and IniciarEdicion to tmrPosicionar. Each database
' method opens its own connection through clsConexiones.
Imports ClassLibrary1
Imports clsMensaje
Imports System.Data.SqlClient
Imports clsFiltroVistas
Imports clsConexiones
Imports clsProcedures
Imports clsCrearTablas
Imports clsCalculos
Imports clsDocto
Imports System.Windows.Forms.DataGridView
Imports ReportesImpresiones
Imports clsMinv
Imports clsFormasPago
Imports clsAccesos
Imports clsSyncRenreRo
Imports clsCxC
Imports clsCFDI
Imports clsCrypto
Imports clsReportesCxC
Imports AyudaClientes
Imports clsReportesFacturas
Imports clsTermica80

Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds PromoKitt from active KITTS policies. Every array here is 1-based: slot 0 is never
    ''' filled, so NumReg ends equal to the number of kept policies. Each kept policy also gets its
    ''' POL_INVENTARIO items in Contenido and its POL_DOCTOS keys in Doctos.
    ''' </summary>
    Private Sub CargaPoliticasKitts()

        ' Nothing is loaded, and PromoKitt is left as it was, unless the PROMOCIONESFACT key under
        ' DATOS in Conf.ini reads as True.
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False) = False Then Exit Sub

        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Renglones As DataRow, DetRenglones As DataRow, DoctRenglones As DataRow
        Dim DatosPolitica As New DataTable
        Dim i, NumReg, Index As Integer
        Dim Contenido As DataTable, Sql As String
        Dim Documtos As DataTable, SqlDoct As String
        Dim FechaI As Date, FechaF As Date, FechaSist As Date
        Dim SqlPol As String

        Con.Conexion(Cnn)
        Try

        Contenido = New DataTable
        Documtos = New DataTable
        NumReg = 0 'Se inicia en cero para separar cada renglon
        ' The EXISTS filter keeps only policies linked to at least one document in POL_DOCTOS.
        SqlPol = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " &
                "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA " &
                " FROM         dbo.POLITICAS " &
                " WHERE EXISTS (SELECT 1 FROM dbo.POL_DOCTOS WHERE dbo.POLITICAS.CLAVE = dbo.POL_DOCTOS.CLAVE_POL)" &
                " AND dbo.POLITICAS.TIPOPOLITICA='KITTS' " &
                " AND dbo.POLITICAS.STATUS = 'A'"

        DatosPolitica = Con.LeerSQL(SqlPol, Cnn)

        ' Resetting to a single empty slot discards promotions from any earlier load, so a reload
        ' does not append duplicates.
        ReDim PromoKitt(0 To 0)
        NumReg = 0
        If DatosPolitica.Rows.Count > 0 Then
            For Each Renglones In DatosPolitica.Rows
                ' Only policies with VIGENCIA set are date-checked; the others are always kept.
                ' Both bounds are inclusive: a POS date equal to FECHAF is kept, and one day past
                ' FECHAF is skipped.
                If Renglones("VIGENCIA") = True Then
                    FechaI = CDate(Renglones("FECHAI"))
                    FechaF = CDate(Renglones("FECHAF"))
                    FechaSist = DameFechaPOS()
                    ' The skip happens before NumReg is incremented, so rejected policies leave no
                    ' gap in PromoKitt.
                    If Not (FechaI <= FechaSist And FechaF >= FechaSist) Then Continue For
                End If

                NumReg = NumReg + 1
                ' Preserve grows the array by one slot per kept policy and keeps the entries
                ' already filled.
                ReDim Preserve PromoKitt(0 To NumReg)

                PromoKitt(NumReg).Clave = CStr(Renglones("CLAVE"))
                PromoKitt(NumReg).Vigencia = CBool(Renglones("VIGENCIA"))
                PromoKitt(NumReg).FechaI = CDate(Renglones("FECHAI"))
                PromoKitt(NumReg).FechaF = CDate(Renglones("FECHAF"))
                PromoKitt(NumReg).PrecioOferta = CDbl(Renglones("PRECIO_OFERTA"))


                i = 0
                ' Doubling any single quote lets the key sit inside the SQL string literal.
                Sql = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(Renglones("CLAVE").ToString, "'", "''") & "'"
                Contenido = Con.LeerSQL(Sql, Cnn)

                ' Sizing to Count leaves room for items 1..Count. For example, 3 rows give bounds
                ' 0 To 3, and items land in 1, 2 and 3. With no rows, Contenido is not resized.
                If Contenido.Rows.Count > 0 Then ReDim Preserve PromoKitt(NumReg).Contenido(0 To Contenido.Rows.Count)

                For Each DetRenglones In Contenido.Rows
                    i = i + 1
                    PromoKitt(NumReg).Contenido(i).Codigo = CStr(DetRenglones("CODIGO"))
                    PromoKitt(NumReg).Contenido(i).Cantidad = CDbl(DetRenglones("CANTIDAD"))
                    PromoKitt(NumReg).Contenido(i).Precio = CDbl(DetRenglones("PRECIO"))
                Next

                Index = 0
                SqlDoct = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(Renglones("CLAVE").ToString, "'", "''") & "'"
                Documtos = Con.LeerSQL(SqlDoct, Cnn)

                ' Doctos follows the same 1-based layout. The EXISTS filter in SqlPol means each
                ' policy read here had at least one POL_DOCTOS row when the query ran.
                If Documtos.Rows.Count > 0 Then ReDim Preserve PromoKitt(NumReg).Doctos(0 To Documtos.Rows.Count)

                For Each DoctRenglones In Documtos.Rows

                    Index = Index + 1
                    PromoKitt(NumReg).Doctos(Index) = CStr(DoctRenglones("CLAVE_DOCTO"))

                Next
            Next
        End If
        Finally
            ' Finally closes the connection even when a conversion such as CDate throws. The
            ' exception still reaches the caller.
            Cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' A typed apostrophe becomes a hyphen, so text entered in the grid cell cannot contain single
    ''' quotes.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim Tecla As Char = e.KeyChar
        If Tecla = "'" Then
            e.KeyChar = "-"
        End If
    End Sub
    ''' <summary>
    ''' Copies one DEF_DOCTOS row into the form's behaviour flags and shows or enables the matching
    ''' controls. An empty key or a failed connection returns with nothing changed.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)

        If Concepto = "" Then
            Exit Sub
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Renglon As DataRow
        Dim tbl As DataTable
        Dim Sql As String

        If Con.Conexion(Cnn) = False Then
            Exit Sub
        End If


        Sql = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, " &
              "ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, " &
              "LISTA_PRECIOS, CANCELABLE " &
        " FROM DEF_DOCTOS" & _
        " WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        tbl = Con.LeerSQL(Sql, Cnn)


        ' With no matching row, Aceptar is disabled and the connection is closed before returning.
        If tbl.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Cnn.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If


        txtUsuario.Texto = GlobalUsuario

        Renglon = tbl.Rows(0)
        ' The caption becomes "[key] concept name".
        Text = "[" & Concepto & "] " & Renglon("CONCEPTO")
        txtSerie.Texto = Renglon("SERIE")
        CapturarDesctoCabeza = Renglon("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = Renglon("CAPTURA_DESC_PART")
        AfectaCxC = Renglon("AFECTA_CXC")
        ' auxAfectaCxC keeps its own copy of the AFECTA_CXC value read from DEF_DOCTOS.
        auxAfectaCxC = AfectaCxC
        ' ConceptoCxC is only assigned when the document affects CxC; otherwise it keeps its
        ' previous value.
        If AfectaCxC Then ConceptoCxC = Renglon("CONCEPTOCXCP")
        AfectaCtoPromedio = Renglon("COSTO_PROMEDIO")
        AfectaUltCosto = Renglon("ULTIMO_COSTO")
        CapturaVendedor = CBool(Renglon("CAPTURA_VENDEDOR"))

        PRECIO_CABEZA = CBool(Renglon("PRECIO_CABEZA"))
        MODIFICAR_PRECIOS = CBool(Renglon("MODIFICAR_PRECIOS"))
        LISTA_PRECIOS = Renglon("LISTA_PRECIOS")
        PrecioActual = LISTA_PRECIOS
        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor
        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' LISTA_PRECIOS is 1-based and the combo index is 0-based, so list 1 selects item 0.
        ' cboPrecio.Text is later used as a column name in the article lookup.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = CBool(Renglon("CANCELABLE"))

        ' The folio comes from SERIES.ACTUAL for the series that was just placed in txtSerie.
        tbl = Con.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", Cnn)


        ' The connection is closed before the result is checked, because the remaining steps only
        ' touch controls.
        Cnn.Close()

        If tbl.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = tbl(0)(0)
        End If

        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub
    ''' <summary>
    ''' Fills the document combo and selects the default document. Doctos(i) always describes
    ''' cboDocumento.Items(i), because both are filled at the same index.
    ''' </summary>
    Private Sub CargarConf()
        Tipo = "VENTAS" : Familia = "FACTURAS"

        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim RowFTP As DataRow, i As Integer
        Dim Dats As DataTable
        Dim Sql As String
        Dim j As Integer

        If Con.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dats = New DataTable

        ' Documents are ordered by ID when that column exists and by CLAVE otherwise, and this
        ' decides the combo order.
        If Con.ExisteColumna("ID", "DEF_DOCTOS") Then
            Dats = Con.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY ID", Cnn)
        Else
            Dats = Con.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY CLAVE", Cnn)

        End If

        cboDocumento.Items.Clear()
        ' j is incremented before each check, so the first row returned is checked against 859,
        ' the second against 860, and so on. The access number therefore depends on a row's
        ' position in the query, not on its key.
        j = 858

        For Each RowFTP In Dats.Rows
            j += 1
            If Acceso.Acceso(j, False, "") Then

                cboDocumento.Items.Add(RowFTP(1))
                ' Rows the user may not access are skipped without adding an item, so the Doctos
                ' index stays equal to the combo index.
                Doctos(cboDocumento.Items.Count - 1).Clave = CStr(RowFTP(0))
                Doctos(cboDocumento.Items.Count - 1).Descripcion = RowFTP(1)

            End If
        Next


        Concepto = ""
        Concepto = Con.BuscaDefault(Tipo, Familia, Cnn)

        Cnn.Close()


        ' If the default key was filtered out by access, no entry is selected.
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit For
            End If
        Next

        ' An empty default disables Aceptar. If a default exists but no document is accessible,
        ' every entry control is disabled and focus goes to the combo.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtCliente.Enabled = False
                cboPrecio.Enabled = False
                cboElaboracion.Enabled = False
                Grid.Enabled = False
                txtVendedor.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only acts while Editar is True, and it reads the CODIGO cell of the current row.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick


        If Editar = True Then
            Dim Codigo As String
            If Grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value

        End If
    End Sub

    ''' <summary>
    ''' Validates the edited cell, fills article data and chooses the next cell. The handler never
    ''' moves the cursor itself: it sets Renglon, Columna and optionally IniciarEdicion, then
    ''' enables tmrPosicionar, because changing the current cell inside CellEndEdit would be a
    ''' reentrant call that DataGridView rejects.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Try
            Dim Codigo As String, Descripcion As String, monto As Double, Existencia As Double, Porcentaje As Double
            Dim Equivale As Double

            'Validar para que en la cantidad no se meta cero
            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then

                ' A zero quantity recalculates the row and sends the cursor back to the same cell.
                If CDbl(Grid.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no debe ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    Calculos(e.RowIndex)
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If

                ' Quantity text longer than six characters, with NoCortar off, is treated as a
                ' scanned code. For example, "12345678" typed into CANTIDAD sets the quantity to
                ' 1, moves the text to CODIGO and jumps to the lookup.
                If Len(CStr(Grid.Item(e.ColumnIndex, e.RowIndex).Value)) > 6 And NoCortar = False Then

                    'Meterle barras a la grid
                    Dim CodigoGrid As String = Grid.Item(e.ColumnIndex, e.RowIndex).Value

                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoGrid

                    Codigo = CodigoGrid
                    GoTo BuscarCodigo

                Else

                    ' For a normal quantity on a row that already has a code and description,
                    ' stock is re-read and checked at ValidarExistencia. Any error in this check
                    ' is swallowed, and the row is then recalculated and the cursor moves one
                    ' column right.
                    Try
                        'solamente si trae codigo busca existencia
                        If Len(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value) > 0 Then

                            If Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then

                                Existencia = DameExistencia(Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                                GoTo ValidarExistencia
                            End If


                        End If
                    Catch ex As Exception

                    End Try
                    ' This point is reached when the stock check is not taken. No Case below
                    ' matches CANTIDAD, so the handler ends after this.
                    Calculos(e.RowIndex)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex + 1
                    tmrPosicionar.Enabled = True
                End If
            End If
            ' Select Case True runs the first Case whose condition is true, here the one matching
            ' the edited column's name.
            Select Case True


                Case Grid.Columns(e.ColumnIndex).Name = "CODIGO"
                    Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                    ' An empty code stops without a lookup. Otherwise the code is upper-cased and
                    ' written back.
                    If Codigo = "" Then Exit Sub
                    Codigo = Codigo.ToUpper
                    Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo


' This lookup is reached both from the CODIGO case and from the scanned-code path, where Codigo is
' already set.
BuscarCodigo:
                    Dim Con As New clsConexiones.clsConexiones
                    Dim Cnn As New SqlConnection
                    Dim RowArticulo As DataRow

                    If Con.Conexion(Cnn) = False Then
                        Exit Sub
                    End If



                    ' The selected price list name is inserted into the column list, and the same
                    ' text is read back from RowArticulo below, so it must name a column returned
                    ' by the lookup.
                    RowArticulo = Con.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO ", Cnn)
                    Cnn.Close()

                    ' An unknown code blanks the row's article cells, recalculates, and keeps the
                    ' cursor on the edited cell.
                    If RowArticulo(0) Is DBNull.Value Then 'Se pregunta si No existe el producto en la base de datos
                        'de no existir
                        Mensaje.Mensaje("Código desconocido", "", True, False, True)
                        Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                        Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                        Grid.Item(Grid.Columns("PRECIO").Index, e.RowIndex).Value = 0
                        Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                        Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                        'se cargan todos los datos, calculos etc.

                        Calculos(e.RowIndex)
                        Renglon = e.RowIndex
                        Columna = e.ColumnIndex
                        tmrPosicionar.Enabled = True
                        Exit Sub
                    End If

                    ' When the returned row has EQUIVALENCIA, it overwrites CANTIDAD, including
                    ' the 1 set by the scanned-code path.
                    If ExisteColumnaEquivalencia("EQUIVALENCIA", RowArticulo) Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = RowArticulo("EQUIVALENCIA")

                    End If
                    Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = RowArticulo("CODIGO")

                    Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = RowArticulo("DESCRIPCION")

                    Grid.Item(Grid.Columns("%IVA").Index, e.RowIndex).Value = RowArticulo("P_IVA")
                    Grid.Item(Grid.Columns("%IEPS").Index, e.RowIndex).Value = RowArticulo("P_IEPS")
                    Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value = RowArticulo("TIPO")
                    monto = CDbl(RowArticulo(cboPrecio.Text).ToString)
                    ' While chkIVA is visible, the list price is taken as including IVA and is
                    ' reduced. For example, a price of 116 with P_IVA 16 gives 116 / 1.16 = 100.
                    If chkIVA.Visible = True Then
                        monto = monto / (1 + (RowArticulo("P_IVA") / 100))
                    End If

                    Grid.Item(Grid.Columns("PRECIO").Index, e.RowIndex).Value = monto

                    Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = RowArticulo("UMEDIDA").ToString
                    Existencia = RowArticulo("EXISTENCIA")


ValidarExistencia:
                    ' The stock check applies only when inventory is affected, negative stock is
                    ' not allowed, and TIPO is not "S". For example, CANTIDAD 5 against Existencia
                    ' 3 shows the message and returns to CANTIDAD without recalculating the row.
                    If gloAfectarInventario And gloPermitirNegativos = False And Grid.Item(Grid.Columns("TIPO").Index, e.RowIndex).Value <> "S" Then
                        Equivale = Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value
                        If Equivale > Existencia Then
                            Mensaje.Mensaje("La existencia (" & Existencia & ") es menor que la cantidad que se desea facturar (" & Equivale & ").", "", True, False, True)
                            Renglon = e.RowIndex
                            Columna = Grid.Columns("CANTIDAD").Index
                            tmrPosicionar.Enabled = True
                            Exit Sub
                        End If
                    End If


                    Calculos(e.RowIndex)
                    ' The next cell is PRECIO when prices are editable, otherwise %DESCTO when
                    ' line discounts are captured, otherwise CANTIDAD on the next row.
                    ' IniciarEdicion asks the timer to open the editor.
                    If MODIFICAR_PRECIOS Then
                        Columna = Grid.Columns("PRECIO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    Else
                        If CapturarDesctoPartidas Then
                            Columna = Grid.Columns("%DESCTO").Index
                            IniciarEdicion = True
                            tmrPosicionar.Enabled = True
                        Else
                            Renglon = e.RowIndex + 1
                            Columna = Grid.Columns("CANTIDAD").Index
                            tmrPosicionar.Enabled = True

                        End If
                    End If

                ' After a price edit the row is recalculated, and the same rule (discount cell or
                ' next row) picks the next cell.
                Case Grid.Columns(e.ColumnIndex).Name = "PRECIO"

                    Calculos(e.RowIndex)
                    If CapturarDesctoPartidas Then
                        Columna = Grid.Columns("%DESCTO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    Else
                        Renglon = e.RowIndex + 1
                        Columna = Grid.Columns("CANTIDAD").Index
                        tmrPosicionar.Enabled = True

                    End If

                Case Grid.Columns(e.ColumnIndex).Name = "%DESCTO"
                    Calculos(e.RowIndex)

                    ' With VariosDescuentos on, entry chains %DESCTO to %DESCTO2 to %DESCTO3
                    ' before moving to the next row.
                    If VariosDescuentos Then
                        Columna = Grid.Columns("%DESCTO2").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                        Exit Sub
                    End If

                    Renglon = e.RowIndex + 1

                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True

                Case Grid.Columns(e.ColumnIndex).Name = "%DESCTO2"
                    Calculos(e.RowIndex)
                    IniciarEdicion = True
                    Columna = Grid.Columns("%DESCTO3").Index
                    tmrPosicionar.Enabled = True

                Case Grid.Columns(e.ColumnIndex).Name = "%DESCTO3"
                    Calculos(e.RowIndex)

                    Renglon = e.RowIndex + 1

                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
            End Select

        Catch ex As Exception
            ' Any exception is shown, and the cursor returns to the cell that was being edited.
            Mensaje.Mensaje(ex.Message, "", True, False, True)
            Renglon = e.RowIndex
            Columna = e.ColumnIndex
            tmrPosicionar.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns Inventario.existencia for the code, or 0 if the connection fails, since the function
    ''' exits without a value. If no row matches, tbl(0)(0) throws, and the caller's inner Try
    ''' swallows that error.
    ''' </summary>
    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim tbl As New DataTable
        Dim ExisteCB As Double

        If Con.Conexion(Cnn) = False Then
            Exit Function
        End If

        tbl = Con.LeerSQL("Select existencia from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'", Cnn)
        ExisteCB = tbl(0)(0)

        Cnn.Close()

        Return ExisteCB

    End Function


End Class

' Loads the invoice form's document setup and handles line-item entry in its grid. At load, the
' document combo is filled with the DEF_DOCTOS entries the user may access and the default is
' selected. The chosen document definition is then turned into form flags, field visibility and
' the next folio. Active KITTS promotions are cached into PromoKitt. Each edited grid cell
' triggers an item lookup, pricing, a stock check and row totals, then picks the next cell by
' setting Renglon, Columna and IniciarEdicion and enabling tmrPosicionar. The database helpers
' open a connection through clsConexiones per call and close it when done.
Imports System.Data.SqlClient
Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds PromoKitt from the database, but only when PROMOCIONESFACT in the DATOS section of
    ''' Conf.ini next to the executable is true. Each kept policy gets its components from
    ''' POL_INVENTARIO and the document keys that accept it from POL_DOCTOS.
    ''' </summary>
    Private Sub CargaPoliticasKitts()
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim reg As DataRow
        Dim regD As DataRow
        Dim regP As DataRow
        Dim Dts, DtsTKitt As DataTable
        Dim SQL, SQLDocto As String
        Dim AuxKitt As Integer
        Dim indice As Integer
        Dim iRenDocto As Integer
        Dim FechaIv As DateTime
        Dim FechaFv As DateTime
        Dim FechaPos As DateTime
        Dim UsaKitt As Boolean
        UsaKitt = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False)

        If UsaKitt = False Then
            Exit Sub
        End If

        Call Leer.Conexion(Conexion)
        ' The connection is opened before the Try, so the Finally closes it even if a query or a
        ' column conversion throws partway through the loop.
        Try
        Dts = New DataTable
        DtsTKitt = New DataTable
        AuxKitt = 0
        ' A policy linked to several documents is read once.
        SQL = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF,  " &
              " dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA  FROM         dbo.POLITICAS" &
              " WHERE EXISTS (SELECT * FROM dbo.POL_DOCTOS WHERE dbo.POLITICAS.CLAVE = dbo.POL_DOCTOS.CLAVE_POL)" &
              " AND dbo.POLITICAS.TIPOPOLITICA='KITTS' " &
              " AND dbo.POLITICAS.STATUS = 'A'"
        Dts = Leer.LeerSQL(SQL, Conexion)
        ' Slot 0 is left empty and promotions are stored from index 1 up. For example, if the
        ' first policy is out of its date range and the second is valid, PromoKitt ends with
        ' bounds 0 to 1 and PromoKitt(1) holds the second policy. With no qualifying rows, only
        ' the empty slot 0 remains.
        ReDim PromoKitt(0)
        AuxKitt = 0
        If Dts.Rows.Count > 0 Then
            For Each reg In Dts.Rows
                ' A policy with VIGENCIA false skips the date test and is always loaded. When
                ' VIGENCIA is true, the POS date must fall within FECHAI and FECHAF, both ends
                ' inclusive.
                If reg("VIGENCIA") = True Then
                    FechaIv = reg("FECHAI")
                    FechaFv = reg("FECHAF")
                    FechaPos = DameFechaPOS()
                    'VIGENCIA
                    If FechaIv <= FechaPos And FechaFv >= FechaPos Then
                    Else
                        GoTo Continuar_Con_Siguiente
                    End If
                End If
                AuxKitt = AuxKitt + 1
                ReDim Preserve PromoKitt(AuxKitt)
                PromoKitt(AuxKitt).Clave = reg("CLAVE")
                PromoKitt(AuxKitt).Vigencia = reg("VIGENCIA")
                PromoKitt(AuxKitt).FechaI = reg("FECHAI")
                PromoKitt(AuxKitt).FechaF = reg("FECHAF")
                PromoKitt(AuxKitt).PrecioOferta = reg("PRECIO_OFERTA")

                'Capturamos los componentes de la kitt  la politica y precios.
                indice = 0
                SQL = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(reg("CLAVE").ToString, "'", "''") & "'"
                DtsTKitt = Leer.LeerSQL(SQL, Conexion)
                If DtsTKitt.Rows.Count > 0 Then
                    ' Contenido is sized to the row count and filled from index 1, so three
                    ' components give bounds 0 to 3 with slot 0 unused. When there are no rows,
                    ' Contenido is not resized at all.
                    ReDim Preserve PromoKitt(AuxKitt).Contenido(DtsTKitt.Rows.Count)
                End If
                For Each regD In DtsTKitt.Rows
                    indice = indice + 1
                    PromoKitt(AuxKitt).Contenido(indice).Codigo = regD("CODIGO")
                    PromoKitt(AuxKitt).Contenido(indice).Cantidad = regD("CANTIDAD")
                    PromoKitt(AuxKitt).Contenido(indice).Precio = regD("PRECIO")
                Next

                'Capturamos los doctos que aceptan la prom0ci0n.
                iRenDocto = 0
                SQLDocto = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(reg("CLAVE").ToString, "'", "''") & "'"
                DtsTKitt = Leer.LeerSQL(SQLDocto, Conexion)
                If DtsTKitt.Rows.Count > 0 Then
                    ' Doctos follows the same rule as Contenido: it is sized to the row count,
                    ' filled from index 1, and left untouched when POL_DOCTOS has no rows.
                    ReDim Preserve PromoKitt(AuxKitt).Doctos(DtsTKitt.Rows.Count)
                End If
                For Each regP In DtsTKitt.Rows
                    iRenDocto = iRenDocto + 1
                    PromoKitt(AuxKitt).Doctos(iRenDocto) = regP("CLAVE_DOCTO")
                Next
' Out-of-date policies jump here, which skips the AuxKitt increment, so PromoKitt stays packed
' with no gaps.
Continuar_Con_Siguiente:
            Next
        End If
        Finally
            Conexion.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each apostrophe typed into the grid's editing box is replaced with a hyphen before it
    ''' reaches the cell.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        If e.KeyChar = "'" Then
            e.KeyChar = "-"
        End If
    End Sub

    ''' <summary>
    ''' Applies the DEF_DOCTOS row whose CLAVE equals Concepto to the form's module-level flags and
    ''' controls, then reads the next folio for the document's series. An empty Concepto or a failed
    ''' connection leaves everything as it was.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim reg As DataRow
        Dim dtsql As DataTable
        Dim SQL As String

        If Concepto = "" Then
            Exit Sub
        End If

        If Leer.Conexion(Conexion) = False Then
            Exit Sub
        End If

        SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC," &
        " COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " &
        " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " &
        " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        dtsql = Leer.LeerSQL(SQL, Conexion)

        ' A missing definition disables btnAceptar and leaves all the flags from the previously
        ' loaded document in place.
        If dtsql.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            Conexion.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If
        txtUsuario.Texto = GlobalUsuario

        reg = dtsql.Rows(0)
        Me.Text = "[" & Concepto & "] " & reg("CONCEPTO")
        txtSerie.Texto = reg("SERIE")
        CapturarDesctoCabeza = reg("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = reg("CAPTURA_DESC_PART")
        AfectaCxC = reg("AFECTA_CXC")
        auxAfectaCxC = AfectaCxC
        ' ConceptoCxC is only refreshed when the document affects receivables; otherwise it keeps
        ' its earlier value.
        If AfectaCxC = True Then
            ConceptoCxC = reg("CONCEPTOCXCP")
        End If
        AfectaCtoPromedio = reg("COSTO_PROMEDIO")
        AfectaUltCosto = reg("ULTIMO_COSTO")

        CapturaVendedor = reg("CAPTURA_VENDEDOR")
        PRECIO_CABEZA = reg("PRECIO_CABEZA")
        MODIFICAR_PRECIOS = reg("MODIFICAR_PRECIOS")
        LISTA_PRECIOS = reg("LISTA_PRECIOS")
        PrecioActual = LISTA_PRECIOS

        txtVendedor.Visible = CapturaVendedor
        lblVendedor.Visible = CapturaVendedor
        lblPrecio.Enabled = PRECIO_CABEZA
        cboPrecio.Enabled = PRECIO_CABEZA
        ' LISTA_PRECIOS is 1-based while the combo index is 0-based, so price list 2 selects index
        ' 1.
        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
        SePuedeCancelar = reg("CANCELABLE")

        dtsql = Leer.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", Conexion)
        ' The connection is closed right after the series query because no further reads follow;
        ' the result checks below work on the DataTable already read.
        Conexion.Close()

        If dtsql.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            ' The folio shown is the ACTUAL column of the series row, read as it is stored.
            txtFolio.Texto = dtsql(0)(0)
        End If
        lblDesctoGeneral.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub


    ''' <summary>
    ''' Fills cboDocumento and the parallel Doctos array with sales invoice document types, keeping
    ''' only those that Acceso.Acceso allows for this user. It then selects the document whose key
    ''' BuscaDefault returns.
    ''' </summary>
    Private Sub CargarConf()
        Dim i As Integer
        Dim Conex As New clsConexiones.clsConexiones
        Dim ConexionAccesos As New SqlClient.SqlConnection
        Dim RegD As DataRow
        Dim DTS As DataTable
        Tipo = "VENTAS"
        Familia = "FACTURAS"

        If Conex.Conexion(ConexionAccesos) = False Then
            Exit Sub
        End If


        DTS = New DataTable
        ' The combo order follows ID when DEF_DOCTOS has that column, otherwise CLAVE. This order
        ' also decides the permission number checked for each row.
        If Conex.ExisteColumna("ID", "DEF_DOCTOS") Then
            DTS = Conex.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY ID", ConexionAccesos)
        Else
            DTS = Conex.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY CLAVE", ConexionAccesos)
        End If

        Me.cboDocumento.Items.Clear()
        For Each RegD In DTS.Rows
            ' i counts every returned row, including the ones that are not added. The first row is
            ' therefore checked with 859 and the third with 861, whether or not the second was
            ' allowed.
            If Acceso.Acceso(858 + i + 1, False, "") = True Then
                Me.cboDocumento.Items.Add(RegD(1))
                ' Doctos is indexed by the combo position just added, so Doctos(k) always
                ' describes cboDocumento item k even when rows are skipped.
                Doctos(Me.cboDocumento.Items.Count - 1).Clave = RegD(0)
                Doctos(Me.cboDocumento.Items.Count - 1).Descripcion = RegD(1)
            End If
            i = i + 1
        Next

        Concepto = ""
        Concepto = Conex.BuscaDefault(Tipo, Familia, ConexionAccesos)
        ConexionAccesos.Close()

        ' If the default key is not among the permitted items, no item is selected.
        For i = 0 To Me.cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                Me.cboDocumento.SelectedIndex = i
                Exit For
            End If
        Next

        ' A missing default disables only btnAceptar. Having a default but no permitted documents
        ' locks the whole capture area and leaves focus on the combo.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            If Me.cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.", MsgBoxStyle.OkOnly)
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

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Dim CODIGO As String
        If Editar = True Then
            If (Grid.CurrentRow.Index >= 0) Then
                CODIGO = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the stock of one code from Inventario. A failed connection returns 0. When no row
    ''' matches, reading row 0 throws. The one caller here sits inside a Try that swallows that
    ''' exception.
    ''' </summary>
    Private Function DameExistencia(ByVal Codigo As String) As Double
        Dim Existencia As Double
        Dim Leer As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim dtsql As DataTable

        If Leer.Conexion(Conexion) = False Then
            Exit Function
        End If

        dtsql = New DataTable
        dtsql = Leer.LeerSQL("Select existencia from Inventario where Codigo='" & Replace(Codigo, "'", "''") & "'", Conexion)
        Existencia = dtsql(0)(0)
        Conexion.Close()

        Return Existencia

    End Function

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim CODIGO As String
        Dim Cantidad As Double
        Dim Existencia As Double
        ' Every exception raised in this handler, such as CDbl failing on a non-numeric quantity,
        ' ends in the empty Catch at the bottom, so the edit is abandoned silently.
        Try

            NoCortar = True
            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then

                'Evaluación de Cantidad editada en el Grid.
                'Validamos que la cantidad no sea 0.
                If CDbl(Grid(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    ' Renglon and Columna are set to the same cell before tmrPosicionar is
                    ' enabled. This is the same hand-off every branch below uses to choose where
                    ' input goes next.
                    Mensaje.Mensaje("La cantidad no debe ser 0.", "", True, False, True)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    Calculos(e.RowIndex)
                    tmrPosicionar.Enabled = True
                    Exit Sub
                End If

                'Validamos si en el campo Cantidad hay más de 6 digitos en cuyo caso tomamos el código de barras para interpretarlo como la cantidad correspondiente con @ y neto del producto.
                If Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) > 6 And NoCortar = False Then
                    Dim CodigoLocal As String
                    CodigoLocal = Grid(e.ColumnIndex, e.RowIndex).Value
                    CODIGO = CodigoLocal
                    Grid(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoLocal
                    GoTo Acceso
                End If
                'Validamos si en el campo Cantidad hay más de 1 digitos en cuyo caso ninguna venta es de un digito.
                'En dicho caso obtenemos la existencia.
                Try
                    ' A quantity of two or more characters on a row that already has a description
                    ' gets a stock check. For example, "12" is checked against DameExistencia
                    ' while "5" is not.
                    If Len(Grid(e.ColumnIndex, e.RowIndex).Value) > 1 Then
                        If Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then

                            Existencia = DameExistencia(Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value)
                            ' The jump reuses the stock test and next-cell choice of the code
                            ' path. Existencia comes from Inventario here instead of from the item
                            ' lookup.
                            GoTo Validacion_Existencia

                        End If
                    End If
                Catch exExistencia As Exception

                End Try
                ' Quantities that skip the stock check only recalculate the row and move one
                ' column to the right on the same row.
                Calculos(e.RowIndex)

                Renglon = e.RowIndex
                Columna = Grid.Columns(e.ColumnIndex).Index + 1
                tmrPosicionar.Enabled = True

            ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then

                CODIGO = Grid(e.ColumnIndex, e.RowIndex).Value
                'Evaluación de código editado en el Grid.

                If CODIGO = "" Then Exit Sub
                ' The code is stored upper-cased in the cell before the lookup, so what the user
                ' sees matches what is searched.
                CODIGO = CODIGO.ToUpper
                Grid(e.ColumnIndex, e.RowIndex).Value = CODIGO
Acceso:

                Dim Conex As New clsConexiones.clsConexiones
                Dim Conexion As New SqlClient.SqlConnection

                If Conex.Conexion(Conexion) = False Then
                    Exit Sub
                End If

                Dim MultiMonedaCapturar As Boolean
                ' MONEDA in Conf.ini decides whether the lookup also asks for the item's MONEDA
                ' column, which the USD conversion below needs.
                MultiMonedaCapturar = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "MONEDA", False)

                Dim reg As DataRow
                If MultiMonedaCapturar = False Then
                    ' The selected price list's text is spliced in as a column name, and the same
                    ' text is later used to read the price out of reg.
                    reg = Conex.BuscaCodigo(CODIGO, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO ", Conexion)
                Else
                    reg = Conex.BuscaCodigo(CODIGO, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA," & cboPrecio.Text & ", TIPO, MONEDA ", Conexion)
                End If
                Conexion.Close()

                ' A null first column means the code was not found. The row's item fields are
                ' blanked, totals are recalculated and the cursor returns to the CODIGO cell.
                If reg(0) Is System.DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = 0
                    Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                    Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                    Calculos(e.RowIndex)
                    Renglon = e.RowIndex
                    Columna = e.ColumnIndex
                    tmrPosicionar.Enabled = True
                    Conexion.Close()
                    Exit Sub
                Else
                    ' When the lookup result carries an EQUIVALENCIA column, its value overwrites
                    ' the row's quantity.
                    If ExisteColumnaEquivalencia("EQUIVALENCIA", reg) Then
                        Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = reg("EQUIVALENCIA")
                    End If
                    Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = reg("CODIGO")
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = reg("DESCRIPCION")

                    Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = reg("P_IVA")
                    Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = reg("P_IEPS")
                    Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = reg("TIPO")
                    Dim PrecioLocal As Double
                    ' The price is converted to USD first, then IVA is removed when chkIVA is
                    ' shown. For example, 10 USD at an exchange rate of 17.5 gives 175, and with
                    ' P_IVA 16 the price becomes 175 / 1.16 ≈ 150.86.
                    PrecioLocal = reg(cboPrecio.Text).ToString

                    If MultiMonedaCapturar = True Then
                        If reg("MONEDA") = "USD" Then
                            PrecioLocal = PrecioLocal * txtTC.Valor
                        End If
                    End If

                    If chkIVA.Visible = True Then
                        PrecioLocal = PrecioLocal / (1 + (reg("P_IVA") / 100))
                    End If
                    Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = PrecioLocal

                    Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = reg("UMEDIDA").ToString

                    Existencia = reg("EXISTENCIA")


                    'Validación de existencia. 
Validacion_Existencia:

                    ' Stock is only enforced when inventory is affected and negatives are not
                    ' allowed, and never for items whose TIPO is "S".
                    If gloAfectarInventario And Not gloPermitirNegativos And Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value <> "S" Then

                        Cantidad = Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value

                        ' For example, a stock of 3 with a quantity of 5 shows the message and
                        ' sends the cursor back to CANTIDAD on the same row, skipping Calculos.
                        If Cantidad > Existencia Then
                            Mensaje.Mensaje("La existencia (" & Existencia & ") es menor que la cantidad que se desea facturar (" & Cantidad & ").", "", True, False, True)
                            Renglon = e.RowIndex
                            Columna = Grid.Columns("CANTIDAD").Index
                            tmrPosicionar.Enabled = True
                            Exit Sub
                        End If

                    End If
                    Calculos(e.RowIndex)

                    Dim MontoRetailxNordavio As Boolean
                    ' Of the four outcomes below, only the last moves to the next row. The others
                    ' stay on the current row and set IniciarEdicion so the chosen cell opens for
                    ' editing.
                    MontoRetailxNordavio = ObtenerDatosIni(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\Conf.ini", "DATOS", "NORDAVIO", False)
                    ' The next cell is chosen in this order: UMED when NORDAVIO is set, then
                    ' PRECIO when prices are editable, then %DESCTO, otherwise CANTIDAD of the
                    ' next row.
                    If MontoRetailxNordavio = True Then
                        Columna = Grid.Columns("UMED").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    ElseIf MODIFICAR_PRECIOS Then
                        Columna = Grid.Columns("PRECIO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    ElseIf CapturarDesctoPartidas Then
                        Columna = Grid.Columns("%DESCTO").Index
                        IniciarEdicion = True
                        tmrPosicionar.Enabled = True
                    Else
                        Renglon = e.RowIndex + 1
                        Columna = Grid.Columns("CANTIDAD").Index
                        tmrPosicionar.Enabled = True
                    End If
                End If

            ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Then

                ' After a price edit the row is recalculated, then input goes to the first
                ' discount when line discounts are captured, otherwise to CANTIDAD of the next
                ' row.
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

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
                Calculos(e.RowIndex)
                ' With VariosDescuentos, the discounts are captured in sequence: %DESCTO, then
                ' %DESCTO2, then %DESCTO3.
                If VariosDescuentos = True Then
                    Columna = Grid.Columns("%DESCTO2").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO2" Then
                Calculos(e.RowIndex)
                IniciarEdicion = True
                ' %DESCTO2 always leads to %DESCTO3 on the same row, without checking
                ' VariosDescuentos again.
                Columna = Grid.Columns("%DESCTO3").Index
                tmrPosicionar.Enabled = True

            ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO3" Then
                ' The third discount is the last field of a row, so input moves to the next row's
                ' quantity.
                Calculos(e.RowIndex)
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "UMED" Then
                ' After UMED the next cell is chosen like the lookup's fallbacks, without the
                ' NORDAVIO step: PRECIO when prices are editable, then %DESCTO, otherwise the next
                ' row's CANTIDAD.
                Calculos(e.RowIndex)
                If MODIFICAR_PRECIOS Then
                    Columna = Grid.Columns("PRECIO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                ElseIf CapturarDesctoPartidas Then
                    Columna = Grid.Columns("%DESCTO").Index
                    IniciarEdicion = True
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            End If
        Catch EX As Exception

        End Try
    End Sub

End Class

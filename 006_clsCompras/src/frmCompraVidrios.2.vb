' Builds and drives a purchase-document entry form. CargarConf lists the DEF_DOCTOS purchase
' documents the user may create, filling cboDocumento and the Doctos array in parallel, and
' preselects the default key. CargaComportamiento reads the behaviour flags of one document key
' into form-level fields such as CapturarDesctoPartidas, CapturaIVA and AfectaCxP, which the grid
' handlers then consult. During line capture, Grid_CellBeginEdit refuses edits to columns or rows
' that are not ready, and Grid_CellEndEdit looks up codes, fills the row and calls Calculos. Cell
' movement is never done directly: handlers store the target in Renglon, Columna and
' IniciarEdicion and enable tmrPosicionar, which acts after the grid finishes the current edit.
Imports clsCompras.modCompras
Imports System.Data.SqlClient

Partial Public Class frmCompraVidrios
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets Tipo and Familia to COMPRAS, fills the document list with only the rows the user's
    ''' access allows, and picks the default document when not editing. The final checks disable
    ''' btnAceptar when no default key exists or when nothing could be listed.
    ''' </summary>
    Private Sub CargarConf()
        Tipo = "COMPRAS" : Familia = "COMPRAS"
        Dim I As Integer

        Dim clsConexiones As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection

        If clsConexiones.Conexion(Conn) = False Then Exit Sub

        Dim dtFamilias As New DataTable
        ' Orders by ID when that column exists, otherwise by CLAVE. Both queries return CLAVE as
        ' column 0 and CONCEPTO as column 1, and the loop reads them by position.
        If clsConexiones.ExisteColumna("ID", "DEF_DOCTOS") = True Then
            dtFamilias = clsConexiones.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='COMPRAS' AND FAMILIA='COMPRAS' ORDER BY ID", Conn)
        Else
            dtFamilias = clsConexiones.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='COMPRAS' AND FAMILIA='COMPRAS' ORDER BY CLAVE", Conn)
        End If

        Dim DataR As DataRow

        Dim IndiceCapa As Integer
        ' The counter rises before every check, so the first row checks 1008, the second 1009, and
        ' so on. Each row uses one number whether or not it is added, so the number a row checks
        ' depends on the query order.
        IndiceCapa = 1007

        cboDocumento.Items.Clear()

        For Each DataR In dtFamilias.Rows
            IndiceCapa = IndiceCapa + 1
            If Acceso.Acceso(IndiceCapa, False, "") = True Then
                cboDocumento.Items.Add(DataR(1))
                ' The key is written at the combo's newly added index, so Doctos(i) always
                ' describes cboDocumento.Items(i) and skipped rows leave no gaps.
                Doctos(cboDocumento.Items.Count - 1).Clave = DataR(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = DataR(1)
            End If
        Next

        ' When Editar is True, Concepto stays empty, so the loop below selects nothing and the
        ' first branch after it shows the no-default message. BuscaDefault uses Conn, so the
        ' connection closes only after it.
        Concepto = "" : If Editar = False Then Concepto = clsConexiones.BuscaDefault(Tipo, Familia, Conn)
        Conn.Close()

        ' Selects the first listed item whose key equals Concepto. If the default key was filtered
        ' out by access, nothing is selected but Concepto stays non-empty.
        For I = 0 To cboDocumento.Items.Count - 1
            If Doctos(I).Clave = Concepto Then
                cboDocumento.SelectedIndex = I
                Exit For
            End If
        Next

        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            ' The empty-list case is only reached when a default key exists. It then locks date,
            ' supplier, grid and notes so nothing can be captured.
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False : txtProveedor.Enabled = False : Grid.Enabled = False : txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Copies the behaviour flags of document key Concepto into form fields and shows or hides the
    ''' controls that depend on them. An empty key returns at once and leaves every flag unchanged.
    ''' Apostrophes in the key are doubled before it is placed inside the SQL literal.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then Exit Sub

        Dim clsConexiones As New clsConexiones.clsConexiones, Conn As New SqlConnection
        If clsConexiones.Conexion(Conn) = False Then Exit Sub

        Dim Sql As String
        Sql = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXP, COSTO_PROMEDIO, " & _
              "ULTIMO_COSTO, CONCEPTOCXCP, CAPTURA_IVA, CANCELABLE FROM DEF_DOCTOS WHERE CLAVE='" & Concepto.Replace("'", "''") & "'"

        Dim dtDocto As DataTable
        dtDocto = clsConexiones.LeerSQL(Sql, Conn)

        If dtDocto.Rows.Count = 0 Then
            MsgBox("No se ha especificado el documento por Default para esta familia.", MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        End If

        ' The user box is filled even when no document row was found, before the early exit just
        ' below.
        txtUsuario.Texto = GlobalUsuario
        If dtDocto.Rows.Count = 0 Then Conn.Close() : Exit Sub

        Dim dRow As DataRow
        dRow = dtDocto.Rows(0)
        Conn.Close()

        Me.Text = dRow("CONCEPTO")
        txtSerie.Texto = dRow("SERIE")
        txtFolio.Texto = dRow("FOLIO")
        CapturarDesctoCabeza = dRow("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = dRow("CAPTURA_DESC_PART")
        AfectaCxP = dRow("AFECTA_CXP")
        ' The credit-days and due-date controls are shown only for documents that affect accounts
        ' payable. auxAfectaCxP keeps a second copy of the flag.
        lblDiasCredito.Visible = AfectaCxP : txtDiasCredito.Visible = AfectaCxP : lblFechaVenc.Visible = AfectaCxP : txtFechaVencimiento.Visible = AfectaCxP
        auxAfectaCxP = AfectaCxP

        AfectaCtoPromedio = dRow("COSTO_PROMEDIO")
        AfectaUltCosto = dRow("ULTIMO_COSTO")
        CapturaIVA = dRow("CAPTURA_IVA")
        ' ConceptoCxP changes only when both the global gloAfectarCxP and the document's
        ' AFECTA_CXP are true. Otherwise it keeps whatever value it had before.
        If gloAfectarCxP Then
            If AfectaCxP Then ConceptoCxP = dRow("CONCEPTOCXCP")
        End If

        btnCancelar.Enabled = dRow("CANCELABLE")
        lblDesctoCabeza.Visible = CapturarDesctoCabeza : txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub

    ''' <summary>
    ''' In edit mode only, opens frmUtilidades for the current row's code, and only when both code
    ''' and description are non-empty. The form is shown modelessly, so this handler returns at
    ''' once.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick

        If Editar = False Then Exit Sub

        If Grid.CurrentRow.Index < 0 Then Exit Sub

        Dim Codigo As String, Descripcion As String
        Codigo = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
        Descripcion = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value

        If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
            Dim Utilidades As New frmUtilidades
            Utilidades.Codigo = Codigo
            Utilidades.Editar = True
            Utilidades.Show()
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the edited column's name. Each branch recalculates the row through Calculos,
    ''' records the next cell in Renglon and Columna, sets IniciarEdicion when that cell should open
    ''' for editing, and enables tmrPosicionar. The focus therefore moves only after the grid has
    ''' finished closing the current edit.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String

        ' When Basculin is set, ValorRecibido replaces whatever was typed in the cell. The flag is
        ' then cleared so only this one edit is affected.
        If Basculin Then
            Grid(e.ColumnIndex, e.RowIndex).Value = ValorRecibido
            Cursor = Cursors.Default
        End If

        If Basculin Then Basculin = False

        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            Try
                ' CDbl(Nothing) is 0, so an empty quantity is rejected the same way as a typed 0,
                ' and focus returns to the same cell. A non-numeric value fails the IsNumeric test
                ' and falls through to the length check.
                If (Grid(e.ColumnIndex, e.RowIndex).Value Is Nothing OrElse IsNumeric(Grid(e.ColumnIndex, e.RowIndex).Value)) AndAlso CDbl(Grid(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                    Renglon = e.RowIndex : Columna = e.ColumnIndex : tmrPosicionar.Enabled = True
                    Exit Sub
                ElseIf Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) > 6 Then
                    Dim CodigoCapturado As String
                    CodigoCapturado = Grid(e.ColumnIndex, e.RowIndex).Value
                    Grid(e.ColumnIndex, e.RowIndex).Value = 1
                    Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = CodigoCapturado
                    Codigo = CodigoCapturado
                    GoTo Buscar
                End If
            Catch ex As Exception
            End Try

            Try
                ' A quantity longer than one character on a row that already has a description
                ' skips to Calcular, which moves the focus to COSTO. A one-character quantity such
                ' as "5" instead recalculates and moves one column to the right.
                If Len(Grid(e.ColumnIndex, e.RowIndex).Value) > 1 AndAlso Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value <> Nothing Then GoTo Calcular
            Catch ex As Exception
            End Try
            Calculos(e.RowIndex)
            Renglon = e.RowIndex : Columna = e.ColumnIndex + 1 : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
            ' An empty code leaves without recalculating. Otherwise the code is upper-cased and
            ' written back before the lookup, so the grid shows what was actually searched.
            Codigo = Grid(e.ColumnIndex, e.RowIndex).Value
            If Codigo = "" Then Exit Sub
            Codigo = Codigo.ToUpper : Grid(e.ColumnIndex, e.RowIndex).Value = Codigo
Buscar:
            Dim clsConexiones As New clsConexiones.clsConexiones, Conn As New SqlConnection
            If clsConexiones.Conexion(Conn) = False Then Exit Sub
            Dim Detalles As DataRow
            ' NUMLIBRE1 and NUMLIBRE2 come back aliased as ALTO and ANCHO. The check below treats
            ' DBNull in the first column as an unknown code.
            Detalles = clsConexiones.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, POLITICA, UMEDIDA, ULT_COSTO, TIPO ,BOOLLIBRE1, BOOLLIBRE2, NUMLIBRE1 AS ALTO, NUMLIBRE2 AS ANCHO ", Conn)
            Conn.Close()
            ' For an unknown code, clears the unit, description, cost and tax columns,
            ' recalculates the row, and keeps the focus on CODIGO for a retry.
            If Detalles(0) Is DBNull.Value Then
                Mensaje.Mensaje("CODIGO DESCONOCIDO", "", False, False, True)
                Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                Grid(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = 0
                Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = 0
                Calculos(e.RowIndex)
                Renglon = e.RowIndex : Columna = e.ColumnIndex : tmrPosicionar.Enabled = True
                Exit Sub
            End If
            ' The quantity is overwritten with EQUIVALENCIA only when ExisteColumnaEquivalencia
            ' reports that column in Detalles.
            If ExisteColumnaEquivalencia("EQUIVALENCIA", Detalles) Then Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = Detalles("EQUIVALENCIA")
            Grid(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Detalles("CODIGO")
            Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = Detalles("DESCRIPCION")
            Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = Detalles("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = Detalles("P_IEPS")
            Dim Costo As Double
            ' Removes IVA from the catalogue's last cost. For example, ULT_COSTO 116 with P_IVA 16
            ' gives 116 / 1.16 = 100.
            Costo = Detalles("ULT_COSTO") / (1 + ((Detalles("P_IVA") / 100)))
            Grid(Grid.Columns("COSTO").Index, e.RowIndex).Value = Costo
            Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = Detalles("UMEDIDA").ToString
            Dim Existencia As Double, TipoVidrio As Boolean, TipoTela As Boolean
            Existencia = Detalles("EXISTENCIA")
            TipoVidrio = (Detalles("BOOLLIBRE1"))
            TipoTela = (Detalles("BOOLLIBRE2"))

            ' BOOLLIBRE1 takes precedence and gives "V", BOOLLIBRE2 gives "T", and anything else
            ' gives "P". Grid_CellBeginEdit lets ALTO and ANCHO be edited only on "V" or "T" rows.
            If TipoVidrio Then Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = "V" Else If TipoTela Then Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = "T" Else Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = "P"
            Grid(Grid.Columns("ALTO").Index, e.RowIndex).Value = Detalles("ALTO")
            Grid(Grid.Columns("ANCHO").Index, e.RowIndex).Value = Detalles("ANCHO")
            ' MTS is alto × ancho × quantity from the catalogue values, for example 2 × 1.5 × 3 =
            ' 9.
            Grid(Grid.Columns("MTS").Index, e.RowIndex).Value = Detalles("ALTO") * Detalles("ANCHO") * Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value

Calcular:
            Calculos(e.RowIndex)
            ' After a lookup, "T" rows continue to ALTO and every other row goes to COSTO. Rows
            ' reached through GoTo Calcular never set TipoTela, so they also go to COSTO.
            If TipoTela Then Renglon = e.RowIndex : Columna = Grid.Columns("ALTO").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True : Exit Sub
            Renglon = e.RowIndex : Columna = Grid.Columns("COSTO").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True
            Detalles = Nothing

        ElseIf Grid.Columns(e.ColumnIndex).Name = "COSTO" Then
            ' After the cost, the next stop is %DESCTO when line discounts are captured, otherwise
            ' %IVA when IVA is captured, otherwise CANTIDAD on the next row.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            If CapturarDesctoPartidas Then Columna = Grid.Columns("%DESCTO").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True : Exit Sub
            If CapturaIVA Then Columna = Grid.Columns("%IVA").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True : Exit Sub
            Renglon = e.RowIndex + 1 : Columna = Grid.Columns("CANTIDAD").Index : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "ALTO" Then
            Calculos(e.RowIndex)
            ' The dimension chain runs ALTO, then ANCHO, then COSTO, opening each cell for editing
            ' in turn.
            Renglon = e.RowIndex : Columna = Grid.Columns("ANCHO").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "ANCHO" Then
            Calculos(e.RowIndex)
            Renglon = e.RowIndex : Columna = Grid.Columns("COSTO").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            ' With VariosDescuentos, the order is %DESCTO, %DESCTO2, %DESCTO3, then the next row's
            ' quantity. Without it, %DESCTO goes to %IVA or straight to the next row.
            If VariosDescuentos Then
                Columna = Grid.Columns("%DESCTO2").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True : Exit Sub
            End If
            If CapturaIVA Then Columna = Grid.Columns("%IVA").Index : IniciarEdicion = True : tmrPosicionar.Enabled = True : Exit Sub
            Renglon = e.RowIndex + 1 : Columna = Grid.Columns("CANTIDAD").Index : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO2" Then
            Calculos(e.RowIndex) : IniciarEdicion = True
            Renglon = e.RowIndex : Columna = Grid.Columns("%DESCTO3").Index : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%DESCTO3" Then
            Calculos(e.RowIndex)
            Renglon = e.RowIndex + 1 : Columna = Grid.Columns("CANTIDAD").Index : tmrPosicionar.Enabled = True
        ElseIf Grid.Columns(e.ColumnIndex).Name = "%IVA" Then
            Calculos(e.RowIndex)
            ' %IVA ends the chain for the row, so the focus always moves to the next row's
            ' CANTIDAD.
            Renglon = e.RowIndex + 1 : Columna = Grid.Columns("CANTIDAD").Index : tmrPosicionar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the description, taxes and unit of row Renglon from its code, and the cost too
    ''' when BuscaCosto is set, then recalculates. Unlike Grid_CellEndEdit, the cost comes from
    ''' COSTO_PROM and is written as text. An unknown code only clears the description and skips
    ''' Calculos.
    ''' </summary>
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaCosto As Boolean)
        Dim Codigo As String
        Codigo = Grid(Grid.Columns("CODIGO").Index, Renglon).Value

        Dim clsConexiones As New clsConexiones.clsConexiones, Conn As New SqlConnection
        If clsConexiones.Conexion(Conn) = False Then Exit Sub

        Dim Detalles As DataRow
        Detalles = clsConexiones.BuscaCodigo(Codigo, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, COSTO_PROM", Conn)
        Conn.Close()

        If Detalles(0) Is DBNull.Value Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Detalles("DESCRIPCION")
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = Detalles("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = Detalles("P_IEPS")
            If BuscaCosto Then Grid(Grid.Columns("COSTO").Index, Renglon).Value = Detalles("COSTO_PROM").ToString
            Grid(Grid.Columns("UMED").Index, Renglon).Value = Detalles("UMEDIDA").ToString
            Calculos(Renglon)
        End If

    End Sub

    ''' <summary>
    ''' Returns the first Inventario row matching Codigo. When nothing matches, it returns a blank
    ''' row with the table's columns instead. If the connection fails, the function leaves without
    ''' assigning, so it returns Nothing.
    ''' </summary>
    Private Function BuscaDatos(ByVal Codigo As String, ByVal Renglon As String) As DataRow
        Dim clsConexiones As New clsConexiones.clsConexiones, Conn As New SqlConnection
        If clsConexiones.Conexion(Conn) = False Then Exit Function
        Dim dtDatos As DataTable
        dtDatos = clsConexiones.Leer("Inventario", "Codigo", Codigo, Conn, "DESCRIPCION", "ULT_COSTO", "P_IVA", "P_IEPS", "UMEDIDA")
        Conn.Close()
        If dtDatos.Rows.Count > 0 Then
            BuscaDatos = dtDatos.Rows(0)
        Else
            BuscaDatos = dtDatos.NewRow
        End If
    End Function

    ''' <summary>
    ''' Works in two stages that can both set e.Cancel: first a check of which columns may be
    ''' edited, then checks on row content. Neither stage ever resets e.Cancel to False, so a
    ''' refusal from the first stage always stands.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Select Case Grid.Columns(e.ColumnIndex).Name
            ' CANTIDAD, CODIGO and COSTO always pass the first stage. Discount columns need
            ' CapturarDesctoPartidas, ALTO and ANCHO need a "V" or "T" row, and %IVA needs
            ' CapturaIVA. Every other column, such as DESCRIPCION or MTS, is refused.
            Case "CANTIDAD", "CODIGO", "COSTO"
            Case Else
                If CapturarDesctoPartidas = True And (Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO2" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO3") Then
                ElseIf Grid.Columns(e.ColumnIndex).Name = "ALTO" Or Grid.Columns(e.ColumnIndex).Name = "ANCHO" Then
                    If Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = "V" Or Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = "T" Then
                    Else
                        e.Cancel = True
                    End If
                Else
                    If CapturaIVA = True And Grid.Columns(e.ColumnIndex).Name = "%IVA" Then
                    Else
                        e.Cancel = True
                    End If
                End If
        End Select

        Dim IndexCantidad As Integer, IndexCodigo As Integer, IndexDescripcion As Integer, IndexCosto As Integer, IndexDescuento As Integer
        IndexCantidad = Grid.Columns("CANTIDAD").Index
        IndexCodigo = Grid.Columns("CODIGO").Index
        IndexDescripcion = Grid.Columns("DESCRIPCION").Index
        IndexCosto = Grid.Columns("COSTO").Index
        IndexDescuento = Grid.Columns("%DESCTO").Index

        ' After the first row, editing CANTIDAD requires the previous row to have a nonzero
        ' quantity and a description, so lines are filled in order. For example, row 2's quantity
        ' stays locked while row 1 has no description.
        If e.RowIndex > 0 Then
            If Grid(IndexCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCantidad, e.RowIndex).Value Is Nothing Then
                Cantidad = 0
            Else
                Cantidad = Grid(IndexCantidad, e.RowIndex).Value
            End If
            If Grid(IndexCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCodigo, e.RowIndex).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid(IndexCodigo, e.RowIndex).Value
            End If
            If Grid(IndexDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(IndexDescripcion, e.RowIndex).Value Is Nothing Then
                Descripcion = ""
            Else
                Descripcion = Grid(IndexDescripcion, e.RowIndex).Value
            End If

            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
                If Grid(IndexCantidad, e.RowIndex - 1).Value Is DBNull.Value Or Grid(IndexCantidad, e.RowIndex - 1).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid(IndexCantidad, e.RowIndex - 1).Value
                End If
                If Grid(IndexCodigo, e.RowIndex - 1).Value Is DBNull.Value Or Grid(IndexCodigo, e.RowIndex - 1).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid(IndexCodigo, e.RowIndex - 1).Value
                End If
                If Grid(IndexDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(IndexDescripcion, e.RowIndex - 1).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid(IndexDescripcion, e.RowIndex - 1).Value
                End If
                If Cantidad = 0 Then
                    e.Cancel = True
                Else
                    If Descripcion = "" Then e.Cancel = True
                End If
            ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                ' CODIGO needs a nonzero quantity on this row and a description on the previous
                ' row.
                If Grid(IndexCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid(IndexCantidad, e.RowIndex).Value
                End If
                If Grid(IndexDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(IndexDescripcion, e.RowIndex - 1).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid(IndexDescripcion, e.RowIndex - 1).Value
                End If
                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "COSTO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
                ' COSTO and %DESCTO need both a quantity and a description on this row, so prices
                ' are entered only after the product has been resolved.
                If Grid(IndexCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid(IndexCantidad, e.RowIndex).Value
                End If
                If Grid(IndexDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(IndexDescripcion, e.RowIndex).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid(IndexDescripcion, e.RowIndex).Value
                End If
                If Descripcion = "" Or Cantidad = 0 Then e.Cancel = True
            End If
        Else
            ' On the first row, CANTIDAD has no content check, CODIGO needs a nonzero quantity,
            ' and COSTO and %DESCTO need both a quantity and a description.
            If Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                Cantidad = Grid(IndexCantidad, e.RowIndex).Value
                Codigo = Grid(IndexCodigo, e.RowIndex).Value
                Descripcion = Grid(IndexDescripcion, e.RowIndex).Value
                If Cantidad = 0 Then e.Cancel = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "COSTO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
                If Grid(IndexCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCantidad, e.RowIndex).Value Is Nothing Then
                    Cantidad = 0
                Else
                    Cantidad = Grid(IndexCantidad, e.RowIndex).Value
                End If
                If Grid(IndexCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(IndexCodigo, e.RowIndex).Value Is Nothing Then
                    Codigo = ""
                Else
                    Codigo = Grid(IndexCodigo, e.RowIndex).Value
                End If
                If Grid(IndexDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(IndexDescripcion, e.RowIndex).Value Is Nothing Then
                    Descripcion = ""
                Else
                    Descripcion = Grid(IndexDescripcion, e.RowIndex).Value
                End If
                If Cantidad = 0 Or Descripcion = "" Then e.Cancel = True
            End If
        End If

    End Sub

End Class

' A warehouse transfer form. On load it reads the TRASP document definition for the starting folio
' and fills both warehouse lists from Bodegas. The user then enters lines in the grid, where cell
' edit handlers decide which columns may be edited and look up each code's description, average
' cost and unit. Calculos and Totales keep the line and document totals current. Handlers do not
' move focus inside the edit events; they store the target cell in Renglon and Columna and enable
' tmrPosicionar, whose tick moves the current cell. Accepting checks that origin and destination
' differ, and Traspaso then drops incomplete rows, takes the folio, records inventory movements,
' saves header and lines, and locks the grid until Nuevo resets it.
Imports System.Data.SqlClient

Public Class frmTraspaso
    ''' <summary>
    ''' Renglon and Columna hold the cell that tmrPosicionar_Tick will make current; every handler
    ''' sets both before enabling the timer.
    ''' </summary>
    Dim Renglon As Integer
    Dim Columna As Integer
    ''' <summary>
    ''' When True, each row added to the grid is renumbered through Numerar.
    ''' </summary>
    Dim PV As Boolean = False
    ''' <summary>
    ''' Suma and Resta are handed to the clsMinv object and to each partida; in the grid, Suma also
    ''' unlocks COSTO for editing and sends focus there after a code lookup.
    ''' </summary>
    Dim Suma As Boolean
    Dim Resta As Boolean
    ''' <summary>
    ''' Document key used to read the Def_Doctos row on load, to select the folio series in
    ''' IncrementaFolio and to tag each partida.
    ''' </summary>
    Dim Documento As String = "TRASP"

    Private Sub frmTraspaso_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Tabla As DataTable
        Dim con As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlConnection
        Dim Row As DataRow

        ' If no connection opens, the form stays without folio, warehouse lists or grid columns.
        If con.Conexion(cnSQL) = False Then Exit Sub
        Tabla = con.LeerSQL("Select * from Def_Doctos where CLAVE='" & Documento & "'", cnSQL)

        ' Without a configuration row, Aceptar is disabled so nothing can be saved, and
        ' ColumnasGrid is never reached.
        If Tabla.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontro la configuración del documento " & Documento & ".", "", True, False, True)
            btnAceptar.Enabled = False
            cnSQL.Close()
            Exit Sub
        End If
        Row = Tabla(0)

        ' The stored folio is only shown here; Traspaso replaces it with the value IncrementaFolio
        ' returns.
        txtFolio.Texto = Row("Folio")
        txtUsuario.Texto = Usuario

        Tabla = New DataTable
        ' Both combos receive the same warehouses in the same Prioridad order, so both start on
        ' the first one and the user must change one before Aceptar will proceed.
        Tabla = con.LeerSQL("Select Bodega from Bodegas order by Prioridad", cnSQL)
        cnSQL.Close()
        For Each Row In Tabla.Rows
            cboOrigen.Items.Add(Row(0))
            cboDestino.Items.Add(Row(0))
        Next
        ' Selecting index 0 requires Bodegas to return at least one row.
        cboOrigen.SelectedIndex = 0
        cboDestino.SelectedIndex = 0
        ' DropDownList limits the choice to loaded items, which keeps the index comparison in
        ' btnAceptar_Click meaningful.
        cboOrigen.DropDownStyle = ComboBoxStyle.DropDownList
        cboDestino.DropDownStyle = ComboBoxStyle.DropDownList

        txtFecha.Fecha = DameFecha()
        ColumnasGrid()
    End Sub
    ''' <summary>
    ''' Other methods address these columns by name, and Numerar writes to index 0, so Renglon must
    ''' stay first; Limpiar clears the columns and calls this again.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Add("Renglon", "Renglon")
            .Columns.Add("UMED", "Umed")
            .Columns.Add("CANTIDAD", "CANTIDAD")
            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("COSTO", "COSTO")
            .Columns.Add("Total", "Total")
            .Columns("Renglon").Width = 20
            .Columns("UMED").Width = 35
            .Columns("COSTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Total").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("Total").DefaultCellStyle.Format = "#,##0.00"
        End With
    End Sub
    ''' <summary>
    ''' Reads Descripcion, Ult_Costo and UMedida for a code from Inventario. An unknown code yields
    ''' a new row of the same table with its fields unset, and a failed connection returns Nothing.
    ''' </summary>
    Private Function BuscaDatos(Codigo As String, Renglon As String) As DataRow
        Dim con As New clsConexiones.clsConexiones
        Dim cnSQL As New SqlConnection
        Dim Row As DataRow
        Dim Tabla As DataTable

        If con.Conexion(cnSQL) = False Then Exit Function

        Tabla = con.Leer("Inventario", "Codigo", Codigo, cnSQL, "Descripcion", "Ult_Costo", "UMedida", "", "")

        If Tabla.Rows.Count > 0 Then
            Row = Tabla.Rows(0)
        Else
            Row = Tabla.NewRow
        End If
        cnSQL.Close()
        Return Row

    End Function
    ''' <summary>
    ''' Removing the handler before adding it keeps a reused editing TextBox from running
    ''' validar_Keypress twice per key.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)


        Dim validar As TextBox = e.Control
        RemoveHandler validar.KeyPress, AddressOf validar_Keypress
        AddHandler validar.KeyPress, AddressOf validar_Keypress

    End Sub
    ''' <summary>
    ''' Filters keys only in the Cantidad column. VB's And binds tighter than Or, so a key passes if
    ''' it is a digit, Backspace, or a point while the text has none yet; with "12.5" typed, a
    ''' second "." is rejected.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        If Grid.CurrentCell.ColumnIndex = Grid.Columns("Cantidad").Index Then

            Dim caracter As Char = e.KeyChar
            Dim txt As TextBox = sender

            If Char.IsNumber(caracter) Or caracter = ChrW(Keys.Back) Or caracter = "." And txt.Text.Contains(".") = False Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends the row's COSTO and CANTIDAD to clsCalculos with discount, IVA and IEPS at zero,
    ''' writes res.Total to the row and then refreshes the document total.
    ''' </summary>
    Private Sub Calculos(Renglon As Integer)
        Dim cal As New clsCalculos.clsCalculos
        Dim res As clsCalculos.clsCalculos.Resultado

        cal.Precio = Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value
        cal.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
        cal.PDesc = 0
        cal.IVA = 0
        cal.IEPS = 0
        res = cal.Calculos

        Grid.Item(Grid.Columns("Total").Index, Renglon).Value = res.Total

        Totales()
    End Sub
    ''' <summary>
    ''' Recomputes from scratch over every row on each call, so changed or deleted lines are always
    ''' reflected in txtTotal.
    ''' </summary>
    Private Sub Totales()
        Dim total As Double
        For i As Integer = 0 To Grid.Rows.Count - 1
            total = total + Grid.Item(Grid.Columns("Total").Index, i).Value
        Next
        txtTotal.Valor = total
    End Sub
    ''' <summary>
    ''' F8 deletes the current row only while more than one row remains, then renumbers. F2 in the
    ''' code column opens the late-bound inventory browser and copies the chosen code when ver.OK is
    ''' set.
    ''' </summary>
    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ver As Object
        If e.KeyCode = Keys.F8 Then
            If Grid.Rows.Count > 1 Then
                Grid.Rows.Remove(Grid.CurrentRow)
                Numerar()
            End If
        ElseIf e.KeyCode = Keys.F2 Then

            If Grid.Columns("Código").Index = Grid.CurrentCell.ColumnIndex Then
                ver = Tardio("clsInventario.clsInventario")
                ver.Mostrar("")
                If ver.OK Then
                    Grid.Item(Grid.Columns("Código").Index, Grid.CurrentRow.Index).Value = ver.Codigo
                End If
                ver = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes 1-based positions into column 0, so row t shows t + 1.
    ''' </summary>
    Private Sub Numerar()
        For t As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, t).Value = t + 1
        Next
    End Sub
    Private Sub Grid_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)

        If PV Then
            Numerar()
        End If
    End Sub
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The first Select lets CANTIDAD and CODIGO pass, lets COSTO pass only when Suma is set, and
    ''' cancels every other column.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String

        Select Case Grid.Columns(e.ColumnIndex).Name
            Case "CANTIDAD"
            Case "CODIGO"
            Case Else
                If Suma Then
                    If Grid.Columns(e.ColumnIndex).Name = "COSTO" Then
                    Else
                        e.Cancel = True
                    End If
                Else
                    e.Cancel = True
                End If

        End Select

        Dim ColCantidad As Integer = Grid.Columns("CANTIDAD").Index
        Dim ColCodigo As Integer = Grid.Columns("CODIGO").Index
        Dim ColDesCodigo As Integer = Grid.Columns("DESCRIPCION").Index

        ' Past the first row, the previous line must be complete. Editing CANTIDAD or CODIGO is
        ' refused if the prior row has quantity 0 or no description; for example, a prior line
        ' whose code was unknown has a blank description and blocks the next line.
        If e.RowIndex > 0 Then


            Cantidad = Grid.Item(ColCantidad, e.RowIndex - 1).Value
            If Grid.Item(ColCodigo, e.RowIndex - 1).Value Is DBNull.Value Then
                Codigo = ""
            Else
                Codigo = Grid.Item(ColCodigo, e.RowIndex - 1).Value
            End If
            If Grid.Item(ColDesCodigo, e.RowIndex - 1).Value Is DBNull.Value Then
                Descripcion = ""
            Else
                Descripcion = Grid.Item(ColDesCodigo, e.RowIndex - 1).Value
            End If

            Select Case Grid.Columns(e.ColumnIndex).Name
                Case "CANTIDAD"
                    If Cantidad = 0 Then
                        e.Cancel = True
                    ElseIf Descripcion = "" Then
                        e.Cancel = True
                    End If
                Case "CODIGO"
                    If Descripcion = "" Or Cantidad = 0 Then
                        e.Cancel = True
                    End If
            End Select
        Else
            ' On the first row, the code can only be edited once a quantity has been entered,
            ' which forces the order quantity first, then code.
            If Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                Cantidad = Grid.Item(ColCantidad, e.RowIndex).Value
                Codigo = Grid.Item(ColCodigo, e.RowIndex).Value
                Descripcion = Grid.Item(ColDesCodigo, e.RowIndex).Value
                If Cantidad = 0 Then
                    e.Cancel = True
                End If
            End If
        End If


    End Sub

    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        Dim Destino As String

        ' Quantity edit: a zero value shows a message and returns focus to the same cell.
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If Grid.Item(e.ColumnIndex, e.RowIndex).Value = 0 Then
                Mensaje.Mensaje("La cantidad no puede ser 0.", "", True, False, True)
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
                Exit Sub
            End If
            'revisar que no sea un codigo de barras
            If Len(Grid.Item(e.ColumnIndex, e.RowIndex).Value) > 4 Then
                ' The digits are moved into CODIGO and the quantity becomes 1; for example, typing
                ' 7501234 here is treated as code 7501234 with quantity 1, and the jump to q looks
                ' it up.
                Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value
                Grid.Item(e.ColumnIndex, e.RowIndex).Value = 1
                Grid.Item(Grid.Columns("CODIGO").Index, e.RowIndex).Value = Codigo
                GoTo q
            End If

            ' A normal quantity updates the totals and moves one column right, which is CODIGO in
            ' the order built by ColumnasGrid.
            Calculos(e.RowIndex)
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True

        ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then

            Codigo = Grid.Item(e.ColumnIndex, e.RowIndex).Value

            ' An empty code leaves the row unchanged with no lookup.
            If Codigo = "" Then
                Exit Sub
            End If

            ' The upper-cased code is written back so the grid, the lookup and the saved partida
            ' all use the same text.
            Codigo = Codigo.ToUpper
            Grid.Item(e.ColumnIndex, e.RowIndex).Value = Codigo
' Shared entry for typed and scanned codes; both paths set Codigo before arriving here.
q:

            Dim con As New clsConexiones.clsConexiones
            Dim CnSQL As New SqlConnection
            Dim row As DataRow

            If con.Conexion(CnSQL) = False Then Exit Sub

            ' CODIGO is the first requested field, so DBNull in row(0) below marks a code that was
            ' not found.
            row = con.BuscaCodigo(Codigo, "CODIGO, EXISTENCIA, DESCRIPCION,P_IVA,P_IEPS, COSTO_PROM, UMEDIDA", CnSQL)

            CnSQL.Close()

            ' An unknown code clears unit, description and cost, recomputes so Total follows the
            ' zero cost, and returns focus to the code cell. The blank description then blocks the
            ' next row in CellBeginEdit.
            If row(0) Is DBNull.Value Then
                Mensaje.Mensaje("Código desconocido.", "", True, False, True)

                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = 0
                Calculos(e.RowIndex)
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
            Else
                Dim Existencia As Double
                Grid.Item(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = row("DESCRIPCION")
                ' The cost comes from COSTO_PROM, the average cost, and is stored as text.
                Grid.Item(Grid.Columns("COSTO").Index, e.RowIndex).Value = row("COSTO_PROM").ToString
                Grid.Item(Grid.Columns("UMED").Index, e.RowIndex).Value = row("UMEDIDA").ToString
                Calculos(e.RowIndex)
                Existencia = row("EXISTENCIA")

                ' After a found code, focus goes to COSTO on the same row when Suma is set, and
                ' otherwise to CANTIDAD on the next row. With PermitirNegativos off, a shortfall
                ' only warns: with existence 2 and quantity 5 the message appears, but the line
                ' stays and focus still advances.
                If Suma Then
                    Renglon = e.RowIndex
                    Columna = Grid.Columns("COSTO").Index
                    tmrPosicionar.Enabled = True
                ElseIf PermitirNegativos = False Then
                    If Existencia < Grid.Item(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value Then
                        Mensaje.Mensaje("No será posible realizar la salida, solo hay en existencia " & Existencia, "", True, False, True)
                    End If
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                Else
                    Renglon = e.RowIndex + 1
                    Columna = Grid.Columns("CANTIDAD").Index
                    tmrPosicionar.Enabled = True
                End If
            End If
        ElseIf Grid.Columns(e.ColumnIndex).Name = "COSTO" Then
            Calculos(e.RowIndex)

            Renglon = e.RowIndex + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True

        End If

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' Both combos hold the same list in the same order, so equal indices mean the same
        ' warehouse.
        If cboOrigen.SelectedIndex = cboDestino.SelectedIndex Then
            Mensaje.Mensaje("La bodega de origen y destino no puede ser la misma.", "", True, False, True)
            cboDestino.Focus()
            Exit Sub
        End If
        Traspaso()
    End Sub

    Private Sub btnNuevo_Click(sender As System.Object, e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()

    End Sub
    ''' <summary>
    ''' Resets the form for a new transfer. It re-enables the header fields, rebuilds the columns
    ''' and restores the editing modes that Traspaso locked.
    ''' </summary>
    Private Sub Limpiar()
        btnAceptar.Enabled = True

        txtFecha.Enabled = True
        cboOrigen.Enabled = True
        cboDestino.Enabled = True


        With Grid
            .DataSource = Nothing

            .Rows.Clear()
            .Columns.Clear()
            ColumnasGrid()
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

        End With

        ' The shown folio advances by one, for example from 57 to 58; IncrementaFolio still
        ' decides the saved folio.
        txtFolio.Texto = Val(txtFolio.Texto) + 1
        txtFecha.Focus()

        btnNuevo.Enabled = False
        btnImprimir.Enabled = False

    End Sub
    Private Sub Traspaso()

        ' The first row with a description ends the check; the message appears only when the last
        ' index is reached without one.
        For i As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value <> "" Then
                Exit For
            End If
            If i = Grid.Rows.Count - 1 Then
                MsgBox("Debes especificar por lo menos una partida.", MsgBoxStyle.Information)
                Exit Sub
            End If
        Next

        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String

        Dim M As clsMinv.clsMinv
        Dim folio As Long

        Me.Cursor = Cursors.WaitCursor

        Dim con As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlConnection

        If con.Conexion(CnSQL) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' The movement object is set up with Suma and Resta and with both cost flags off before
        ' any partida is added.
        M = New clsMinv.clsMinv
        M.Inicializa(Suma, Resta)
        M.CostoPromedio = False
        M.UltimoCosto = False

' The loop stops at Count - 2 to skip the new-row placeholder. Removing a row shifts later rows up
' while the bound was fixed at entry, so each removal restarts the scan from row 0. For example,
' with rows A complete, B lacking a code, and C, B is removed and A and C are checked again.
INICIO:

        For i As Integer = 0 To Grid.Rows.Count - 2
            If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then
                Cantidad = 0
            Else
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            End If
            If Grid.Item(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then
                Codigo = ""
            Else
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            End If
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value Is Nothing Then
                Descripcion = ""
            Else
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
            End If

            If Cantidad > 0 And Codigo.Length > 0 And Descripcion.Length > 0 Then
            Else
                Grid.Rows.RemoveAt(i)
                Grid.Refresh()
                GoTo INICIO
            End If
        Next

        ' The folio this call returns is the one shown, used in the partidas and saved in the header.
        folio = con.IncrementaFolio(clsConexiones.clsConexiones.TipoDoctos.Administrativos, Documento, CInt(txtFolio.Texto), CnSQL)

        ' Later steps read the folio back from the text box, not from the variable.
        txtFolio.Texto = folio

        ' One ES partida per line carries code, quantity, cost, date, folio and both warehouses.
        For i As Integer = 0 To Grid.Rows.Count - 2
            M.AddPartida("ES", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value,
                                 Grid.Item(Grid.Columns("COSTO").Index, i).Value, 0, txtFecha.Fecha, "", "", "", "", Documento,
                                 CLng(txtFolio.Texto), Suma, Resta, cboOrigen.Text, cboDestino.Text, False, "", 0)
        Next

        ' After all partidas are added, M.Traspasa is called once per line with code, quantity,
        ' origin and destination.
        For i As Integer = 0 To Grid.Rows.Count - 2
            M.Traspasa(Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value, cboOrigen.Text, cboDestino.Text)
        Next

        'grabar el documento
        Dim cr As New clsCrearTablas.clsCrearTablas
        ' The header's TOTAL is the sum that Totales last wrote to txtTotal, and its STATUS is set
        ' to "A".
        Dim Cabeza As DataTable = cr.DoctosCabeza
        Dim Row As DataRow = Cabeza.NewRow

        Row("FECHA") = txtFecha.Fecha
        Row("DOCUMENTO") = "TRASP"
        Row("FOLIO") = txtFolio.Texto
        Row("USUARIO") = txtUsuario.Texto
        Row("STATUS") = "A"
        Row("TOTAL") = txtTotal.Valor
        Row("OBSERVACIONES") = txtObservaciones.Text
        Row("BODEGAORIGEN") = cboOrigen.Text
        Row("BODEGADESTINO") = cboDestino.Text

        Cabeza.Rows.Add(Row)

        Dim Renglones As DataTable = cr.DoctosPart
        ' Lines are numbered from 1 in grid order with IDDOCTO 0, and both tables go to GrabaDocto
        ' together.
        For i As Integer = 0 To Grid.Rows.Count - 2
            Row = Renglones.NewRow
            Row("IDDOCTO") = 0
            Row("NUM_PARTIDA") = i + 1
            Row("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            Row("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value
            Row("COSTO") = Grid.Item(Grid.Columns("COSTO").Index, i).Value
            Row("TOTAL") = Grid.Item(Grid.Columns("Total").Index, i).Value
            Renglones.Rows.Add(Row)
        Next

        Dim doc As New clsDocto.clsDocto
        Dim nr As Integer

        nr = doc.GrabaDocto(Cabeza, Renglones, "DOCTOS", CnSQL)

        Mensaje.Mensaje("Documento registrado con éxito.", "", True, False, True)

        ' After saving, the header fields and Aceptar are locked, Imprimir and Nuevo are enabled,
        ' and the grid becomes read-only with full-row selection until Limpiar restores it.
        cboOrigen.Enabled = False
        cboDestino.Enabled = False
        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
        btnNuevo.Enabled = True

        CnSQL.Close()

        With Grid

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Disabling the timer first makes it fire once per request. Renglon may point at the row after
    ''' the one edited, which is the new-row placeholder when the last line was edited.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(sender As Object, e As EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        Grid.CurrentCell = Grid.Item(Columna, Renglon)
    End Sub


    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

    End Sub
End Class

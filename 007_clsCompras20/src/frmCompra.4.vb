' Manages the line-item grid of a purchase form and the entry boxes that feed it. Each row's cells
' are read through Variables, which turns blank cells into 0 or "". Calculos passes those values
' to clsCalculos and writes the net price and total back, and Totales re-sums the document. Rows
' arrive one at a time through Meter, or in bulk from a referenced purchase order that LLenaGrid
' loads. Form-level fields such as Renglon, CantidadOriginal and DesctoAnterior carry state
' between handlers, and several handlers also write tax rates or descriptions straight back to the
' INVENTARIO table.
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the row's discount, taxes, quantity, cost and description into a modal frmPartida. On
    ''' confirmation it writes back only the five numeric fields, never the description, and then
    ''' re-totals. Any exception is swallowed, so a failure leaves the grid as it was.
    ''' </summary>
    Private Sub EditarPartida(ByVal Renglon As Integer)
        Try
            Dim FrmPart As New frmPartida

            FrmPart.PDescto = Grid.Item("%DESCTO", Renglon).Value
            FrmPart.PIVA = Grid.Item("%IVA", Renglon).Value
            FrmPart.PIEPS = Grid.Item("%IEPS", Renglon).Value
            FrmPart.Cantidad = Grid.Item("CANTIDAD", Renglon).Value
            FrmPart.Costo = Grid.Item("COSTO", Renglon).Value
            FrmPart.Descripcion = Grid.Item("DESCRIPCION", Renglon).Value
            FrmPart.Consulta = Editar
            FrmPart.ShowDialog()

            ' If the dialog is dismissed without Ok, the row keeps its previous values and totals
            ' are not touched.
            If FrmPart.Ok Then
                Grid.Item("%DESCTO", Renglon).Value = FrmPart.PDescto
                Grid.Item("%IVA", Renglon).Value = FrmPart.PIVA
                Grid.Item("%IEPS", Renglon).Value = FrmPart.PIEPS
                Grid.Item("CANTIDAD", Renglon).Value = FrmPart.Cantidad
                Grid.Item("COSTO", Renglon).Value = FrmPart.Costo
                Totales()
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Edits the grid's current row, which the double-click has just selected.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        EditarPartida(Grid.CurrentRow.Index)
    End Sub


    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Numerar()
    End Sub


    ''' <summary>
    ''' Writes a 1-based sequence into column 0 of every row, so numbering stays contiguous after
    ''' rows are added or removed; with three rows left after a delete, they read 1, 2, 3.
    ''' </summary>
    Private Sub Numerar()
        For i As Integer = 0 To Grid.Rows.Count - 1
            Grid(0, i).Value = i + 1
        Next
    End Sub


    ''' <summary>
    ''' Acts as a one-shot timer: it disables itself before clearing the code box, so each enable
    ''' clears the box once.
    ''' </summary>
    Private Sub tmrLimpiar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLimpiar.Tick
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub


    ''' <summary>
    ''' Builds a RenglonLLeno from one row. A cell holding Nothing or DBNull is overwritten in the
    ''' grid with 0 (or "" for text), so the row holds concrete values after this call. Numeric
    ''' cells go through Val, which reads a leading number and yields 0 for text that has none; "3
    ''' pz" gives 3 and "abc" gives 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno

        Dim Codigo As String
        Dim Descripcion As String

        Dim Cantidad, PIVA, PIEPS, PDescto, Precio As Double

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0.0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0.0
        Else
            Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Precio = 0.0
        ElseIf Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Precio = 0.0
        Else
            Precio = Val(Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0.0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0.0
        Else
            PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            ' Assigned without Val, so the cell's value is converted to String implicitly.
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0.0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0.0
        Else
            PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0.0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0.0
        Else
            PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If


        ' Fills the function's implicit return variable, and that variable is what the caller
        ' receives.
        With Variables
            .Cantidad = Cantidad
            .Codigo = Codigo
            .PDescto = PDescto
            .Precio = Precio
            .PIEPS = PIEPS
            .PIVA = PIVA
            .Descripcion = Descripcion
        End With

    End Function


    ''' <summary>
    ''' Recomputes one row from its current cells. The row total comes from clsCalculos.CalculosPOS,
    ''' while the net unit price is worked out locally. Pass Totalizar = False to skip re-summing
    ''' the document, for example while recalculating many rows in a loop.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer, Optional ByVal Totalizar As Boolean = True)
        Dim Vars As RenglonLLeno = Variables(Renglon)
        Dim Codigo As String = Vars.Codigo

        Dim Precio As Double = Vars.Precio
        Dim Cantidad As Double = Vars.Cantidad
        Dim PDescto As Double = Vars.PDescto

        Dim PIVA As Double = Vars.PIVA
        Dim PIEPS As Double = Vars.PIEPS

        '************************************************************************

        Dim Calculadora As New clsCalculos.clsCalculos
        With Calculadora
            .Precio = Precio
            .Cantidad = Cantidad
            .PDesc = PDescto
            .IVA = PIVA
            .IEPS = PIEPS
        End With

        Dim Calculado As clsCalculos.clsCalculos.Resultado = Calculadora.CalculosPOS()

        '************************************************************************

        Dim PrecioNet As Double = (100 - PDescto) / 100 * Precio
        PrecioNet = Math.Round(PrecioNet, 2)

        '************************************************************************

        If ExisteColumna("PRECIO_NETO") Then Grid.Item(Grid.Columns("PRECIO_NETO").Index, Renglon).Value = Math.Round(PrecioNet, 2)
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Calculado.Total

        If Totalizar Then Totales()

        Exit Sub

    End Sub


    ''' <summary>
    ''' Enter is marked handled so the grid does not move to the next row; focus goes back to the
    ''' code box for the next entry.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            txtCodigo.Enfoca()
        End If
    End Sub


    ''' <summary>
    ''' Keyboard actions on the grid. F9 opens the product's utilities window non-modally, but only
    ''' when btnAceptar is disabled and the row has both a code and a description. F8 and Delete
    ''' remove the current row. Subtract lowers its quantity by one. F4 and Add do nothing here.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        If e.KeyCode = Keys.F4 Then Exit Sub

        If e.KeyCode = Keys.F9 And btnAceptar.Enabled = False Then
            If Grid.Rows.Count > 0 Then
                Dim CODIGO As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                Dim Descripcion As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                If Len(CODIGO) > 0 And Len(Descripcion) > 0 Then
                    Dim Utilidades As New frmUtilidades
                    Utilidades.Codigo = CODIGO
                    Utilidades.Editar = True
                    Utilidades.Show()
                End If
            End If
        ElseIf e.KeyCode = Keys.F8 Then

            Try
                If Grid.Rows.Count > 0 Then
                    ' After a removal, the remaining rows are renumbered, the form-level Renglon
                    ' counter drops by one and the document is re-totalled, so the counter stays
                    ' in step with the rows.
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
                If Grid.Rows.Count > 0 Then
                    Grid.Rows.Remove(Grid.CurrentRow)
                    Numerar()
                    Renglon = Renglon - 1
                    Grid.Refresh()
                    Totales()
                    ' Unlike F8, Delete also returns focus to the code box.
                    txtCodigo.Enfoca()
                End If


            Catch ex As Exception

            End Try

        ElseIf e.KeyCode = Keys.Add Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Subtract Then
            With Grid
                ' The quantity never goes below 1 through this key: 2 becomes 1, and a row at 1 is
                ' left alone.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then


                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value _
                    = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1

                    Dim Codigo As String = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
                    ' Calculos re-totals by default, and Totales then runs once more.
                    Calculos(Grid.CurrentRow.Index)
                    Totales()
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Allows in-grid editing only of the CANTIDAD, PRECIO and %DESCTO columns; an edit in any
    ''' other column is cancelled. Before an allowed edit, it records the row's quantity in
    ''' CantidadOriginal so CellEndEdit can compare against it.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True
        Try
            Select Case Grid.Columns(e.ColumnIndex).Name
                Case "CANTIDAD", "PRECIO", "%DESCTO"
                    CantidadOriginal = Grid.Item("CANTIDAD", e.RowIndex).Value

                Case Else
                    e.Cancel = True

            End Select
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Codigo As String
        ' Only edits to the three editable columns trigger a row recalculation and a re-total.
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Or Grid.Columns(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
            Calculos(e.RowIndex)
            If CantidadOriginal > Grid.Item("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then
                Codigo = Grid.Item("CODIGO", Grid.CurrentCell.RowIndex).Value
            End If
        End If
    End Sub


    ''' <summary>
    ''' After the credit days, focus goes to the reference box when it is shown and enabled,
    ''' otherwise straight to product code entry.
    ''' </summary>
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        If txtReferencia.Visible And txtReferencia.Enabled Then
            txtReferencia.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub


    Private Sub txtCosto_btnClick() Handles txtCosto.btnClick
        Beep()
    End Sub


    Private Sub txtCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCosto.Load

    End Sub

    ''' <summary>
    ''' Item 1 of cboElaboracion shows the referenced-document field. Any other choice hides it and
    ''' clears its text, so no stale reference is kept.
    ''' </summary>
    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False

        End If
    End Sub


    ''' <summary>
    ''' Links the purchase to a supplier's order. A supplier name is required first.
    ''' frmReferenciasCompras then picks the document, and on Ok the order's pending lines are
    ''' queried and appended to the grid. strEnlace and strTipo "O" record the link on the form.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un Proveedor valido.", "", True, False, True)
            txtProveedor.Focus()
            Exit Sub
        End If
        Dim FrmRef As New frmReferenciasCompras
        FrmRef.Proveedor = txtProveedor.Texto
        FrmRef.txtNombreProveedor.Texto = txtNombreProveedor.Texto
        FrmRef.ShowDialog()
        If FrmRef.Ok Then
            Dim Documento As String = FrmRef.Documento
            Dim Folio As String = FrmRef.Folio
            Dim Serie As String = FrmRef.Serie
            strEnlace = FrmRef.strEnlace

            Dim Con As New clsConexiones.clsConexiones
            Dim CN As New SqlConnection
            ' If no connection can be opened, the handler exits before the reference text or the
            ' grid change.
            If Con.Conexion(CN) = False Then Exit Sub
            Dim DT As New DataTable

            txtDoctoReferencia.Texto = Serie & "-" & Folio
            strTipo = "O"
            ' Only lines not yet fully linked are returned, and CANTIDAD is the pending remainder:
            ' ordered 10 with 4 already linked gives 6. Text values are quoted with apostrophes
            ' doubled, and the folio goes through Val so it is inserted as a number.
            DT = Con.LeerSQL("SELECT     dbo.ORDENES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.ORDENES_PART.CANTIDAD - dbo.ORDENES_PART.ENLAZADOS AS [CANTIDAD], dbo.ORDENES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                        "  dbo.ORDENES_PART.COSTO, dbo.ORDENES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.ORDENES_PART.IVA_PORC AS [%IVA], dbo.ORDENES_PART.IEPS_PORC AS [%IEPS], " & _
                        "  dbo.ORDENES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.ORDENES_PART.DESCUENTO AS [DESCUENTO], dbo.ORDENES_PART.IVA, dbo.ORDENES_PART.IEPS, " & _
                        "  dbo.ORDENES_PART.TOTAL,  dbo.ORDENES_PART.ID as [ID], dbo.ORDENES_PART.ENLAZADOS " & _
                        " FROM  dbo.ORDENES_CAB INNER JOIN " & _
                        " dbo.ORDENES_PART ON dbo.ORDENES_CAB.ID = dbo.ORDENES_PART.IDDOCTO INNER JOIN " & _
                        " dbo.INVENTARIO ON dbo.ORDENES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                        " WHERE dbo.ORDENES_CAB.DOCUMENTO='" & Replace(Documento, "'", "''") & "' AND dbo.ORDENES_CAB.FOLIO=" & Val(Folio) & " AND dbo.ORDENES_CAB.SERIE='" & Replace(Serie, "'", "''") & "' " & _
                        " AND dbo.ORDENES_PART.ENLAZADOS<dbo.ORDENES_PART.CANTIDAD", CN)
            CN.Close()

            LLenaGrid(DT)

        End If
    End Sub


    Private Sub txtDoctoReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDoctoReferencia.Load

    End Sub


    ''' <summary>
    ''' Appends each row of the order table to the grid through Meter, then adjusts the grid layout,
    ''' recalculates rows from index 1 onward and re-totals once at the end. The table must supply
    ''' the columns ID, CODIGO, CANTIDAD, COSTO, %DESCTO, DESCRIPCION, %IEPS, %IVA and UMED; the
    ''' query in txtDoctoReferencia_btnClick aliases its columns to these names.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable)
        Dim PrimerRenglon As Integer
        Dim Cantidad, Costo As Double
        Dim Descripcion, Codigo As String
        Dim PDescto, PIEPS, PIVA As Double
        Dim UMEDIDA As String
        Dim ID As Long

        PrimerRenglon = Grid.Rows.Count - 1

        Descripcion = ""

        For i As Integer = 0 To tabla.Rows.Count - 1
            ' ElementAtOrDefault walks the table's enumeration to reach row i, and it does so for
            ' every field read.
            ID = tabla.AsEnumerable().ElementAtOrDefault(i).Item("ID")
            Codigo = tabla.AsEnumerable().ElementAtOrDefault(i).Item("CODIGO")
            Cantidad = tabla.AsEnumerable().ElementAtOrDefault(i).Item("CANTIDAD")
            Costo = tabla.AsEnumerable().ElementAtOrDefault(i).Item("COSTO")
            PDescto = tabla.AsEnumerable().ElementAtOrDefault(i).Item("%DESCTO")
            Descripcion = tabla.AsEnumerable().ElementAtOrDefault(i).Item("DESCRIPCION")
            PIEPS = tabla.AsEnumerable().ElementAtOrDefault(i).Item("%IEPS")
            PIVA = tabla.AsEnumerable().ElementAtOrDefault(i).Item("%IVA")
            UMEDIDA = tabla.AsEnumerable().ElementAtOrDefault(i).Item("UMED")

            Meter(Codigo, Descripcion, UMEDIDA, Cantidad, Costo, PIEPS, PIVA, PDescto)

            PrimerRenglon = PrimerRenglon + 1
        Next i

        AjustaGrid()

        For i As Integer = 1 To Grid.Rows.Count - 1
            Calculos(i)
        Next i

        Totales()

    End Sub


    ''' <summary>
    ''' Blank or non-numeric credit days become "0", and the due date is then the document date
    ''' moved forward by that many days through IncrementaFecha.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus
        If Val(txtDiasCredito.Texto) = 0 Then
            txtDiasCredito.Texto = "0"
        End If
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
    End Sub


    ''' <summary>
    ''' Remembers the general discount on entry, so the lost-focus handler can tell whether it was
    ''' changed.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub


    ''' <summary>
    ''' Only a real change copies the value into the per-entry discount box and reapplies it to
    ''' every grid row; leaving the box unchanged triggers no recalculation.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            txtPDescto.Valor = txtDescuentoGeneral.Valor
            CambiaCostos(True)
        End If
    End Sub

    ''' <summary>
    ''' Recalculates grid rows in order, first overwriting each row's %DESCTO with the general
    ''' discount when CambiarDescto is True. The loop stops at the first row whose quantity is
    ''' DBNull, and the method returns at the first row with no code. Exceptions are swallowed, and
    ''' the Finally block closes the connection on every path.
    ''' </summary>
    Private Sub CambiaCostos(Optional ByVal CambiarDescto As Boolean = False)
        Dim CN As New SqlConnection
        Try
            Dim Con As New clsConexiones.clsConexiones
            Dim Codigo As String

            ' If the connection cannot be opened, no row is recalculated.
            If Con.Conexion(CN) = False Then Exit Sub

            Dim i As Integer

            For i = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then Exit For
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
                ' Exit Sub inside the Try still runs Finally, so the connection is closed here
                ' too.
                If Codigo Is Nothing Then Exit Sub
                If CambiarDescto Then Grid.Item(Grid.Columns("%DESCTO").Index, i).Value = txtDescuentoGeneral.Valor
                Calculos(i)
            Next i
            CN.Close()

        Catch ex As Exception

        Finally
            CN.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Commits the typed IVA rate and stores it as P_IVA on the INVENTARIO record whose code is
    ''' held in lblDescripcion.Tag. Focus then moves to the quantity. The change is permanent for
    ''' the product, not only for this purchase.
    ''' </summary>
    Private Sub txtIVAP_Avanza() Handles txtIVAP.Avanza
        txtIVAP.ActualizaDato()

        Dim Con As New clsConexiones.clsConexiones
        Dim CN As New SqlConnection
        If Con.Conexion(CN) = False Then Exit Sub

        Con.EjecutaSQL("UPDATE INVENTARIO SET P_IVA =" & txtIVAP.Valor & " WHERE CODIGO='" & _
                       Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", CN)

        CN.Close()

        txtCantidad.Enfoca()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same as the IVA handler but for P_IEPS. Afterwards it moves on to the IVA box when that box
    ''' was unlocked, otherwise to the quantity.
    ''' </summary>
    Private Sub txtIEPSP_Avanza() Handles txtIEPSP.Avanza
        txtIEPSP.ActualizaDato()

        Dim Con As New clsConexiones.clsConexiones
        Dim CN As New SqlConnection
        If Con.Conexion(CN) = False Then Exit Sub

        Con.EjecutaSQL("UPDATE INVENTARIO SET P_IEPS =" & txtIEPSP.Valor & " WHERE CODIGO='" & _
                       Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", CN)

        CN.Close()

        If txtIVAP.Enabled Then
            txtIVAP.Enfoca()

            Exit Sub
        End If

        txtCantidad.Enfoca()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Advancing from the discount box finishes the entry line: the code, description, unit,
    ''' quantity, cost, taxes and discount currently shown are passed to Meter as a new grid row.
    ''' </summary>
    Private Sub txtPDescto_Avanza() Handles txtPDescto.Avanza
        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, txtPDescto.Valor)

    End Sub

    ''' <summary>
    ''' The tax-rate boxes are unlocked only by clicking their labels, and only once a product is
    ''' loaded, which is shown by a non-empty description.
    ''' </summary>
    Private Sub lblPIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPIVA.Click
        If lblDescripcion.Text = "" Then Exit Sub
        txtIVAP.Enabled = True
        txtIVAP.Enfoca()
    End Sub

    Private Sub lblPIEPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPIEPS.Click
        If lblDescripcion.Text = "" Then Exit Sub
        txtIEPSP.Enabled = True
        txtIEPSP.Enfoca()
    End Sub

    ''' <summary>
    ''' Unchecking hides the discount boxes and resets the per-entry discount to 0, so later lines
    ''' are added without a discount. The general discount value itself is left as it was.
    ''' </summary>
    Private Sub chkDescuento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDescuento.CheckedChanged
        txtDescuentoGeneral.Visible = chkDescuento.Checked
        lblPDescto.Visible = chkDescuento.Checked
        txtPDescto.Visible = chkDescuento.Checked
        If txtPDescto.Visible = False Then
            txtPDescto.Valor = 0

        End If
    End Sub

    ''' <summary>
    ''' Saves each column's width under its column name in the DATOS section of COMPRAS.ini beside
    ''' the application.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Renames the loaded product in INVENTARIO using the code in lblDescripcion.Tag. Cancelling
    ''' the InputBox returns "", which exits just as an unchanged name does. The label is updated
    ''' only after the update runs, so a failed connection leaves it unchanged.
    ''' </summary>
    Private Sub lblDescripcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDescripcion.Click
        Dim Con As New clsConexiones.clsConexiones
        Dim CN As New SqlConnection
        Dim NewDesc As String = InputBox("", "Nueva descripción del producto", lblDescripcion.Text)
        If NewDesc = lblDescripcion.Text Or NewDesc = "" Then Exit Sub
        If Con.Conexion(CN) = False Then Exit Sub

        Con.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION ='" & Replace(NewDesc, "'", "''") & "' WHERE CODIGO='" & _
                       Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", CN)

        CN.Close()

        lblDescripcion.Text = NewDesc
        Exit Sub

    End Sub

    Private Sub txtIEPSP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIEPSP.Load

    End Sub

    Private Sub txtIVAP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIVAP.Load

    End Sub

    ''' <summary>
    ''' Borde is one shared highlight frame: it is placed 12 px left of and 23 px above the focused
    ''' box and made 18 px wider, and it is hidden again when focus leaves.
    ''' </summary>
    Private Sub txtCantidad_txtGotFocus() Handles txtCantidad.txtGotFocus
        Borde.Width = txtCantidad.Width + 18
        Borde.Location = New System.Drawing.Point(txtCantidad.Left - 12, txtCantidad.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtCantidad_txtLostFocus() Handles txtCantidad.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub txtCosto_txtGotFocus() Handles txtCosto.txtGotFocus
        Borde.Width = txtCosto.Width + 18
        Borde.Location = New System.Drawing.Point(txtCosto.Left - 12, txtCosto.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtCosto_txtLostFocus() Handles txtCosto.txtLostFocus
        Borde.Visible = False
    End Sub

End Class

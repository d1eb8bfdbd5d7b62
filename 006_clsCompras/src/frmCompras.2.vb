' Handles the item grid and the supplier lookup of a purchase form. Variables reads each row's
' quantity, cost, discount and tax percentages. Calculos passes them to clsCalculos, writes the
' line amounts back into the row, then calls Totales to re-sum every row into the footer boxes, so
' a row change must go through Calculos to keep the totals current. Grid key handling branches on
' the shared Editar flag, with one set of function keys for each state. The supplier key box fills
' the name, credit days and base discount, and Grid_RowsAdded copies that discount onto rows as a
' default.
Imports System.IO.Ports
Imports ClassLibrary1
Imports clsCalculos.clsCalculos.Resultado
Imports clsCalculos
Imports System.Net.Mail
Imports clsConexiones.clsConexiones
Imports clsInventario
Imports clsDocto
Imports clsProveedores
Imports clsSyncRenreRo
Imports clsAccesos.clsAccesos

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Obtiene las variables de la fila seleccionada
    ''' </summary>
#Region "CONTROLES"


    ''' <summary>
    ''' Reads one grid row into a RenglonLLeno, returned through the function name. Each of the
    ''' seven cells is normalised: a cell holding Nothing or DBNull is overwritten in the grid with
    ''' 0, or with an empty string for CODIGO and DESCRIPCION, and that default is used, so reading
    ''' a row also fills its blanks. Numeric cells go through Val, which takes only the leading
    ''' number, so "12abc" gives 12 and non-numeric text gives 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno

        Dim l, Costo, PDesc, PIEPS, PIVA As Double
        Dim A, De As String

        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            l = 0
        Else
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0 : l = 0
            Else
                l = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Costo = 0
        Else
            If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
                Costo = 0
            Else
                Costo = Val(Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDesc = 0
        Else
            If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
                PDesc = 0
            Else
                PDesc = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            A = ""
        Else
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
                A = ""
            Else
                ' Text cells are taken as they are, without Val.
                A = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
            End If
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            De = ""
        Else
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
                De = ""
            Else
                De = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
            End If
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
                PIVA = 0
            Else
                PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
            End If
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
                PIEPS = 0
            Else
                PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
            End If
        End If


        Variables.Cantidad = l : Variables.Codigo = A : Variables.PDescto = PDesc
        Variables.Costo = Costo : Variables.PIEPS = PIEPS : Variables.PIVA = PIVA
        Variables.Descripcion = De

    End Function
    ''' <summary>
    ''' Realiza los calculos de la fila
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer)

        ' Values come through Variables, so blank cells in the row are already set to 0 before the
        ' calculation runs.
        Dim r As RenglonLLeno = Variables(Renglon)
        Dim A As String

        Dim costo, Cantidad, PDesc, PIEPS, PIVA As Double

        Dim c As clsCalculos.clsCalculos
        Dim R_ As clsCalculos.clsCalculos.Resultado

        A = r.Codigo : costo = r.Costo : Cantidad = r.Cantidad
        PDesc = r.PDescto : PIVA = r.PIVA : PIEPS = r.PIEPS

        c = New clsCalculos.clsCalculos
        c.Costo = costo : c.Cantidad = Cantidad : c.PDesc = PDesc : c.IVA = PIVA : c.IEPS = PIEPS

        ' The second and third discounts apply only when VariosDescuentos is on; these cells are
        ' checked for DBNull only, and a DBNull cell counts as 0%.
        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                c.PDesc2 = 0
            Else
                c.PDesc2 = Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value
            End If
            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                c.PDesc3 = 0
            Else
                c.PDesc3 = Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value
            End If
        End If

        ' All line amounts come from this single CalculosCompra call, and the grid cells below are
        ' written only from its result R_.
        R_ = c.CalculosCompra()

        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = R_.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = R_.Descuentos

        If VariosDescuentos Then
            If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
                c.PDesc2 = 0
            Else
                c.PDesc2 = Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon).Value
            End If
            If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
                c.PDesc3 = 0
            Else
                c.PDesc3 = Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon).Value
            End If
        End If

        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = R_.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = R_.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = R_.Total

        ' Each recalculated row triggers a full re-sum of the grid, so the footer reflects the row
        ' just changed.
        Totales()
    End Sub
    ''' <summary>
    ''' Sums the computed columns over every grid row, including the new-entry row, and shows the
    ''' sums in the footer boxes. A DBNull cell is skipped, so a row that was never calculated adds
    ''' nothing.
    ''' </summary>
    Private Sub Totales()
        Dim SubTotal, Descuento, IVA, IEPS, Total, Cantidad As Double

        For r As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("SUBTOTAL").Index, r).Value Is DBNull.Value Then SubTotal += Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, r).Value)
            If Not Grid.Item(Grid.Columns("IVA").Index, r).Value Is DBNull.Value Then IVA += Val(Grid.Item(Grid.Columns("IVA").Index, r).Value)
            If Not Grid.Item(Grid.Columns("IEPS").Index, r).Value Is DBNull.Value Then IEPS += Val(Grid.Item(Grid.Columns("IEPS").Index, r).Value)
            If Not Grid.Item(Grid.Columns("DESCUENTO").Index, r).Value Is DBNull.Value Then Descuento += Val(Grid.Item(Grid.Columns("DESCUENTO").Index, r).Value)
            ' Quantity is counted only for rows that have a TOTAL value.
            If Not Grid.Item(Grid.Columns("TOTAL").Index, r).Value Is DBNull.Value Then
                Total += Val(Grid.Item(Grid.Columns("TOTAL").Index, r).Value)
                Cantidad += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, r).Value)
            End If
        Next

        txtSubTotal.Valor = SubTotal : txtDescuento.Valor = Descuento : txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS : txtTotal.Valor = Total : Total = Math.Round(Total, 2)

    End Sub

#End Region

    ''' <summary>
    ''' Function keys act differently depending on Editar. The first block handles Editar = False
    ''' and exits at its end, so the size/colour handling below runs only when Editar is True.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        If Editar = False Then
            If e.KeyCode = Keys.F8 Then
                ' F8 deletes the current row only when another row remains and the current row is
                ' not the new-entry row. The remaining rows are then renumbered and the totals
                ' recomputed, so the footer drops the deleted amounts.
                If Grid.Rows.Count > 1 AndAlso Not Grid.CurrentRow.IsNewRow Then Grid.Rows.Remove(Grid.CurrentRow) : Numerar() : Totales()
            ElseIf e.KeyCode = Keys.F2 Then
                If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                    ' F2 in the CODIGO column opens the inventory search late-bound through
                    ' Tardio. The search gets its document type set to the Compra value and is
                    ' seeded with the current code; only a confirmed choice replaces the cell.
                    Dim I As Object = Tardio("clsInventario.clsInventario")
                    I.TD = TardioEnum("clsInventario.clsInventario+TipoDocto", "Compra")
                    I.Mostrar(Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value)
                    If I.OK Then Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = I.Codigo
                    I = Nothing
                End If
            ElseIf e.KeyCode = Keys.F9 And btnAceptar.Enabled = False Then
                If Grid.Rows.Count > 0 Then
                    Dim Codigo, Descripcion As String
                    Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                    Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                    If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                        Dim c As New frmUtilidades
                        c.Codigo = Codigo
                        c.Editar = True
                        c.Show()
                    End If
                End If
            ElseIf e.KeyCode = Keys.F9 And btnAceptar.Enabled Then
                ' With btnAceptar enabled, F9 in the CANTIDAD or COSTO column fills that cell from
                ' the calculator. It then sets IniciarEdicion, starts tmrPosicionar and returns
                ' focus to the grid.
                If Grid.Columns("CANTIDAD").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim cal As New clsCalculadora.clsCalculadora
                    cal.MostrarCalculadora()
                    If cal.Ok Then
                        Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = cal.Valor
                        IniciarEdicion = True : tmrPosicionar.Enabled = True : Grid.Focus()
                    End If
                ElseIf Grid.Columns("COSTO").Index = Grid.CurrentCell.ColumnIndex Then
                    Dim cal As New clsCalculadora.clsCalculadora
                    cal.MostrarCalculadora()
                    If cal.Ok Then
                        Grid.Item(Grid.Columns("COSTO").Index, Grid.CurrentRow.Index).Value = cal.Valor
                        IniciarEdicion = True : tmrPosicionar.Enabled = True : Grid.Focus()
                    End If
                End If
            End If
            Exit Sub
        End If

        ' The size/colour setting is reread from Conf.ini in the application path on every key
        ' press in this mode, with False as the default.
        TallaColor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False)
        If e.KeyCode = Keys.F9 Then
            If Grid.Rows.Count > 0 Then
                Dim Codigo, Descripcion As String
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
                If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                    Dim c As New frmUtilidades
                    c.Codigo = Codigo
                    c.Editar = True
                    c.Show()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then

            ' F1 does nothing unless the size/colour setting is on.
            If TallaColor = False Then Exit Sub

            Dim Codigo, Descripcion As String
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
            Dim x As New clsConexiones.clsConexiones
            Dim cn As New SqlClient.SqlConnection
            Dim dtTallas As New DataTable
            x.Conexion(cn)
            ' Single quotes in the code are doubled before it is placed in the SQL text. Only the
            ' first returned row is used, so the code must exist in INVENTARIO.
            dtTallas = x.LeerSQL("SELECT TALLA, COLOR, PRECIO1, EXISTENCIA FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cn)
            cn.Close()
            ' TALLA and COLOR act as flags; when neither is set the item has no variants and no
            ' form opens.
            If dtTallas(0).Item("TALLA") = False And dtTallas(0).Item("COLOR") = False Then Exit Sub
            If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                ' With both flags set, the combined form opens with only the code and price. With
                ' a single flag, the other form opens and also receives the TALLA flag, the
                ' description and the stock (EXISTENCIA) as its quantity.
                If dtTallas(0).Item("TALLA") = True And dtTallas(0).Item("COLOR") = True Then
                    Dim tc As New frmImprimeTallayColor
                    tc.Codigo = Codigo
                    tc.Precio = dtTallas(0).Item("PRECIO1")
                    tc.Show()
                Else
                    Dim tc As New frmImprimeTallaColor With {.Talla = dtTallas(0).Item("TALLA"), .Precio = dtTallas(0).Item("PRECIO1"), .Codigo = Codigo, .Descripcion = Descripcion, .Cantidad = dtTallas(0).Item("EXISTENCIA")}
                    tc.Show()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes 1-based row numbers into the first column of every row, including the new-entry row.
    ''' For example, after deleting the second of three rows, the remaining two show 1 and 2.
    ''' </summary>
    Private Sub Numerar()
        For r As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, r).Value = r + 1
        Next
    End Sub
    ''' <summary>
    ''' Renumbers when PV is set. Then, outside Editar mode and once the grid has more than one
    ''' column, it stamps discounts onto the row before the one just added.
    ''' </summary>
    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        If PV Then Numerar()
        If Editar Then Exit Sub
        If Not (Grid.Columns.Count > 1) Then Exit Sub
        Dim r As Integer
        r = e.RowIndex
        ' When the new-entry row appears at index r, the row just completed is r - 1. For example,
        ' adding index 3 stamps row 2 with txtDescuentoGeneral, and with txtDescto2 and txtDescto3
        ' when several discounts are on, replacing what those cells held. Index 0 has no previous
        ' row, so nothing is stamped.
        If r > 0 Then
            r = r - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, r).Value = txtDescuentoGeneral.Valor
            If VariosDescuentos Then
                ' Only %DESCTO2 is checked for existence; %DESCTO3 is written whenever it passes.
                If ExisteColumna("%DESCTO2") Then
                    Grid.Item(Grid.Columns("%DESCTO2").Index, r).Value = txtDescto2.Valor
                    Grid.Item(Grid.Columns("%DESCTO3").Index, r).Value = txtDescto3.Valor
                End If
            End If
        End If

    End Sub
    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        ' An emptied CANTIDAD cell is set to "0".
        If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                Grid.Item(e.ColumnIndex, e.RowIndex).Value = "0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports each data error in message boxes: one general box with the context, plus one per
    ''' recognised context. Only a ConstraintException gets error text on its row and cell and has
    ''' ThrowException cleared; for other exceptions the flag is left untouched.
    ''' </summary>
    Private Sub Grid_DataError(ByVal sender As Object, ByVal anError As DataGridViewDataErrorEventArgs) Handles Grid.DataError
        MessageBox.Show("Error happened " & anError.Context.ToString())

        If anError.Context = DataGridViewDataErrorContexts.Commit Then
            MessageBox.Show("Commit error")
        End If
        If anError.Context = DataGridViewDataErrorContexts.CurrentCellChange Then
            MessageBox.Show("Cell change")
        End If
        If anError.Context = DataGridViewDataErrorContexts.Parsing Then
            MessageBox.Show("parsing error")
        End If
        If anError.Context = DataGridViewDataErrorContexts.LeaveControl Then
            MessageBox.Show("leave control error")
        End If

        If TypeOf (anError.Exception) Is ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            view.Rows(anError.RowIndex).ErrorText = "an error"
            view.Rows(anError.RowIndex).Cells(anError.ColumnIndex).ErrorText = "an error"

            anError.ThrowException = False
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Confirmation is asked only while btnAceptar is both enabled and visible; answering No
        ' keeps the form open.
        If btnAceptar.Enabled = True And btnAceptar.Visible = True Then
            If MsgBox("¿Deseas salir de la elaboración del documento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then Exit Sub
        End If
        ' The serial port is closed before the form closes.
        If SerialPort1.IsOpen = True Then SerialPort1.Close()
        Me.Close()
    End Sub



#Region "OBTENER PROVEEDOR"

    ''' <summary>
    ''' plasma el nombre del proveedor
    ''' </summary>
    Private Sub DatosProveedor()

        ' Looks up the key typed in txtProveedor and fills the name, base discount and credit
        ' days. btnProveedor is enabled only when a supplier is found.
        Dim cn As New SqlClient.SqlConnection
        Dim CNS As New clsConexiones.clsConexiones : Dim Tabla As New DataTable

        Try
            ' An empty key disables btnProveedor and returns; the Finally block still calls Close
            ' on the connection, which was not opened on this path.
            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            End If

            CNS.Conexion(cn)
            ' Quotes in the key are doubled before the query is built.
            Tabla = CNS.LeerSQL("SELECT NOMBRE, DIAS_CREDITO, DESCTO_BASE FROM PROVEEDORES WHERE CLAVE='" & Replace(txtProveedor.Texto, "'", "''") & "'", cn)

            If Tabla.Rows.Count = 0 Then
                MsgBox("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
                btnProveedor.Enabled = False
                txtNombreProveedor.Texto = ""
                btnProveedor.Enabled = False
            Else
                With Tabla.Rows(0)
                    ErrorProvider1.Clear()
                    btnProveedor.Enabled = True
                    txtNombreProveedor.Texto = .Item("NOMBRE")
                    ' DESCTO_BASE becomes the general discount that Grid_RowsAdded stamps onto
                    ' finished rows, so it reaches only rows completed after the supplier is
                    ' loaded.
                    txtDescuentoGeneral.Valor = .Item("DESCTO_BASE")
                    txtDiasCredito.Texto = .Item("DIAS_CREDITO")
                    If Len(txtNombreProveedor.Texto) > 0 Then btnProveedor.Enabled = True

                End With
            End If

        Catch ex As Exception
            ' Any exception from the query or the field assignments is shown in a message box and
            ' not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            cn.Close()
        End Try

    End Sub

    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        ' The advance action sends TAB to move focus onward.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        ' Opens the supplier search late-bound through Tardio, and a confirmed choice replaces the
        ' key. Focus then returns to the box, so leaving it later runs DatosProveedor with the new
        ' key.
        Dim l As Object = Tardio("clsProveedores.clsProveedores")

        With l
            .Mostrar()
            If .OK Then txtProveedor.Texto = .Clave
        End With

        l = Nothing

        txtProveedor.Enfoca()

    End Sub

    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        ' Supplier data is reloaded each time the key box loses focus, even when the key has not
        ' changed.
        DatosProveedor()
    End Sub

#End Region


End Class

' Purchase-order form logic that keeps the line-item grid and its totals in step with what the
' user types. Each recalculation goes through Calculos, which first calls Variables to read the
' row (writing defaults back into empty cells) and then writes PRECIO_NETO and TOTAL. Keyboard and
' cell-edit handlers, the general-discount fields and LLenaGrid all funnel through Calculos and
' Totales. Lines loaded from a referenced order reach the grid through LLenaGrid and Meter, the
' same Meter call used for manual entry. Several handlers also write product changes straight to
' the INVENTARIO table, keyed by the code stored in lblDescripcion.Tag.
Imports System.Data.SqlClient

Partial Public Class frmOrdenCompra
    Inherits System.Windows.Forms.Form

    Private Structure DetalleImpuestos

        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double

    End Structure

    Public Structure Documentos
        Public Clave As String
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Snapshot of one grid row as built by Variables; the discount percentage is kept as typed,
    ''' e.g. 10 for ten percent, which is how Calculos applies it.
    ''' </summary>
    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Reads the seven named cells of row Renglon, so those columns must exist and the index must
    ''' be valid. A Nothing or DBNull cell is written back into the grid as 0 (numeric) or ""
    ''' (text), so the call has a side effect on the grid as well as returning the defaults.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno


        Dim Cantidad As Double, _
            Codigo As String, _
            PDescto As Double, _
            Precio As Double, _
            PIEPS As Double, _
            PIVA As Double, _
            Descripcion As String




        ' A cell can be Nothing, e.g. in a row added without values, or DBNull when it came from
        ' data; both cases get the same default.
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
                Cantidad = 0
            Else
                ' Val takes the leading numeric part and ignores the rest, so "12abc" gives 12 and
                ' "abc" gives 0; it never throws on text.
                Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)

            End If
        End If

        If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
            Precio = 0
        Else
            If Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = 0
                Precio = 0
            Else
                Precio = Val(Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value)

            End If
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
                PDescto = 0
            Else
                PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)

            End If
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
                Codigo = ""
            Else
                ' The cell value is assigned to a String by implicit conversion, with no Val
                ' parsing.
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value

            End If
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
                Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
                Descripcion = ""
            Else
                Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value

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

        ' Assigning to the function name builds the return value field by field.
        Variables.Cantidad = Cantidad
        Variables.Codigo = Codigo
        Variables.PDescto = PDescto
        Variables.Precio = Precio
        Variables.PIEPS = PIEPS
        Variables.PIVA = PIVA
        Variables.Descripcion = Descripcion

    End Function
    ''' <summary>
    ''' Recomputes one row. Totalizar set to False skips the final Totales call, so a caller can
    ''' recompute several rows and total once.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer, Optional ByVal Totalizar As Boolean = True)

        Dim Item As RenglonLLeno = Variables(Renglon)

        Dim Codigo As String = Item.Codigo
        Dim Precio As Double = Item.Precio
        Dim Cantidad As Double = Item.Cantidad
        Dim PDescto As Double = Item.PDescto
        Dim PIVA As Double = Item.PIVA
        Dim PIEPS As Double = Item.PIEPS

        Dim Neto As Double

        ' The row TOTAL comes from clsCalculos.CalculosPOS, fed the row's price, quantity and
        ' three percentages.
        Dim clsCalculo As New clsCalculos.clsCalculos
        clsCalculo.Precio = Precio
        clsCalculo.Cantidad = Cantidad
        clsCalculo.PDesc = PDescto
        clsCalculo.IVA = PIVA
        clsCalculo.IEPS = PIEPS
        Dim Resultado As clsCalculos.clsCalculos.Resultado = clsCalculo.CalculosPOS


        ' Net unit price after discount, computed here independently of CalculosPOS. Example:
        ' Precio 250, PDescto 10 gives 0.9 * 250 = 225.00.
        Neto = ((100 - PDescto) / 100) * Precio
        ' Math.Round with two digits uses round-half-to-even by default, so 0.125 becomes 0.12.
        Neto = Math.Round(Neto, 2)
        ' PRECIO_NETO is only written when ExisteColumna reports it; TOTAL on the next line is
        ' written unconditionally.
        If ExisteColumna("PRECIO_NETO") Then Grid.Item(Grid.Columns("PRECIO_NETO").Index, Renglon).Value = Math.Round(Neto, 2)
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultado.Total

        If Totalizar Then
            Totales()
        End If
    End Sub


    ''' <summary>
    ''' Enter in the grid is marked handled and focus goes back to txtCodigo.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            txtCodigo.Enfoca()
        End If
    End Sub

    ''' <summary>
    ''' While Editar is true no key is processed; F4 and F8 are ignored; Delete, numeric-keypad plus
    ''' and numeric-keypad minus are handled below.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Dim cod As String
        If Editar Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F4 Then
            Exit Sub
        End If

        If e.KeyCode = Keys.F8 Then
            Exit Sub
        End If

        ' Delete removes the current row, then runs Numerar, lowers the form-level Renglon by one,
        ' and recomputes totals. Any exception in this block is caught and the handler ends.
        If e.KeyCode = Keys.Delete Then


            Try
                If Grid.Rows.Count > 0 Then

                    cod = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                    Grid.Rows.Remove(Grid.CurrentRow)

                    Numerar()
                    ' The form-level Renglon drops by exactly one for each removed row.
                    Renglon = Renglon - 1

                    Grid.Refresh()

                    Totales()
                    txtCodigo.Enfoca()

                End If
            Catch ex As Exception

            End Try

            Exit Sub
        End If

        ' Keypad plus adds one to CANTIDAD; Val turns a blank quantity into 0, so it becomes 1.
        ' Calculos then rewrites the row TOTAL.
        If e.KeyCode = Keys.Add Then
            If Grid.Rows.Count > 0 Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) + 1
                Dim codigo As String = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                Calculos(Grid.CurrentRow.Index)
                Totales()

            End If
            Exit Sub

        End If

        If e.KeyCode = Keys.Subtract Then
            ' Keypad minus only acts while the quantity is above 1, so this key never brings it
            ' below 1: 2 becomes 1, and at 1 nothing happens.
            If Grid.Rows.Count > 0 AndAlso Grid.CurrentRow IsNot Nothing AndAlso Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value > 1 Then
                Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentRow.Index).Value) - 1
                Dim codigo As String = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                Calculos(Grid.CurrentRow.Index)
                Totales()

            End If
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Only CANTIDAD, PRECIO and %DESCTO may be edited; an edit on any other column is cancelled.
    ''' PV is set on every begin-edit attempt, including cancelled ones.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True

        Try

            Select Case Grid.Columns.Item(e.ColumnIndex).Name
                Case "CANTIDAD", "PRECIO", "%DESCTO"
                    ' The quantity before editing is kept in CantidadOriginal so CellEndEdit can
                    ' compare it with the new value.
                    CantidadOriginal = Grid("CANTIDAD", e.RowIndex).Value

                Case Else
                    e.Cancel = True


            End Select
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After one of the editable columns changes, the row is recomputed. If the quantity went down
    ''' from CantidadOriginal, the product code is read into codprod.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim codprod As String
        Select Case Grid.Columns.Item(e.ColumnIndex).Name
            Case "CANTIDAD", "PRECIO", "%DESCTO"
                Calculos(e.RowIndex)
                If CantidadOriginal > Grid("CANTIDAD", Grid.CurrentCell.RowIndex).Value Then
                    codprod = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Leaving the credit-days field moves on to product entry.
    ''' </summary>
    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        txtCodigo.Enfoca()
    End Sub

    Private Sub txtDiasCredito_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub txtCosto_btnClick() Handles txtCosto.btnClick
        Beep()
    End Sub

    ''' <summary>
    ''' Loads pending lines from a referenced order. A provider name is required first. The
    ''' frmReferenciasCompras dialog picks the document, folio and series; strEnlace is copied from
    ''' it before the connection is opened.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick()


        If Len(txtNombreProveedor.Texto) = 0 Then
            modCompras.Mensaje.Mensaje("Debes especificar un Proveedor valido.", "", True, False, True)
            txtProveedor.Focus()
            Exit Sub
        End If

        Dim frm As New frmReferenciasCompras
        frm.Proveedor = txtProveedor.Texto
        frm.txtNombreProveedor.Texto = txtNombreProveedor.Texto
        frm.ShowDialog()

        If frm.Ok Then
            Dim documento As String = frm.Documento
            Dim folioRef As String = frm.Folio
            Dim serieRef As String = frm.Serie
            strEnlace = frm.strEnlace
            Dim conexion As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            If conexion.Conexion(cnn) = False Then
                Exit Sub
            End If

            Dim tabla As New DataTable
            ' strTipo is set to "O" before the query runs, even if the query returns no rows.
            strTipo = "O"
            ' CANTIDAD is the quantity not yet linked: ordered 10 with 4 ENLAZADOS gives 6, and a
            ' fully linked line (ENLAZADOS = CANTIDAD) is excluded. String values have quotes
            ' doubled; FOLIO is compared unquoted, so frm.Folio must be numeric text.
            tabla = conexion.LeerSQL("SELECT     dbo.ORDENES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.ORDENES_PART.CANTIDAD - dbo.ORDENES_PART.ENLAZADOS AS [CANTIDAD], " & _
            "dbo.ORDENES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
            " dbo.ORDENES_PART.COSTO, dbo.ORDENES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.ORDENES_PART.IVA_PORC AS [%IVA], dbo.ORDENES_PART.IEPS_PORC AS [%IEPS],  " & _
            " dbo.ORDENES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.ORDENES_PART.DESCUENTO AS [DESCUENTO], dbo.ORDENES_PART.IVA, dbo.ORDENES_PART.IEPS,  " & _
            " dbo.ORDENES_PART.TOTAL, " & _
            " dbo.ORDENES_PART.ID as [ID], " & _
            "dbo.ORDENES_PART.ENLAZADOS " & _
            " FROM  dbo.ORDENES_CAB INNER JOIN  " & _
            "dbo.ORDENES_PART ON dbo.ORDENES_CAB.ID = dbo.ORDENES_PART.IDDOCTO INNER JOIN  " & _
            "dbo.INVENTARIO ON dbo.ORDENES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
            " WHERE dbo.ORDENES_CAB.DOCUMENTO='" & Replace(documento, "'", "''") & "' AND dbo.ORDENES_CAB.FOLIO=" & Replace(folioRef, "'", "''") & " AND dbo.ORDENES_CAB.SERIE='" & Replace(serieRef, "'", "''") & "'  " & _
            "AND dbo.ORDENES_PART.ENLAZADOS<dbo.ORDENES_PART.CANTIDAD", cnn)
            ' The connection is closed before the grid is filled.
            cnn.Close()
            LLenaGrid(tabla)
        End If

    End Sub
    Private Sub txtDoctoReferencia_Load(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Adds each fetched row through Meter, then runs AjustaGrid, recomputes rows and runs Totales.
    ''' Every column read must be non-null, since DBNull cannot be assigned to these String and
    ''' Double variables.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As System.Data.DataTable)
        Dim c1 As String, _
            c2 As Double, _
            c3 As String, _
            c4 As Double, _
            c6 As Double, _
            c7 As Double, _
            c8 As Double, _
            c9 As String, _
            c10 As Long


        Dim Renglon As Integer = Grid.Rows.Count - 1

        c3 = ""

        For f = 0 To tabla.Rows.Count - 1
            c10 = tabla.Rows(f).Item("ID")
            c1 = tabla.Rows(f).Item("CODIGO")
            c2 = tabla.Rows(f).Item("CANTIDAD")
            c4 = tabla.Rows(f).Item("COSTO")
            c7 = tabla.Rows(f).Item("%DESCTO")
            c3 = tabla.Rows(f).Item("DESCRIPCION")
            c8 = tabla.Rows(f).Item("%IEPS")
            c6 = tabla.Rows(f).Item("%IVA")
            c9 = tabla.Rows(f).Item("UMED")


            ' Meter's argument order here is code, description, unit, quantity, cost, IEPS, IVA,
            ' discount, the same order txtPDescto_Avanza uses.
            Meter(c1, c3, c9, c2, c4, c8, c6, c7)

            Renglon = Renglon + 1
        Next

        AjustaGrid()

        ' Rows from index 1 to the last are recomputed, each with its own Totales call, and
        ' Totales runs once more afterwards.
        For f As Integer = 1 To Grid.Rows.Count - 1
            Calculos(f)
        Next

        Totales()
    End Sub


    ''' <summary>
    ''' An empty or non-numeric credit-days value is replaced with "0" before the due date is
    ''' derived from txtFecha through IncrementaFecha.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus

        If Val(txtDiasCredito.Texto) = 0 Then
            txtDiasCredito.Texto = "0"
        End If
        txtFechaVencimiento.Fecha = modCompras.IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
    End Sub
    ''' <summary>
    ''' Keeps the general discount as it stood on entry, so leaving the field can tell whether it
    ''' changed.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus

        ' Only a real change is propagated: the entry discount field takes the new value and every
        ' row gets it through CambiaCostos(True).
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            txtPDescto.Valor = txtDescuentoGeneral.Valor
            CambiaCostos(True)
        End If

    End Sub
    ''' <summary>
    ''' Walks the grid from the top and recomputes each row. With CambiarDescto, it first overwrites
    ''' the row's %DESCTO with the general discount. If the connection fails, nothing is
    ''' recalculated, and any exception ends the walk.
    ''' </summary>
    Private Sub CambiaCostos(Optional ByVal CambiarDescto As Boolean = False)
        Try

            Dim Conexion As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            If Conexion.Conexion(cnn) = False Then
                Exit Sub
            End If

            For f As Integer = 0 To Grid.Rows.Count - 1
                ' The walk stops at the first row whose CANTIDAD is DBNull or whose CODIGO is
                ' Nothing, so rows after it are not touched.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, f).Value Is DBNull.Value Then
                    Exit For
                End If
                Dim getInfCodigo As String = Grid.Item(Grid.Columns("CODIGO").Index, f).Value
                If getInfCodigo Is Nothing Then
                    Exit For
                End If
                If CambiarDescto Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, f).Value = txtDescuentoGeneral.Valor
                End If
                Calculos(f)
            Next

            cnn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the edited IVA percentage to INVENTARIO for the product whose code is in
    ''' lblDescripcion.Tag. Focus then moves to IEPS if that field is enabled, otherwise to
    ''' quantity.
    ''' </summary>
    Private Sub txtIVAP_Avanza() Handles txtIVAP.Avanza
        txtIVAP.ActualizaDato()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Conexion.Conexion(cnn)
        Conexion.EjecutaSQL("UPDATE INVENTARIO SET P_IVA =" & CStr(txtIVAP.Valor) & " WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", cnn)
        cnn.Close()
        If txtIEPSP.Enabled Then
            txtIEPSP.Enfoca()

        Else
            txtCantidad.Enfoca()
        End If
    End Sub

    ''' <summary>
    ''' Same as the IVA handler but for P_IEPS, always continuing to quantity.
    ''' </summary>
    Private Sub txtIEPSP_Avanza() Handles txtIEPSP.Avanza
        txtIEPSP.ActualizaDato()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Conexion.Conexion(cnn)
        Conexion.EjecutaSQL("UPDATE INVENTARIO SET P_IEPS =" & CStr(txtIEPSP.Valor) & " WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", cnn)
        cnn.Close()
        txtCantidad.Enfoca()
    End Sub

    ''' <summary>
    ''' Finishing the discount field adds the product line built from the entry fields; UMEDIDA is
    ''' the form-level unit value.
    ''' </summary>
    Private Sub txtPDescto_Avanza() Handles txtPDescto.Avanza
        Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, txtPDescto.Valor)
    End Sub
    Private Sub lblPIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPIVA.Click

        ' The percentage editors are unlocked only while a product description is shown.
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
    ''' Unchecking the discount box hides the discount fields and resets txtPDescto to 0.
    ''' txtDescuentoGeneral keeps its value.
    ''' </summary>
    Private Sub chkDescuento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDescuento.CheckedChanged
        txtDescuentoGeneral.Visible = chkDescuento.Checked
        lblPDescto.Visible = chkDescuento.Checked
        txtPDescto.Visible = chkDescuento.Checked
        If txtPDescto.Visible = False Then
            txtPDescto.Valor = 0
        End If
    End Sub
    Private Sub txtPDescto_Load(sender As Object, e As EventArgs)

    End Sub
    Private Sub txtDescuentoGeneral_Load(sender As Object, e As EventArgs)

    End Sub
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every column resize is written to COMPRAS.ini under section DATOS, keyed by column name,
        ' with the new width as the value.
        EscribirDatosIni(modCompras.AppPath & "\COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub lblDescripcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDescripcion.Click

        ' Cancel in InputBox returns "", which the next line treats as no change.
        Dim nuevo As String = InputBox("", "Nueva descripción del producto", lblDescripcion.Text)

        ' An unchanged or empty text leaves both the database and the label alone. Otherwise
        ' INVENTARIO.DESCRIPCION is updated first and then the label.
        If nuevo = lblDescripcion.Text Or nuevo = "" Then Exit Sub

        Dim Conexion As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Conexion.Conexion(cnn)
        Conexion.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION ='" & Replace(nuevo, "'", "''") & "' WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", cnn)
        cnn.Close()
        lblDescripcion.Text = nuevo

    End Sub

    Private Sub btnProveedor_Click(sender As Object, e As EventArgs) Handles btnProveedor.Click
        ' The permission check with code 1212 must pass before anything else runs.
        If Not modCompras.Acceso.Acceso(1212, True, "") Then
            Exit Sub
        End If


        ' Both a provider code and a found provider name are required before EditarProveedor is
        ' called.
        If Len(txtProveedor.Texto) = 0 Then
            txtProveedor.Enfoca()
            Exit Sub
        End If
        If Len(txtNombreProveedor.Texto) = 0 Then
            modCompras.Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If



        Dim frm As New clsProveedores.clsProveedores
        frm.EditarProveedor(txtProveedor.Texto, False)
    End Sub

End Class

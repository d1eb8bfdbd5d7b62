Imports System.Data.SqlClient

''' <summary>
''' Members of the delivery note form that its other pieces call: line and total calculation, grid layout,
''' links to orders and quotes, and the receivables charge, as the sibling forms (frmCotizaciones, frmPedidos,
''' frmRemisiones20) do them.
''' </summary>
Partial Public Class frmRemisiones

    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub AjustaGrid()
        Dim Wid As Integer
        Dim Ancho As String
        For a As Integer = 0 To Grid.Columns.Count - 1
            Ancho = Grid.Columns.Item(a).Name
            Wid = CInt(Val(ObtenerDatosIni(AppPath() & "\REMISIONES.ini", "DATOS", Ancho, "-1")))
            If Wid <> -1 Then
                Grid.Columns.Item(a).Width = Wid
            End If
        Next

        With Grid
            For Each Col As String In New String() {"PRECIO", "PREC_DESC", "SUB_DESC", "SUBTOTAL", "DESCUENTO", "IVA", "IEPS", "TOTAL"}
                .Columns.Item(Col).DefaultCellStyle.Format = "#,##0.00"
                .Columns.Item(Col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            .Columns.Item("SUBTOTAL").Visible = False
            .Columns.Item("SUB_DESC").Visible = False
            .Columns.Item("PREC_DESC").Visible = False
            .Columns.Item("DESCUENTO").Visible = False
            .Columns.Item("IVA").Visible = False
            .Columns.Item("IEPS").Visible = False
        End With
    End Sub

    Private Sub Calculos(ByVal Renglon As Integer)
        Dim Calcular As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Precio = 0
        Else
            Calcular.Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Cantidad = 0
        Else
            Calcular.Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.PDesc = 0
        Else
            Calcular.PDesc = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IVA = 0
        Else
            Calcular.IVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IEPS = 0
        Else
            Calcular.IEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
        ' With chkIVA hidden the grid price includes taxes, as in the quote form.
        If Not chkIVA.Visible Then Calcular.Precio = PrecioMENOSIVA(Calcular.Precio, Calcular.IEPS, Calcular.IVA)
        Resultados = Calcular.Calculos
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total
    End Sub

    Private Sub Totales()
        Dim totalSubtotal As Double
        Dim totalDescuento As Double
        Dim totalIVA As Double
        Dim totalIEPS As Double
        Dim totalTotal As Double
        For Cambio As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value Is DBNull.Value Then totalSubtotal += Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IVA").Index, Cambio).Value Is DBNull.Value Then totalIVA += Val(Grid.Item(Grid.Columns("IVA").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value Is DBNull.Value Then totalIEPS += Val(Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value Is DBNull.Value Then totalDescuento += Val(Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value Is DBNull.Value Then totalTotal += Val(Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value)
        Next Cambio
        txtSubTotal.Valor = totalSubtotal
        txtDescuento.Valor = totalDescuento
        txtIVA.Valor = totalIVA
        txtIEPS.Valor = totalIEPS
        txtTotal.Valor = totalTotal
    End Sub

    ''' <summary>Applies the general discount to every line and recalculates it.</summary>
    Private Sub RecalcularTodo()
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
        Totales()
    End Sub

    ''' <summary>Adds the delivered quantity to the linked order or quote line.</summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SqlCommand
        Dim Tabla As String = ""
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If

        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SqlCommand(sql, cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SqlCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The receivables charge of this delivery note (008 clsCxC, reached late-bound).</summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String

        If gloAfectarCxC = False Then
            Return ""
        End If
        If AfectaCxC And ConceptoCxC = "" Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Return ""
        End If

        Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto, "", 0, False, False, "A", 0, False, "", "", False, "R")
        clsCargo = Nothing
        Return Msg1
    End Function

End Class
